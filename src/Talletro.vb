Option Explicit On

Imports System.Data.SqlServerCe

''' <summary>
''' Main dictionary form. Search results go into lbWords, and meanings go into whichever of lbMean,
''' txtMean and trvMean is visible. Editing, deleting and the meaning lookups all work on dsWords
''' and drvCrowd from the latest search.
''' </summary>
Public Class Talletro

#Region "In Talletro verwendete Variabeln"
    'Datasets
    '---------
    'Dataset DSWort erstellen und mit dem Wort übergeben
    Dim dsWords As DataSet 'Dataset für das Suchwort
    Dim dtWords As DataTable 'DataTable für das Suchwort
    ''' <summary>
    ''' SimpleSearch, ExtendedSearch or GlobalSearch builds a new adapter before each Fill in
    ''' SearchWord.
    ''' </summary>
    Dim daWords As SqlCeDataAdapter

    'Alle Datasets für den Datagrid erstellen
    Dim dvSearch As DataView
    ''' <summary>
    ''' Holds the rows of the word that the last GetMeanings call showed; EditEntry reads them.
    ''' </summary>
    Dim drvCrowd() As DataRowView 'Alle gefundenen Zeilen (Wörter bzw. Bedeutungen) werden hierhin kopiert
    ''' <summary>
    ''' This is the loop variable of every For Each over drvCrowd. Because it is a field, it still
    ''' holds the last row after a loop.
    ''' </summary>
    Dim drvElement As DataRowView 'Um eine Zeile des dataviews zu speichern
    '------------------------

#End Region

#Region "Beim Programmstart durchzuführende Aktionen"
    'Closing-Event (beim Schließen von Talletro)
    '-------------------------------------------
    Private Sub Talletro_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Hides the tray icon so it does not remain after the form closes.
        ntfBackground.Visible = False
    End Sub
    'Beim Starten was zu tun ist
    Private Sub Talletro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'LoadURL laden
            Try
                ' LoadURL failures are ignored and startup continues.
                Subs.LoadURL()
            Catch
            End Try

            'XML-Dokument laden bzw. erstellen
            If System.IO.File.Exists(Subs.StartupPath() & Variables.strSettingFile) = False Then
                ' True rebuilds the settings. This happens when the file is missing and when
                ' loading it throws.
                Subs.LoadAndSetSettings(True)
            Else
                Try
                    Subs.LoadAndSetSettings(False)
                Catch ex As Exception
                    Subs.LoadAndSetSettings(True)
                End Try
            End If

            'für Zuklappbare Tree View Minus- bzw. Plus-Zeichen zuweisen
            Subs.AddEditAddBoxes()

            'Liste mit kürzlich gesuchten Wörtern erstellen
            Subs.LoadRemWords()

            'evt. Seitenverhältnisse ändern und Größe der Objekte dynamisch anpassen ; Dazu auch inputPanel und tlbMainMenu verändern
            SetTalletroSize()

            'Größe Textbox und List Box und ihrer Umgebung für das Öffnen von Inputpanel festlegen
            MeanSizeInpOFF()

            'Timer für Registrierung aktivieren
            tmrReg.Enabled = True

            'Notifyicon nur anzeigen, wenn bei den Einstellungen Notifyicon anzeigen aktiviert ist
            If Options.chbSymbol.Checked = True Then
                blSettingsChanged = False
                blActivateTimer = False
                Subs.MakeNTFIconVisible()
            End If

            'Alle "Edit"-Controls deaktivieren !
            DisableEdit(False)
            blSettingsChanged = False
            blSearchMethodChanged = False

            'Wenn die Spracheinstellung von talletro geändert wird, dann in die Talletro.vb-Datei zurückgehen;
            'dabei werden die Menüs beim drücken des toolbuttons aktiv, sind optisch jedoch deaktiviert. Um das
            'zu lösen wird  das contextmenu wieder gecloset. Dafür ist diese (blDisplayLanguageChanged-)variable
            'notwendig.
            blDisplayLanguageChanged = False

            ' The Windows folder comes from SpecialFolder.Windows, then from SystemDirectory if
            ' that is empty, and is "\Windows" if either call throws.
            Try
                'Windows-Ordner bestimmen
                strWinFolder = OpenNETCF.Environment2.GetFolderPath(OpenNETCF.Environment2.SpecialFolder.Windows)
                If strWinFolder = "" Then
                    strWinFolder = OpenNETCF.Environment2.SystemDirectory
                End If
            Catch ex As Exception
                'Falls beim Bestimmen des Windows-Verzeichnisses etwas schief gehen sollte, dann wird
                'das Standardverzeichnis verwendet
                strWinFolder = "\Windows"
            End Try

        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
#End Region
   
#Region "Ab hier zusammengefasste Tasks (KeyCountTasks und deren Verwaltung)"

#Region "Wenn das inputpanel geöffnet bzw. geschlossen wird"
    ''' <summary>
    ''' In landscape, lbWords shrinks to 30 px while the panel is open and returns to 44 px, the
    ''' landscape height from SetTalletroSize. MeanSetPosition must run before the size call because
    ''' it overwrites lbMean.Height.
    ''' </summary>
    Private Sub inpTastatur_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inpTastatur.EnabledChanged
        Try
            If Me.Height > Me.Width Then
                If inpTastatur.Enabled = True Then
                    MeanSizeInpON()
                    ' The whole text is selected only when nothing is selected yet, so a selection
                    ' the user made survives.
                    txtSearch.Focus()
                    'Selektiert den gesamten Bereich des eingegebenen Textes der durchsucht wurde
                    If txtSearch.SelectedText = "" Then
                        txtSearch.SelectAll()
                    End If
                Else
                    MeanSizeInpOFF()
                End If
            Else
                If inpTastatur.Enabled = True Then
                    lbWords.Height = 30
                    MeanSetPosition()
                    MeanSizeInpON()
                    txtSearch.Focus()
                    'Selektiert den gesamten Bereich des eingegebenen Textes der durchsucht wurde
                    If txtSearch.SelectedText = "" Then
                        txtSearch.SelectAll()
                    End If
                Else
                    lbWords.Height = 44
                    MeanSetPosition()
                    MeanSizeInpOFF()
                End If
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try

    End Sub
#End Region

#Region "Toolbuttons ausgeführte Tasks"
    'Tasks bei acitve Toolbutton
    '---------------------------
    Private Sub tlbMainMenu_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbMainMenu.ButtonClick

        'Tasks bei activen Toolbuttons ausführen
        '----------------------------------------

        'Toolbutton Language
        Try
            ' ImageIndex 3 is the icon ChangeDictionary sets for EnGe, so a press switches to
            ' GeEn, and otherwise to EnGe.
            If tlbbLanguage.Pushed = True Then
                If tlbbLanguage.ImageIndex = 3 Then
                    ChangeDictionary(False)
                Else
                    ChangeDictionary(True)
                End If
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try

        'Toolbutton Back
        Try
            If tlbbBack.Pushed = True Then
                Subs.ScrollRememberedWords(True)
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try


        'Toolbutton Forward
        Try
            If tlbbForward.Pushed = True Then
                Subs.ScrollRememberedWords(False)
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try

        'Toolbutton File
        Try
            If tlbbFile.Pushed = True Then
                ctmFile.Show(Me.txtSearch, New Point(-2, Me.Height - 86))
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try

        'Toolbutton Edit
        Try
            If tlbbEdit.Pushed = True Then
                'Edit deaktivieren, wenn es keine Einträge gibt
                If lbWords.Items.Count = 0 Then
                    DisableEdit(False)
                End If
                ctmEdit.Show(Me.txtSearch, New Point(19, Me.Height - 68))
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try

        'Toolbutton Help
        Try
            If tlbbHelp.Pushed = True Then
                ctmQuestionmark.Show(Me.txtSearch, New Point(40, Me.Height - 22))
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try

        'Alle probbuttons unpushen
        Try
            ' Each button check has its own Try, so a failure in one still reaches UnpushButtons.
            UnpushButtons()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try

    End Sub

    Private Sub txtSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.GotFocus
        Try

            'Das Setting dafür zuständig macht, dass, sollte es aktiviert sein, der Text in txtSearch selektiert wird
            If blSelectTextSearch Then
                ' The select-all is deferred to tmrSelectTextSearch (150 ms) instead of being done
                ' in this handler.
                tmrSelectTextSearch.Enabled = True
            End If

            'TextSearch wurde durch kontextmenu geändert. Es Soll jedoch nicht gesucht werden. Dh.
            'soll das inputpanel nicht angezeigt werden. Die Namensgebung für die Variable ist
            'somit etwas irreführend
            If blSearchPerCTMSearchWord = False Then
                inpTastatur.Enabled = True
            End If

            ' Both flags are one-shot: each affects only the focus event that directly follows the
            ' code that changed it.
            blSelectTextSearch = True
            blSearchPerCTMSearchWord = False
        Catch
        End Try
    End Sub

#End Region

#Region "Wenn im txtSearch was geändert wird / bzw. Stichwort eingegeben wird"
    'Tastendruck in txtSearch
    '-------------------------
    Private Sub txtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
        'Wenn Texteingabe über InputPanel und Enter-Knopf gedrückt wird, dann btnSearch_Click(...) ausführen
        Try
            ' Enter arrives as character 13, the same value as Keys.Enter, and starts the search
            ' immediately whatever the search method.
            Dim AscValue As Integer = Asc(e.KeyChar)
            If AscValue = Keys.Enter Then
                btnSearch_Click(sender, e)
            End If
        Catch
        End Try
    End Sub


    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        Try
            ' Every keystroke stops and restarts tmrSearch, so an automatic search runs only after
            ' input pauses for dblSearchDelayAuto seconds. Example: 0.8 gives an interval of 800
            ' ms. In button mode, typing never searches, and nothing is armed while
            ' blSearchPerCTMSearchWord is set.
            If strSearchMethod <> "button" Then
                tmrSearch.Enabled = False
                If blSearchPerCTMSearchWord = False Then
                    tmrSearch.Interval = CInt(dblSearchDelayAuto * 1000)
                    tmrSearch.Enabled = True
                End If
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    'Führt die Suche aus (es wird ein strKeyword übergeben)
    '-------------------------------------------------------
    Private Sub tmrSearch_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSearch.Tick
        Try
            ' The timer is disabled first so each pause triggers one search. Blank input never
            ' searches.
            tmrSearch.Enabled = False
            If txtSearch.Text.Trim.Length >= 1 Then
                SearchWord(True)
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
#End Region

#Region "Was beim anklicken eines der Wörter geschieht"
    'Was beim anklicken eines der Wörter geschieht
    '-----------------------------------------------
    Private Sub lbWords_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbWords.SelectedIndexChanged
        Try
            'Das Inputpanel ausblenden, wenn der Benutzer auf ein bestimmtes Wort klickt, ausgenommen wenn 
            'Enter gedrückt wurde (lbWords.SelectedIndex = 0). Das bezieht sich v.a. auf das Suchergebnis
            'durch die Eingabe etwas über den Transcriptionseinstelungen
            If lbWords.SelectedIndex <> 0 Then
                inpTastatur.Enabled = False
            End If

            lblPOSlbMean.Text = ""
            GetMeanings()

            'Setzt die eigentlich an sich umgekehrte Variable blRemFirstWord zurück, da sie nur gebraucht wird, wenn,
            'ein zuvor bereits nach einem Wort gesucht wurde
            blRemFirstWord = False

            'Kleinen, relativen klickbaren Verlauf
            'Wurden die Items des lbOldWords indexgesteuert gesetzt, dann soll dabei nicht gespeichert werden 
            'wo geklickt wird
            Try
                If blScrolled = False Then
                    Subs.RememberSearchedWords()
                End If
            Catch
            End Try
            ' This is reset after every selection, so only the one selection made by scrolling the
            ' history is left unrecorded.
            blScrolled = False
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

#End Region
#End Region

#Region "Was mit btnSearch assoziiert wird"
    'Wenn auf den btnSearch geklickt wird
    '--------------------------------------
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        'Prüfen, ob ein Wort eingegeben wurde
        Try
            If txtSearch.Text.Trim <> "" Then
                SearchWord(True)
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
#End Region

#Region "Was passiert bei Größenänderung von Talletro / Talletro-Objekten"
    'Resize-Events 
    '---------------------
    Private Sub Talletro_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            SetTalletroSize()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
#End Region

#Region "Suchanfrage über die Kontextmen-Funktion"
    Private Sub cmiSearchWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiSearchWord.Click
        Try
            'Herausfinden, welche Box zur Zeit angezeigt wird, und danach, welches ausgewählt ist.
            '--------------------------------------------------------------------------------------
            blSearchPerCTMSearchWord = True
            ' The flag set above keeps the assignment to txtSearch from arming tmrSearch, and
            ' ChangeDictionary runs the search instead. A lbMean entry is in the target language,
            ' so the direction is switched.
            If lbMean.Visible = True Then
                txtSearch.Text = lbMean.SelectedItem.ToString().Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "")
                If strDirectionOfTranslation = "EnGe" Then
                    ChangeDictionary(False)
                Else
                    ChangeDictionary(True)
                End If
            ElseIf trvMean.Visible = True Then
                ' The "TreeNode: " prefix from ToString is stripped along with any gender suffix.
                txtSearch.Text = trvMean.SelectedNode.ToString().Replace("TreeNode: ", "").Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "")
                'Dictionary-Auswahl, ob en-de oder de-en je nach dem welche Wortart besteht
                If trvMean.SelectedNode.GetNodeCount(False) > 0 Then
                    ' A node with children is a word-class heading built by ChangePOSIndexToText,
                    ' not a translation, so the direction follows strUserLanguage instead of being
                    ' switched.
                    If strUserLanguage = "german" Then
                        ChangeDictionary(False)
                    Else
                        ChangeDictionary(True)
                    End If
                Else
                    If strDirectionOfTranslation = "EnGe" Then
                        ChangeDictionary(False)
                    Else
                        ChangeDictionary(True)
                    End If
                End If
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    Private Sub ctmSearchWord_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmSearchWord.Popup
        'cmiSearchWord wieder hinzufügen, falls es beim letzten Popup aus dem ctmSearchWord entfernt wurde
        Try
            ' The Catch below empties this menu when nothing is selected, so cmiSearchWord is put
            ' back at the start of every popup.
            If ctmSearchWord.MenuItems.Contains(cmiSearchWord) = False Then
                ctmSearchWord.MenuItems.Add(cmiSearchWord)
            End If
        Catch
        End Try

        Try
            cmiSearchWord.Enabled = True
            If txtMean.Visible = True Then
                'Bei txtMean wird kein Text für cmiSearchWord gesetzt
            Else
                If lbMean.Visible = True Then
                    ' With no selection, SelectedIndex is -1 and Items.Item throws. The Catch
                    ' below treats that as nothing selected.
                    Subs.cmiSearchSetText(lbMean.Items.Item(lbMean.SelectedIndex).ToString().Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", ""))
                Else
                    If trvMean.Visible = True Then
                        Subs.cmiSearchSetText(trvMean.SelectedNode.ToString().Replace("TreeNode: ", "").Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", ""))
                    End If
                End If
            End If
        Catch
            'Es ist kein Wort/ Bedeutung ausgewählt, deshalb soll cmiSearchWord deaktiviert werden
            cmiSearchWord.Text = ""
            cmiSearchWord.Enabled = False
            'ctmSearchWord leeren; beim nächsten Popup wird cmiSearchWord wieder hinzugefügt
            ctmSearchWord.MenuItems.Clear()
        End Try
    End Sub
#End Region

#Region "Registrierungs-Timer-tick"

    ''' <summary>
    ''' The designer interval of 1000 ms makes the first check one second after start. Afterwards
    ''' the timer runs every 120000 ms (2 minutes), and each tick also saves the search counter.
    ''' </summary>
    Private Sub tmrReg_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReg.Tick
        Try

            'Nummer der Suchanfragen speichern
            Subs.SaveNumberOfSearches()

            'Wenn noch nicht registriert
            If txtSearch.ReadOnly = False Then
                ' txtSearch.ReadOnly serves as the registration state: reminders and the key check
                ' run only while it is False.
                If mdlReg.ShowRegInfoToday = True Then
                    mdlReg.RegisterMe()
                Else
                    If System.IO.File.Exists(mdlReg.strKeyPath) = True Then
                        Try
                            'Überprüfen ob Key falsch ist
                            Dim srRegKey As New System.IO.StreamReader(mdlReg.strKeyPath, System.Text.Encoding.Default)
                            ' Only the first line of the key file is checked.
                            srRegKey.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)
                            Dim strInsertedKey As String = srRegKey.ReadLine()
                            srRegKey.Close()

                            If mdlReg.CheckRegKey(strInsertedKey) = False Then
                                mdlReg.RegisterMe()
                            Else

                                'Falls Benutzer doch richtig registriert ist
                                mmiShowReg.Enabled = False
                                cmiShowReg.Enabled = False
                                'Timer wird nicht mehr gebraucht. Deshalb deaktivieren
                                tmrReg.Enabled = False
                                ' Exit Sub skips resetting the interval because the timer is
                                ' already off.
                                Exit Sub

                            End If
                        Catch ex As Exception
                            ' A key file that cannot be read gives this message on every tick but
                            ' no reminder.
                            MsgBox(strmsgboxKeyReadFault)
                        End Try
                    End If
                End If
            End If
            'Zeit bis Register-Box das nächste Mal eingeblendet wird. Momentan dauert's 2 Min.
            tmrReg.Interval = 120000
        Catch ex As Exception
            ' Any other failure shuts the application down: CloseTalletro runs with
            ' blCloseCompletely True, and if that also fails, the tray icon is hidden and
            ' ExitTalletro is called.
            Subs.Catcher(ex)
            Try
                blCloseCompletely = True
                Subs.CloseTalletro()
            Catch
                'Wenn auch hier etwas schiefgehen sollte, so soll, weil 
                'der Task bereits als unbedeutend oder je nach dem als sehr 
                'wichtig angesehen wird nicht mehr reagiert werden
                Try
                    ntfBackground.Visible = False
                    Subs.ExitTalletro()
                Catch
                End Try
            End Try
        End Try
    End Sub


#End Region

#Region "Was in Kontext- und Menüleiste beim Anklicken von Info, Registrierung anzeigen, Verben bzw. Option angezeigt werden"

#Region "Registrierung anzeigen Memüpunkt (Kontextmenu und Menüleiste)"
    'Sub zum Anzeigen der Registrierungsdialogbox
    Private Sub cmiShowReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiShowReg.Click
        Try
            ' A failure here closes the application with the same fallback as tmrReg_Tick.
            mdlReg.RegisterMe()
        Catch ex As Exception
            Try
                Subs.Catcher(ex)
                blCloseCompletely = True
                Subs.CloseTalletro()
            Catch
                'Wenn auch hier etwas schiefgehen sollte, so soll, weil 
                'der Task bereits als unbedeutend oder je nach dem als sehr 
                'wichtig angesehen wird nicht mehr reagiert werden
                Try
                    ntfBackground.Visible = False
                    Subs.ExitTalletro()
                Catch
                End Try
            End Try
        End Try
    End Sub

    'Sub zum Anzeigen der Registrierungsdialogbox
    Private Sub mmiShowReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmiShowReg.Click
        Try
            mdlReg.RegisterMe()
        Catch ex As Exception
            Try
                Subs.Catcher(ex)
                blCloseCompletely = True
                Subs.CloseTalletro()
            Catch
                'Wenn auch hier etwas schiefgehen sollte, so soll, weil 
                'der Task bereits als unbedeutend oder je nach dem als sehr 
                'wichtig angesehen wird nicht mehr reagiert werden
                Try
                    ntfBackground.Visible = False
                    Subs.ExitTalletro()
                Catch
                    Subs.Catcher(ex)
                End Try
            End Try
        End Try

    End Sub
#End Region

#Region "Infomenüpunkt (Kontextmenu und Menüleiste)"
    'Informationsdialog anzeigen
    Private Sub cmiInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiInfo.Click
        Try
            Subs.ShowInfo()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
    'Informationsdialog anzeigen
    Private Sub mmiInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiInfo.Click
        Try
            Subs.ShowInfo()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
#End Region

#Region "Wenn lbMean aktiviert wird"
    Private Sub lbMean_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbMean.GotFocus
        Try
            inpTastatur.Enabled = False
        Catch
        End Try
    End Sub
#End Region

#Region "Was passiert wenn aus lbMean ein bestimmtes Element ausgewählt wurde (d.h. angeklickt)"
    '*Ziel dieser sub ist es, dass wenn aus der lbMean ein bestimmtes Element angeklickt wurde*
    '*diese anzeige + jene in der nur das Substantiv (Der/Das/Die) steht geändert bzw. angepasst*
    '*werden*
    Private Sub lbMean_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbMean.SelectedIndexChanged
        ' Fills lblPOSlbMean with the word classes of the selected meaning. The view is re-sorted
        ' by the target language because Find and FindRows use the sort key, and GetMeanings sorts
        ' it back before its own lookups. Errors, such as no selection or dvSearch not yet built,
        ' are swallowed and leave the label as it is.
        Try
            'DataRowView:Zur Parameter aktualisieren dvSearch und drvCrowd zu füllen, um die angeklickte
            'Zeile herrauszufinden
            '--------------------------------------------------------------------------------------------
            'drv = dataRowView
            'Neuerliches sortieren, um herauszufinden welche Zeile angeklickt wurde.
            dvSearch.Sort = strTargetLanguage

            'Suchen bzw. Zähler finden
            Dim intFindNewWord As Integer = dvSearch.Find(lbMean.SelectedItem.ToString().Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>"))

            'Wenn die Suche etwas findet, bzw. sich der Zähler darauf bezieht
            'dann wird auch drvCrowd auch gefüllt, da ansonsten Fehler auftreten
            'könnten
            If intFindNewWord <> -1 Then
                'Alle Zeilen mit der gesuchten Bedeutung werden in drvMeanRows() kopiert; drvCrowd behält die Zeilen des Wortes
                Dim drvMeanRows() As DataRowView = dvSearch.FindRows(lbMean.SelectedItem.ToString().Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>"))
                lblPOSlbMean.Text = ""

                ' Labels are joined with "; ", so two word classes give "label1; label2".
                For Each drvElement In drvMeanRows
                    strPOSlbMean = ChangePOSIndexToText(drvElement.Item("P").ToString(), False)
                    'Am Anfang wird angenommen, dass der Wortartenindex auch in die lblPOS geschrieben
                    'werden soll; durch Funktion wird dies aber wieder rückgängig gemacht, sollte der bereits drinnen stehen
                    bllblPOSadd = True

                    'Überprüfen ob beim lblPOSlbMean bereits eine Bedeutung drinnen steht; Wenn nicht so wird der
                    'Wortartenindex einfach hineingeschrieben
                    If lblPOSlbMean.Text = "" Then
                        lblPOSlbMean.Text = strPOSlbMean
                    Else

                        'Überprüfen ob die Länge >= als Länge des Wortartenindex ist und
                        'wenn ja, ob die Wortart bereits drinen steht; wenn ja, soll Wortart nicht
                        'hineinkopiert werden.

                        If (lblPOSlbMean.Text.Length - strPOSlbMean.Length) >= 0 Then

                            'überprüfen ob schon da Wortart enthalten ist:
                            For intlblPOScheck = 0 To lblPOSlbMean.Text.Length - strPOSlbMean.Length

                                'Textabschnitte durchgehen und nach dem gleichen Text überprüfen
                                If lblPOSlbMean.Text.Substring(intlblPOScheck, strPOSlbMean.Length) = strPOSlbMean Then
                                    'Wenn diese Wortart bereits drinnsteht, so soll bllblPOSAdd deativiert werden
                                    bllblPOSadd = False
                                End If

                            Next

                            'Überprüfen ob die Zeile zum ausgewählten Wort in lbWords gehört; nur dann soll
                            'die Wortart angehängt werden

                            If bllblPOSadd = True Then
                                ' dvSearch covers the whole result set, so rows with this meaning
                                ' can belong to other headwords. Only rows whose headword equals
                                ' the selected lbWords entry add a label here.
                                If drvElement(strSearchLanguage).ToString() <> lbWords.SelectedItem.ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "") Then
                                    'Wenn nicht, so soll die Wortart auch nicht angehängt werden
                                    bllblPOSadd = False
                                End If
                            End If

                            If bllblPOSadd = True Then
                                'Wortart anhängen
                                lblPOSlbMean.Text &= "; " & strPOSlbMean
                            End If
                        Else
                            lblPOSlbMean.Text &= "; " & strPOSlbMean
                        End If
                    End If

                Next

            End If
        Catch
        End Try
    End Sub
#End Region

#End Region

#Region "Verben, Optionen, Sprache ändern / anzeigen lassen"

#Region "Wortartentabelle"

    Private Sub cmiVerbs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiVerbs.Click
        Try
            ' The verb table is loaded on first opening only, and later openings reuse it.
            ' blIsShownVerbs lets ntfBackground_Click reopen this dialog.
            If blLoadVerbs = True Then
                Subs.LoadVerbs()
                blLoadVerbs = False
            End If
            blIsShownVerbs = True
            verbs.ShowDialog()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    Private Sub mmiVerbs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiVerbs.Click
        Try
            If blLoadVerbs = True Then
                Subs.LoadVerbs()
                blLoadVerbs = False
            End If
            blIsShownVerbs = True
            verbs.ShowDialog()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

#End Region
    'Options-Dialog anzeigen
    Private Sub mmiOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiOptions.Click
        Try
            ShowOptions()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    Private Sub mmiDicEnGe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiDicEnGe.Click
        Try
            ChangeDictionary(True)
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    Private Sub mmiDicGeEn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiDicGeEn.Click
        Try
            ChangeDictionary(False)
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub


    Private Sub mmiClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiClose.Click
        Try
            ' This is False here, unlike the error paths, which set True before CloseTalletro.
            blCloseCompletely = False
            Subs.CloseTalletro()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
#End Region

#Region "Wenn mit Eintragungen editiert oder DB editiert wird"
    'Wenn ein Wort editiert wird
    '----------------------------
    'Eintrug editieren
    Private Sub mmiEditEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiEditEntry.Click
        Try
            EditEntry()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    'Eintrag löschen
    Private Sub mmiDeleteEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiDeleteEntry.Click
        Try
            DeleteEntry()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    'Eintrag hinzufügen
    Private Sub mmiAddEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiAddEntry.Click
        Try
            AddEntry()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

#End Region

#Region "Wenn über Kontextmenu die Einstellungen, Suche, Datenbank geändert bzw. verschoben oder Einträge editiert oder gelöscht werden "

#Region "Kontextmen-Options"
    'Options anzeigen
    Private Sub cmiOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiOptions.Click
        Try
            ShowOptions()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    'Dictionary-Sprache / Richtung ändern
    Private Sub cmiDicEnGe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiDicEnGe.Click
        Try
            ChangeDictionary(True)
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    Private Sub cmiDicGeEn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiDicGeEn.Click
        Try
            ChangeDictionary(False)
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    'Schließen
    Private Sub cmiClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiClose.Click
        Try
            blCloseCompletely = False
            Subs.CloseTalletro()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    'Edit
    Private Sub cmiEditEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiEditEntry.Click
        EditEntry()
    End Sub

    Private Sub cmiDeleteEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiDeleteEntry.Click
        Try
            DeleteEntry()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub

    Private Sub cmiAddEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmiAddEntry.Click
        Try
            AddEntry()
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
#End Region

#Region "Wenn EditMenü angeklickt wird"
    Private Sub mmiEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiEdit.Click
        Try
            'Edit deaktivieren, wenn es keine Einträge gibt
            If lbWords.Items.Count = 0 Then
                DisableEdit(False)
            End If
        Catch ex As Exception
            Subs.Catcher(ex)
        End Try
    End Sub
#End Region

#End Region

#Region "Ab hier befinden sich die subs für diverse Aufgaben"

#Region "Options, DictionaryAuswahl"


    'Ab hier befinden sich alle Subs für die sich auf die Datenbanken beziehen + Transcription
    '-----------------------------------------------------------------------------------------
    'Options-Dialog anzeigen
    '########################
    Private Sub ShowOptions()
        'Sub bei der Options angezeigt werden
        Try
            ' The input panel is closed before the modal Options dialog opens.
            inpTastatur.Enabled = False
            blIsShownOptions = True
            Options.ShowDialog()
        Catch
        End Try
    End Sub

    'Change-Dictionary
    '******************
    Public Sub ChangeDictionary(ByVal EnGe As Boolean)
        ' The list is cleared only while it is enabled. A disabled list holds the no-result text
        ' from the last search and keeps it.
        If lbWords.Enabled = True Then
            lbWords.Items.Clear()
        End If
        Subs.CleanMean()

        ' Search and target columns are always set as the pair En/Ge or Ge/En. The query builders
        ' and DataView sort keys use these strings directly as column names.
        If EnGe = True Then
            strSearchLanguage = "En"
            strTargetLanguage = "Ge"
            ' During the inverted second pass, the menus and toolbar icon keep showing the user's
            ' chosen direction while the columns switch.
            If Not blSearchInverted Then
                mmiDicEnGe.Checked = True
                cmiDicEnGe.Checked = True
                mmiDicGeEn.Checked = False
                cmiDicGeEn.Checked = False
                tlbbLanguage.ImageIndex = 3
            End If

            strDirectionOfTranslation = "EnGe"
        Else
            strSearchLanguage = "Ge"
            strTargetLanguage = "En"
            If Not blSearchInverted Then
                mmiDicEnGe.Checked = False
                cmiDicEnGe.Checked = False
                mmiDicGeEn.Checked = True
                cmiDicGeEn.Checked = True
                tlbbLanguage.ImageIndex = 4
            End If

            strDirectionOfTranslation = "GeEn"
        End If

        'Es wird gleich danach gesucht, da in strKeyword nur das Suchwort steht
        If txtSearch.Text.Trim <> "" Then
            Try
                ' blSearchInChangeDictonary is reset to True at the end of every call, so clearing
                ' it suppresses the automatic search for one call only. blSearchPerCTMSearchWord
                ' is set so this search neither opens the input panel on focus nor arms tmrSearch.
                If Not blSearchInverted AndAlso blSearchInChangeDictonary Then
                    blSearchPerCTMSearchWord = True
                    SearchWord(False)
                End If
            Catch

            End Try
        End If
        blSearchInChangeDictonary = True
    End Sub

#End Region

#Region "SearchWord und andere Methoden zur StichwortSuche"

#Region "Sub Search"
    ''' <summary>
    ''' Runs one lookup for txtSearch and fills lbWords. With SearchAlsoInverted set, a simple-mode
    ''' search without hits sets blSearchInverted, switches the direction and starts
    ''' tmrSearchInverted. That timer's tick calls this method again for a second pass. The branches
    ''' below that test blSearchInverted only make sense within that two-pass cycle.
    ''' </summary>
    Private Sub SearchWord(ByVal SearchAlsoInverted As Boolean)

        'Keyword Wort entsaltet zur Suche
        '---------------------------------
        txtSearch.Text = txtSearch.Text.TrimStart(" "c)
        ' The TrimStart above writes back into txtSearch and can raise TextChanged. When
        ' blSearchPerCTMSearchWord is set, it keeps that event from arming tmrSearch.
        Dim strKeyword As String 'Normale Suche aufgrund wird als regular Search / normale Suche bezeichnet
        Subs.CleanMean() 'Alte Bedeutungen des letzten, zuvor gesuchten Wortes löschen (Leeren)

        If strSearchMethod = "button" Then
            'Das inputpanel deaktivieren, wenn die Suche über den Knopf gestartet wird
            inpTastatur.Enabled = False
        End If

        DisableEdit(True)
        lbWords.Enabled = True 'Liste aktivieren
        lbWords.Items.Clear() 'Listen leeren, um sicherzugehen, dass nicht anderes, als ausgegebener Listeninhalt angezeigt wird

        'Stichwortzusammenbau bzw. Sonderzeichen berücksichtigen
        Dim strKeywordAllUp As String 'Der Keyword für die Suche nach einem normalen Wort mit Sonderzeichen
        ' Stored entries hold ' % _ ^ as the tokens <+> <-> <.> <..>, so the keyword is encoded
        ' the same way before querying. This also keeps a typed % or _ from acting as a LIKE
        ' wildcard. Example: "it's" is sent as "it<+>s".
        strKeywordAllUp = txtSearch.Text.Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>")
        strKeyword = strKeywordAllUp.TrimEnd(" "c)
        'Dataset DSWort erstellen und mit dem Wort übergeben
        dsWords = New DataSet()
        ' This is case-sensitive, so the DataView Find and FindRows calls in GetMeanings and
        ' lbMean_SelectedIndexChanged treat "Bank" and "bank" as different words.
        dsWords.CaseSensitive = True 'Achtet im Dataset auf Groß- und Kleinschreibung


        'Hier die Methode für volle oder erweiterte Suchfunktion festlegen
        '------------------------------------------------------------------
        If Options.rbtnTXTextended.Checked = True Then
            ' Extended and global matching need at least three characters of trimmed input, and
            ' shorter input falls back to SimpleSearch. Example: "ab" is looked up by SimpleSearch
            ' even in global mode.
            If txtSearch.Text.Trim.Length < 3 Then
                SimpleSearch(strKeyword)
            Else
                ExtendedSearch(strKeyword)
            End If
        ElseIf Options.rbtnTXTglobal.Checked = True Then
            If txtSearch.Text.Trim.Length < 3 Then
                SimpleSearch(strKeyword)
            Else
                GlobalSearch(strKeyword)
            End If
        Else
            SimpleSearch(strKeyword)
        End If

        ''DataSet aufbauen
        '-------------------
        'DataTable aufbauen
        daWords.Fill(dsWords, "Englisch") 'Hier Dataset mit Daten füllen und die Tabelle daraus steht im Dataset im Kastel 0
        ' The query selects the search-language column, the target-language column and P, in that
        ' order. So Item(0) below is the headword and Item(2) the word-class code.
        dtWords = dsWords.Tables.Item("Englisch") 'Die Tabelle ist nun im DataTable dtWords verbunden; und hier mit dem Dataset dsWort ist der gesamte Datensatz erstellt worden


        'In diesem Teil wird die lbWords gefüllt

        lbWords.DisplayMember = strSearchLanguage

        'Listenauftrag
        '--------------
        'Wortliste befüllen
        Dim intCountWords As Integer
        Dim strWords, POSindex As String
        intCountWords = 0

        For intCountWords = intCountWords To dsWords.Tables(0).Rows.Count - 1
            ' The decoding is only for display. GetMeanings, EditEntry and DeleteEntry re-encode
            ' the text before matching it against stored values.
            strWords = dsWords.Tables(0).Rows(intCountWords).Item(0).ToString.Replace("<+>", "'").Replace("<->", "%").Replace("<.>", "_").Replace("<..>", "^")
            ' German headwords whose code is 2 followed by a letter get that letter as a suffix,
            ' with p shown as pl. Example: P = "2n" lists "Haus (n)" and "2p" lists a " (pl)"
            ' entry. A plain "2" gets no suffix.
            If strSearchLanguage = "Ge" Then
                POSindex = dsWords.Tables(0).Rows(intCountWords).Item(2).ToString()
                If POSindex.StartsWith("2") And POSindex <> "2" Then
                    If POSindex.Substring(1, 1) = "p" Then
                        strWords &= " (pl)"
                    Else
                        strWords &= " (" & POSindex.Substring(1, 1) & ")"
                    End If
                End If
            End If
            ' Each meaning is its own row, so a headword arrives once per meaning and only the
            ' first copy is listed. Different suffixes stay separate entries, so "Bank (f)" and
            ' "Bank" can both appear.
            If Not lbWords.Items.Contains(strWords) Then
                lbWords.Items.Add(strWords)
            End If
        Next

        EnableEdit()

        If lbWords.Items.Count <> 0 Then
            'Die Liste wird hier nur sortiert, wenn nicht in der umgekehrten Richtung gesucht wurde
            If Not blSearchInverted Then
                ' SortLbWords runs only for extended or global results of a normal pass. Simple
                ' results and inverted-pass results keep query order.
                If Options.rbtnTXTsimple.Checked <> True Then
                    Subs.SortLbWords(strKeyword)
                End If
            Else
                ' The second pass found hits. The flag is cleared before ChangeDictionary, so that
                ' call updates the menu checks and icon to the direction that produced them.
                ' Unless blSearchInChangeDictonary was cleared, it also reruns the lookup there as
                ' a normal search.
                blSearchInverted = False

                If strDirectionOfTranslation = "EnGe" Then
                    ChangeDictionary(True)
                Else
                    ChangeDictionary(False)
                End If
            End If

            ' Setting index 0 raises lbWords_SelectedIndexChanged, which fills the meaning view.
            ' Index 0 is the one selection that leaves the input panel open.
            lbWords.SelectedIndex = 0
        Else 'Schauen ob in der umgekehrten Richtung gesucht werden soll
            If SearchAlsoInverted Then
                If Options.rbtnTXTsimple.Checked = True Then

                    ' On the first simple-mode pass without hits, only the flag is set, and the
                    ' direction switch at the end of this method schedules the second pass. On a
                    ' second pass without hits, the original direction is restored and the
                    ' no-result text is shown.
                    If blSearchInverted Then
                        If strDirectionOfTranslation = "EnGe" Then
                            ChangeDictionary(False)
                        Else
                            ChangeDictionary(True)
                        End If

                        lbWords.Items.Add(strNoResults1)
                        lbWords.Enabled = False
                        DisableEdit(False)
                        blSearchInverted = False
                    Else
                        blSearchInverted = True
                    End If
                Else
                    ' Extended and global searches never try the other direction.
                    lbWords.Items.Add(strNoResults1)
                    lbWords.Enabled = False
                    DisableEdit(False)
                    blSearchInverted = False
                End If
            Else
                lbWords.Items.Add(strNoResults1)
                lbWords.Enabled = False
                DisableEdit(False)
                blSearchInverted = False
            End If
        End If

        'Falls Suchsetting nur einmal für vereinfachte Suche gelten soll (z.B. wenn Benutzer die Bedeutung zum Wort
        'in transcription sucht) so soll dieses überändert und die Suchfunktion entgegen dieser noch verbleibenden einen
        'Suche veändert werden
        If blSearchOnce = True Then
            ' blSearchOnce applies simple matching to exactly one lookup. After that lookup,
            ' simple mode is saved as the setting.
            Options.rbtnTXTsimple.Checked = True
            Subs.SaveAndSetSettings(False, False)
            blSettingsChanged = False
            blSearchOnce = False
        End If

        'Wenn nicht über button suchen, so soll nach der Suche die ganze TextSearch markiert werden.
        If strSearchMethod <> "button" Then
            ' Clearing blSelectTextSearch keeps txtSearch_GotFocus from starting
            ' tmrSelectTextSearch for this programmatic focus. The flag is set back to True there.
            blSelectTextSearch = False
            txtSearch.Focus()
        End If

        If lbWords.Items.Count <> 0 Then
            ' Only searches with hits are counted. Once the counter passes 250, every further
            ' successful search also calls SaveNumberOfSearches.
            If lbWords.Items(0).ToString() <> strNoResults1 Then
                intNumberOfSearches += 1
                If intNumberOfSearches > 250 Then
                    Subs.SaveNumberOfSearches()
                End If
            End If
        End If

        'Wurde nichts gefunden, so wird in der jeweils anderen Richtung gesucht
        If blSearchInverted Then
            ' ChangeDictionary is called while blSearchInverted is still True. The menus and
            ' toolbar icon therefore keep showing the user's direction, and ChangeDictionary does
            ' not search on its own. The second pass runs from a later tmrSearchInverted tick.
            If strDirectionOfTranslation = "EnGe" Then
                ChangeDictionary(False)
            Else
                ChangeDictionary(True)
            End If

            tmrSearchInverted.Enabled = True
        Else
            ' This is cleared only when no second pass is pending, so a TextChanged raised during
            ' that pass still does not arm tmrSearch.
            blSearchPerCTMSearchWord = False
        End If

    End Sub

#End Region

#Region "SimpleSearch"
    '**************
    Public Sub SimpleSearch(ByVal keyword As String)
        ' This is an exact match when the input is shorter than three characters or on the
        ' inverted second pass, and a prefix match otherwise. Example: "hou" finds "house" and
        ' "household", but "ho" finds only "ho". The length comes from txtSearch, not from the
        ' encoded keyword.
        If txtSearch.Text.Trim.Length < 3 Or blSearchInverted = True Then

            ' Only the keyword is a parameter; table and column names are concatenated.
            ' ChangeDictionary sets the column names to En or Ge.
            daWords = New SqlCeDataAdapter("SELECT " & strSearchLanguage & ", " & strTargetLanguage & ", P FROM " & strTable & " WHERE " & strSearchLanguage & " = @keyword", "Data Source='" & strDataSource)
            daWords.SelectCommand.Parameters.Add(New SqlCeParameter("@keyword", keyword))
        Else
            daWords = New SqlCeDataAdapter("SELECT " & strSearchLanguage & ", " & strTargetLanguage & ", P FROM " & strTable & " WHERE " & strSearchLanguage & " LIKE @keyword", "Data Source='" & strDataSource)
            daWords.SelectCommand.Parameters.Add(New SqlCeParameter("@keyword", keyword & "%"))
        End If
    End Sub
#End Region

#Region "Extended Search (firstword und other word)"
    '#############################################
    Public Sub ExtendedSearch(ByVal keyword As String)
        ' This matches headwords that start with the keyword or contain a word starting with it
        ' after a space. Example: "car" finds "car park" and "sports car" but not "scar".
        daWords = New SqlCeDataAdapter("SELECT " & strSearchLanguage & ", " & strTargetLanguage & ", P FROM " & strTable & " WHERE " & strSearchLanguage & " LIKE @keyword1 OR " & strSearchLanguage & " LIKE @keyword2", "Data Source='" & strDataSource)
        daWords.SelectCommand.Parameters.Add(New SqlCeParameter("@keyword1", keyword & "%"))
        daWords.SelectCommand.Parameters.Add(New SqlCeParameter("@keyword2", "% " & keyword & "%"))
    End Sub
#End Region

#Region "Global Search"
    '###################
    Public Sub GlobalSearch(ByVal keyword As String)
        ' This matches the keyword anywhere in the headword. Example: "car" also finds "scar".
        daWords = New SqlCeDataAdapter("SELECT " & strSearchLanguage & ", " & strTargetLanguage & ", P FROM " & strTable & " WHERE " & strSearchLanguage & " LIKE @keyword", "Data Source='" & strDataSource)
        daWords.SelectCommand.Parameters.Add(New SqlCeParameter("@keyword", "%" & keyword & "%"))
    End Sub
#End Region

#End Region

#Region "Get Meanings"
    ''' <summary>
    ''' Fills whichever of lbMean, txtMean or trvMean is visible with the meanings of the selected
    ''' lbWords entry. The meanings come from dsWords of the last search, not from a new query.
    ''' </summary>
    Public Sub GetMeanings()


        'Unterscheidung von m und f (z.B. der welche und die welche); das n jedoch so, dass potentielle Verwechslungen
        'mit der englischen Variante ausgeschlossen werden.
        '--------------------------------------------------------------------------------
        Dim intCounter As Integer = 0 'Zähler für die ganzen Rows in der lbWords und lbMean
        Dim Gender, strID As String 'Gender = m (männlich), f (weiblich) oder ein nicht geschlechtliches Wort und der Tabellen Datensatz P zugeordnet
        DisableEdit(True)

        Try
            'Bedeutungen holen und in lbMean speichern
            'Wenn das lbWords nicht gefüllt ist sollen die treeView und die ListBox ebenfalls nicht gefüllt werden
            '------------------------------------------------------------------------------------------------------------
            'Geschlecht überprüfen und festlegen
            strID = lbWords.SelectedItem.ToString()
            ' The gender suffix added in SearchWord is read back here. Without a suffix, Gender is
            ' "no".
            If strID.EndsWith("(m)") Then
                Gender = "m"
            ElseIf strID.EndsWith("(n)") Then
                Gender = "n"
            ElseIf strID.EndsWith("(f)") Then
                Gender = "f"
            ElseIf strID.EndsWith("(pl)") Then
                Gender = "p"
            Else
                Gender = "no"
            End If

            'Geschlecht von den Stichwörtern enfernen, die das Geschlecht beinhalten
            strID = strID.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>")

        Catch
            ' With no selected item, the method stops here with edit items enabled and the views
            ' unchanged.
            EnableEdit()
            Exit Sub
        End Try

        intCounter = 0 'Zähler zurücksetzen

        'Setzung der ersten X Meanings also Bedeutungen / Übersetzungen
        dvSearch = New DataView(dsWords.Tables(0))

        ' Find and FindRows search on the sort key, so the view must be sorted by the search
        ' language first. lbMean_SelectedIndexChanged re-sorts the same view by the target
        ' language, so each caller sets the key itself.
        dvSearch.Sort = strSearchLanguage

        ' A result of -1 means the stripped, encoded text matches no row exactly, and then nothing
        ' is filled.
        Dim intFindNewWord As Integer = dvSearch.Find(strID)

        'Mit der Suchfunktion des DataViews wird das gesuchten Wort / Bedeutung herausinterspektiert
        'danach wird gefunden und die Anzahl der zu findenden Zeilen werden je mit der richtigen
        'Zeile ausgegeben
        '------------------------------------------------------------------------------------------------
        If intFindNewWord <> -1 Then
            'Alle Zeilen mit dem gesuchten Wort werden in die drvCrowd() kopiert
            drvCrowd = dvSearch.FindRows(strID)

            Dim str As String, strPOS As String
            Dim blPOSone, blElementCond As Boolean

            'Es wird in lbMean ausgegeben: mit ListBox
            '------------------------
            If lbMean.Visible = True Then
                lbMean.Items.Clear()
                'in drv stehen alle relevanten Zeile, die, hoffentlich, angezeigt sollen

                For Each drvElement In drvCrowd 'drv = datarowview
                    strPOS = drvElement("P").ToString()
                    ' In English-to-German lookups, a German noun meaning gets its gender letter
                    ' as a suffix, with p shown as pl. Example: a target with P = "2m" becomes
                    ' "Tisch (m)", and one with "2p" gets " (pl)". A plain 2 stays bare.
                    If strSearchLanguage = "En" Then
                        If strPOS.StartsWith("2") Then
                            If strPOS <> "2" Then
                                str = drvElement(strTargetLanguage).ToString() & " (" & strPOS.Substring(1, 1) & ")"
                                str = str.Replace(" (p)", " (pl)")
                            Else
                                str = drvElement(strTargetLanguage).ToString()
                            End If
                        Else
                            str = drvElement(strTargetLanguage).ToString()
                        End If
                    Else
                        str = drvElement(strTargetLanguage).ToString()
                    End If
                    str = str.Replace("<+>", "'").Replace("<->", "%").Replace("<.>", "_").Replace("<..>", "^")

                    ' Duplicate texts are skipped. The filter below is the same for all three
                    ' views. With Gender "no", gendered noun rows (code 2 plus a letter) are kept
                    ' only when searching English, because on the German side those rows belong to
                    ' the separate suffixed entries in lbWords. With a gender, codes of two or
                    ' more characters are kept only when their second character equals that
                    ' gender, and one-character codes are kept unless they are plain 2.
                    If Not lbMean.Items.Contains(str) Then
                        'en-ge
                        If Gender = "no" Then
                            If strPOS.StartsWith("2") And strPOS.Length > 1 Then
                                If strSearchLanguage = "En" Then
                                    lbMean.Items.Add(str)
                                End If
                            Else
                                lbMean.Items.Add(str)
                            End If


                            'ge-en
                            '-----
                        ElseIf strPOS.Length > 1 Then
                            If Gender = strPOS.Substring(1, 1) Then
                                lbMean.Items.Add(str)
                            End If
                        ElseIf strPOS <> "2" Then
                            lbMean.Items.Add(str)
                        End If
                    End If
                Next

                Subs.SortLbMean()

                ' Selecting index 0 raises lbMean_SelectedIndexChanged, which writes the word
                ' classes into lblPOSlbMean.
                If lbMean.Items.Count <> 0 Then
                    Try
                        If inpTastatur.Enabled = True Then
                            lbMean.SelectedIndex = 0
                            'Der Text in txtSearch soll ausgewählt sein und nicht der Cursor in txtSearch
                            'vor das erste Zeichen springen.
                            If strSearchMethod <> "button" Then
                                blSelectTextSearch = False
                                txtSearch.Focus()
                            End If
                        Else
                            lbMean.SelectedIndex = 0
                        End If
                    Catch
                    End Try
                End If
                'textBox mit Bedeutungen
                'Es wird in txtMean ausgegeben - wie in lbMean
                '------------------------
            ElseIf txtMean.Visible = True Then
                'Textbox mit Bedeutungen wie die Liste mit Listboxen
                txtMean.ForeColor = Color.White 'Text während der Befüllung ausblenden
                txtMean.Text = "" 'TextBox leeren als Vorbereitung für die "Befüllung"

                For Each drvElement In drvCrowd 'drv = datarowview
                    strPOS = drvElement("P").ToString()
                    If strSearchLanguage = "En" Then
                        If strPOS.StartsWith("2") Then
                            If strPOS <> "2" Then
                                str = drvElement(strTargetLanguage).ToString() & " (" & strPOS.Substring(1, 1) & ")"
                                str = str.Replace(" (p)", " (pl)")
                            Else
                                str = drvElement(strTargetLanguage).ToString()
                            End If
                        Else
                            str = drvElement(strTargetLanguage).ToString()
                        End If
                    Else
                        str = drvElement(strTargetLanguage).ToString()
                    End If
                    str = str.Replace("<+>", "'").Replace("<->", "%").Replace("<.>", "_").Replace("<..>", "^")
                    'en->ge
                    If Gender = "no" Then
                        If strPOS.StartsWith("2") And strPOS.Length > 1 Then
                            If strSearchLanguage = "En" Then
                                ' Removing an earlier copy before appending keeps each meaning
                                ' once in the text, and a repeated meaning moves to the end.
                                ' Example: adding "a" to "a; b; " gives "b; a; ".
                                txtMean.Text = txtMean.Text.Replace(str & "; ", "")
                                txtMean.Text &= str & "; "
                            End If
                        Else
                            txtMean.Text = txtMean.Text.Replace(str & "; ", "")
                            txtMean.Text &= str & "; "
                        End If
                        'ge->en
                    ElseIf strPOS.Length > 1 Then
                        If Gender = strPOS.Substring(1, 1) Then
                            txtMean.Text = txtMean.Text.Replace(str & "; ", "")
                            txtMean.Text &= str & "; "
                        End If
                    ElseIf strPOS <> "2" Then
                        txtMean.Text = txtMean.Text.Replace(str & "; ", "")
                        txtMean.Text &= str & "; "
                    End If
                Next

                'löschen des "; " am Ende der txtMean
                txtMean.Text = txtMean.Text.TrimEnd("; ".ToCharArray())
                ' The TrimEnd above strips every trailing ';' and ' ' character, so "a; b; "
                ' becomes "a; b" before sorting. ForeColor is restored on both paths, so the text
                ' does not stay hidden.
                Try
                    Subs.SortTXTMean()
                    txtMean.ForeColor = txtSearch.ForeColor
                Catch
                    txtMean.ForeColor = txtSearch.ForeColor
                End Try

                'TreeView mit Bedeutungen
                'Es wird in trvMean ausgegeben - wie in lbMean
                '------------------------

            ElseIf trvMean.Visible = True Then
                'Bei einem TreeView mit Bedeutungen muss der Aufbau selbst geschehen
                'Dafür muss abgeglichen werden ob es noch einen Wortart Knotenpunkt gibt, 
                'welche Bedeutungen bereits in dem Knoten mit der aktuellen Wortart stehen, usw.
                Dim strPOSTRVMean As String

                ' strPOSTRV(i) holds the ToString text of trvMean.Nodes(i), so a heading found by
                ' text is reached by the same index. The array has 15 slots.
                Dim strPOSTRV(0 To 14) As String
                'TreeView zurücksetzen
                trvMean.Nodes.Clear()

                For Each drvElement In drvCrowd 'drv = datarowview
                    Dim intPOSnew As Integer
                    blPOSone = False
                    blElementCond = False
                    strPOS = drvElement("P").ToString()

                    If strSearchLanguage = "En" Then
                        If strPOS.StartsWith("2") Then
                            If strPOS <> "2" Then
                                str = drvElement(strTargetLanguage).ToString() & " (" & strPOS.Substring(1, 1) & ")"
                                str = str.Replace(" (p)", " (pl)")
                            Else
                                str = drvElement(strTargetLanguage).ToString()
                            End If
                        Else
                            str = drvElement(strTargetLanguage).ToString()
                        End If
                    Else
                        str = drvElement(strTargetLanguage).ToString()
                    End If
                    str = str.Replace("<+>", "'").Replace("<->", "%").Replace("<.>", "_").Replace("<..>", "^")

                    ' With MakeDifferenceAtNones False, all noun codes share one heading, so
                    ' masculine, feminine and plural meanings sit under the same node.
                    strPOSTRVMean = ChangePOSIndexToText(strPOS, False)
                    Dim trnTRVMean As New TreeNode(strPOSTRVMean)

                    'überprüfen ob die entsprechende Wortart schon im wortartenarray vorhanden ist
                    '-----------------------------------------------------------------------
                    For intPos As Integer = 0 To strPOSTRV.Length - 1
                        ' TreeNode.ToString returns "TreeNode: " plus the text, and the array
                        ' stores that same form, so the comparison is like for like. Child nodes
                        ' are compared after stripping the prefix.
                        If strPOSTRV(intPos) = trnTRVMean.ToString Then
                            'Wortart ist bereits als Knoten vorhanden
                            blPOSone = True
                            intPOSnew = intPos
                        End If
                    Next

                    'wenn sie sich nicht in dem array befindet, muss sie hinzugefügt werden
                    '-------------------------------------------------
                    If blPOSone = False Then
                        If trvMean.Nodes.Count = 0 Then
                            strPOSTRV(0) = trnTRVMean.ToString()
                        Else
                            ' A new heading goes to index Nodes.Count, which keeps the array and
                            ' node indexes aligned. The branch for an empty tree gives the same
                            ' index 0.
                            strPOSTRV(trvMean.Nodes.Count) = trnTRVMean.ToString()
                        End If
                        trvMean.Nodes.Add(trnTRVMean)

                        'Farbe des neuen Wortartenknotens setzen
                        intPOSnew = trvMean.Nodes.Count - 1
                        trvMean.Nodes(intPOSnew).ForeColor = clrNodes
                    End If

                    'Überprüfen, ob die Bedeutung im Wortartenknoten schon existiert
                    '--------------------------------------------------------------
                    For intPosold As Integer = 0 To trvMean.Nodes(intPOSnew).Nodes.Count - 1
                        If trvMean.Nodes(intPOSnew).Nodes(intPosold).ToString().Replace("TreeNode: ", "") = str Then
                            blElementCond = True
                        End If
                    Next


                    'wenn sie sich nicht darin befindet, muss sie hinzugefügt werden
                    If blElementCond = False Then

                        'en-ge
                        '-----
                        If Gender = "no" Then
                            If strPOS.StartsWith("2") And strPOS.Length > 1 Then
                                If strSearchLanguage = "En" Then
                                    trvMean.Nodes(intPOSnew).Nodes.Add(str)
                                End If
                            Else
                                trvMean.Nodes(intPOSnew).Nodes.Add(str)
                            End If

                            'ge-en
                            '-----
                        ElseIf strPOS.Length > 1 Then
                            If Gender = strPOS.Substring(1, 1) Then
                                trvMean.Nodes(intPOSnew).Nodes.Add(str)
                            End If
                        ElseIf strPOS <> "2" Then
                            trvMean.Nodes(intPOSnew).Nodes.Add(str)
                        End If
                    End If
                    intCounter += 1
                Next
                trvMean.ExpandAll()
                ' Nodes(0) always exists here: Find succeeded, so drvCrowd has at least one row,
                ' and every row finds or creates a heading.
                trvMean.SelectedNode = trvMean.Nodes(0) 'Das erste Item wird automatisch ausgewählt
                lbWords.Focus()
            End If
        End If 'Nach intfindnewword und ob etwas gefunden wurde

        EnableEdit()

    End Sub
#End Region

#Region "Eintragung hinzufügen, editieren / löschen"
    'Eintragung hinzufügen / editieren / löschen
    '--------------------------------------------
    'Eintragung hinzufügen
    Private Sub AddEntry()
        ' Prepares EditAdd for a new entry: blEdit is False, all fields are empty, and the
        ' direction is preset from the current search language (index 0 English, 1 German).
        blEdit = False 'Anfügen einer Bedeutung aktivieren
        EditAdd.txtEditWord.Text = "" 'Keyword Clearen

        'Meaningstextfelder leeren
        Dim cleanctrltext As Control
        For Each cleanctrltext In EditAdd.pnlEditMeanings.Controls 'Alle Controls im pnlMeanings durchgehen
            If TypeOf cleanctrltext Is TextBox Then 'Handelt es sich um eine Textbox
                cleanctrltext.Text = ""
            End If
        Next

        'Alle Comboboxes leeren
        Dim findPOS As Control
        For Each findPOS In EditAdd.pnlEditMeanings.Controls 'Alle Controls im pnlMeanings durchgehen
            If TypeOf findPOS Is ComboBox Then 'Handelt es sich um eine Combobox
                findPOS.Text = ""
            End If
        Next

        'Richtung festlegen
        If strSearchLanguage = "En" Then
            EditAdd.cmbEditAddDirection.SelectedIndex = 0 'Englisch festlegen
        Else
            EditAdd.cmbEditAddDirection.SelectedIndex = 1 'Deutsch festlegen
        End If

        ' blIsShownEditAdd lets ntfBackground_Click bring this dialog back instead of the main
        ' form.
        blIsShownEditAdd = True
        EditAdd.ShowDialog()

    End Sub
    'Eintragung editieren
    Private Sub EditEntry()
        ' Fills EditAdd from drvCrowd, meaning the rows stored by the last GetMeanings call, not
        ' from a new query.
        Dim int, intMeanCount As Integer
        Dim strEditMean(drvCrowd.Length), strEditPOS(drvCrowd.Length) As String
        EditAdd.txtEditWord.Text = "" 'Keyword Clearen

        'Meaningstextfelder leeren
        Dim cleanctrltext As Control
        For Each cleanctrltext In EditAdd.pnlEditMeanings.Controls 'Alle Controls im pnlMeanings durchgehen
            If TypeOf cleanctrltext Is TextBox Then 'Handelt es sich um eine Textbox
                cleanctrltext.Text = ""
            End If
        Next

        'Alle Comboboxes leeren
        Dim cleanctrlcmb As Control
        For Each cleanctrlcmb In EditAdd.pnlEditMeanings.Controls 'Alle Controls im pnlMeanings durchgehen
            If TypeOf cleanctrlcmb Is ComboBox Then 'Handelt es sich um eine Combobox
                cleanctrlcmb.Text = ""
            End If
        Next

        'Wortarten und Bedeutungen werden in Textboxen / Comboboxen geschrieben, deren Namen mit einer
        'durchlaufenden Zählnummer enden
        For Each drvElement In drvCrowd
            strEditMean(intMeanCount) = drvElement(strTargetLanguage).ToString().Replace("<+>", "'").Replace("<->", "%").Replace("<.>", "_").Replace("<..>", "^")
            strEditPOS(intMeanCount) = drvElement("P").ToString()
            intMeanCount += 1
        Next
        ' After the loop, intMeanCount is the last used index, so the check below refuses more
        ' than 50 rows. Example: 51 rows give 50, which is over 49.
        intMeanCount -= 1

        'Überprüfen, ob mehr als 50 Bedeutungen vorhahnden sind. Falls ja, so sollen dies
        'nicht editiert werden können, da dies einfach zu viel
        '--------------------------------------------------------------------------------------
        If intMeanCount > 49 Then
            MsgBox(strMsgboxToManyMeans, MsgBoxStyle.Information, "Talletro")
            Exit Sub
        End If

        ' Dialog fields are numbered from 1: row 0 goes to txtEditMean1 and cmbEditPOS1, and row k
        ' goes to txtEditMean(k+1).
        For int = 1 To intMeanCount + 1
            If (strEditMean(int - 1) <> "") Or (strEditPOS(int - 1) = "") Then

                Dim c2 As Control, c3 As Control

                'Aktuelle Bedeutung
                '------------
                'Durchsuchen der Controls nach dem Text
                For Each c2 In EditAdd.pnlEditMeanings.Controls
                    'Überprüfen, ob es ein Textfeld ist und danach, ob es das richtige ist
                    If TypeOf c2 Is TextBox AndAlso c2.Name = "txtEditMean" & int Then
                        c2.Text = strEditMean(int - 1)
                    End If
                Next


                'Aktuelle Wortart
                '--------------
                For Each c3 In EditAdd.pnlEditMeanings.Controls
                    ' MakeDifferenceAtNones is True here, so the combobox gets the gender-specific
                    ' noun label.
                    If TypeOf c3 Is ComboBox AndAlso c3.Name = "cmbEditPOS" & int Then
                        'Durchlaufen lassen der Controls bis zu der gesuchten Combobox
                        c3.Text = ChangePOSIndexToText(strEditPOS(int - 1), True)
                    End If
                Next
            End If
        Next

        EditAdd.txtEditWord.Text = lbWords.SelectedItem.ToString().Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "")
        ' strStartWord keeps the headword in its stored, encoded form without suffix. blEdit True
        ' tells EditAdd to change an existing entry rather than add one.
        strStartWord = lbWords.SelectedItem.ToString().Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>")
        blEdit = True 'Editieren aktiviert
        blIsShownEditAdd = True
        EditAdd.ShowDialog()
    End Sub
    'Eintragung löschen
    Private Sub DeleteEntry()
        ' Deletes every row whose search-language column equals the selected headword, so all its
        ' meanings go at once. The gender suffix is stripped first, so deleting "Bank (f)" also
        ' removes the rows listed under "Bank".
        Dim keyword As String
        Dim strList As String
        Try
            'Fragen ob Eintragung wirklich gelöscht werden sollte
            strList = lbWords.SelectedItem.ToString()
            keyword = strList.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>")

            Try
                ' The Open is wrapped because conn may already be open.
                conn.Open()
            Catch
            End Try
            cmd.CommandType = CommandType.Text
            cmd.Connection = conn

            If MsgBox(strMsgBoxDeleteEntryText, MsgBoxStyle.YesNo, "Talletro") = MsgBoxResult.Yes Then
                cmd.CommandText = "DELETE FROM " & strTable & " WHERE " & strSearchLanguage & "=@keyword"
                ' cmd is shared, so its parameters are cleared before and after use.
                cmd.Parameters.Clear()
                cmd.Parameters.Add(New SqlCeParameter("@keyword", keyword))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

                'Gelöschte Einträge wieder aus der Liste holen
                ' The history entry is matched as RememberSearchedWords stores it: direction prefix, no suffix.
                strList = If(strDirectionOfTranslation = "EnGe", strRemStartEN, strRemStartGE) & strList.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "")
                If lbOldWords.Items.Contains(strList) Then
                    lbOldWords.Items.Remove(strList)
                End If

                'Anzeige leeren
                lbWords.Items.Clear()
                Subs.CleanMean()
            End If
            conn.Close()

        Catch ex As Exception
            ' Every error, including a failed delete, ends in a message box with the exception
            ' text.
            MsgBox(ex.ToString())
        End Try

    End Sub
    'Methode um Wortarten zu konvertieren
    '------------------------------------
    Private Function ChangePOSIndexToText(ByVal WortartIndex As String, ByVal MakeDifferenceAtNones As Boolean) As String
        ' Maps a P code to its word-class label. Code 1 and codes starting with 2 are handled
        ' first, then 3 to 11 and 13 to 15 by exact value, and 12 and any other code give
        ' strPOSMiscellaneous. MakeDifferenceAtNones False collapses all noun codes to one label.
        ' True picks the gender variant for 2m, 2f, 2n and 2p.
        Dim strPOSchange As String
        'Verben
        If WortartIndex = "1" Then
            strPOSchange = strPOSVerb
            'Substantive
        ElseIf WortartIndex.StartsWith("2") Then
            If MakeDifferenceAtNones = False Then
                strPOSchange = strPOSNounNO
            Else
                If WortartIndex = "2" Then
                    strPOSchange = strPOSNounNO
                ElseIf WortartIndex = "2m" Then
                    strPOSchange = strPOSNounM
                ElseIf WortartIndex = "2f" Then
                    strPOSchange = strPOSNounF
                ElseIf WortartIndex = "2n" Then
                    strPOSchange = strPOSNounN
                ElseIf WortartIndex = "2p" Then
                    strPOSchange = strPOSNounP
                Else
                    strPOSchange = strPOSNounNO
                End If
            End If
            'Adjektive
        ElseIf WortartIndex = "3" Then
            strPOSchange = strPOSAdjective
            'Adverb
        ElseIf WortartIndex = "4" Then
            strPOSchange = strPOSAdverb
            'Präposition
        ElseIf WortartIndex = "5" Then
            strPOSchange = strPOSPreposition
            'Pronomen
        ElseIf WortartIndex = "6" Then
            strPOSchange = strPOSPronoun
            'Konjunktion
        ElseIf WortartIndex = "7" Then
            strPOSchange = strPOSConjunction
            'Number
        ElseIf WortartIndex = "8" Then
            strPOSchange = strPOSNumber
            'Determiner
        ElseIf WortartIndex = "9" Then
            strPOSchange = strPOSDeterminer
            'Articel
        ElseIf WortartIndex = "10" Then
            strPOSchange = strPOSIndefiniteArticle
            'Articel
        ElseIf WortartIndex = "11" Then
            strPOSchange = strPOSDefiniteArticle
            'Interjection
        ElseIf WortartIndex = "13" Then
            strPOSchange = strPOSInterjection
            'Präfix
        ElseIf WortartIndex = "14" Then
            strPOSchange = strPOSPrefix
            'Phrase
        ElseIf WortartIndex = "15" Then
            strPOSchange = strPOSPhrase
            'Sonstiges
        Else
            strPOSchange = strPOSMiscellaneous
        End If

        Return strPOSchange
    End Function

#End Region

#Region "Setzen der Button- und Textformat und Größe und Position von Objekten"

    'Funktionen, die sich auf die Toolbuttons beziehen
    '--------------------------------------------------
    Private Sub UnpushButtons()
        ' All these are toggle buttons. Resetting them after every click lets the click handler
        ' tell from Pushed which button was pressed next time.
        tlbbFile.Pushed = False
        tlbbEdit.Pushed = False
        tlbbHelp.Pushed = False
        tlbbLanguage.Pushed = False
        tlbbBack.Pushed = False
        tlbbForward.Pushed = False
    End Sub
    'Edit Button aktivieren / deaktivieren
    '-------------------------------------
    'Edit deaktivieren; bei All = True auch das Hinzufügen
    Public Sub DisableEdit(ByVal All As Boolean)
        ' Called with False when there is nothing to edit, which keeps Add available.
        If All = True Then
            cmiAddEntry.Enabled = False
            mmiAddEntry.Enabled = False
        End If

        cmiEditEntry.Enabled = False
        cmiDeleteEntry.Enabled = False
        mmiEditEntry.Enabled = False
        mmiDeleteEntry.Enabled = False
    End Sub

    'Edit / all  aktivieren: wie oben
    '--------------------------------
    Public Sub EnableEdit()
        cmiEditEntry.Enabled = True
        cmiAddEntry.Enabled = True
        cmiDeleteEntry.Enabled = True
        mmiEditEntry.Enabled = True
        mmiAddEntry.Enabled = True
        mmiDeleteEntry.Enabled = True
    End Sub

    ''' <summary>
    ''' The device gave the form the screen between its top bar and the bottom bar that held the
    ''' toolbar. Here the toolbar lies inside the form, so the layout works on the client area above it.
    ''' </summary>
    Public Shadows ReadOnly Property Height As Integer
        Get
            Return ClientSize.Height - tlbMainMenu.Height
        End Get
    End Property

    Public Shadows ReadOnly Property Width As Integer
        Get
            Return ClientSize.Width
        End Get
    End Property

    'Setzen der für die Linguraisoberfläche notwendigen Parameter und Vorbereitung des Talletro
    '-------------------------------------------------------------------------------------------
    'Wenn inputpanel ausgeschaltet
    Private Sub MeanSizeInpOFF()
        'Breite der TextBox und List Boxen bei geschlossenem Inputpanel so setzen, dass
        'die Elemente genau ins Talletro rein passen. -4 = 2 Pixel Rand links und rechts
        lbMean.Height = Me.Height - lbWords.Height - txtSearch.Height - 5 - 20
        ' lbMean is 20 px shorter than trvMean and txtMean, leaving room for lblPOSlbMean below
        ' it. Example: form 268, lbWords 72 and txtSearch 21 give 170 for trvMean and txtMean, and
        ' 150 for lbMean.
        trvMean.Height = Me.Height - lbWords.Height - txtSearch.Height - 5
        txtMean.Height = Me.Height - lbWords.Height - txtSearch.Height - 5
        lbMean.Width = Me.Width - 4
        trvMean.Width = Me.Width - 4
        txtMean.Width = Me.Width - 4

        ' Options controls are sized from this form's width, so they follow every resize. In
        ' landscape, five of them end up 13 px narrower than in portrait.
        Options.trvExample.Width = Me.Width - 4
        Options.txtExample.Width = Me.Width - 4
        Options.lbExample.Width = Me.Width - 4
        Options.lblPOSlbExample.Width = Me.Width - 4
        Options.cmbNodesColor.Location = New Drawing.Point(Options.Width - 2 - Options.cmbNodesColor.Width, 154)
        Options.cmbDesignMenu.Width = Me.Width - 4
        Options.cmbColorSurface.Width = Me.Width - 4
        Options.lblBGColorExample.Width = Me.Width - 4
        If Me.Height > Me.Width Then
            Options.cmbSelectStorageCard.Width = Me.Width - 4
            Options.btnMoveDB.Width = Me.Width - 4
            Options.cmbUserLanguage.Width = Me.Width - 4
            Options.cmbSearchMethod.Width = Me.Width - 4
            Options.lblNotEnoughStorage.Width = Me.Width - 4
        Else
            Options.cmbSelectStorageCard.Width = Me.Width - 17
            Options.btnMoveDB.Width = Me.Width - 17
            Options.cmbUserLanguage.Width = Me.Width - 17
            Options.cmbSearchMethod.Width = Me.Width - 17
            Options.lblNotEnoughStorage.Width = Me.Width - 17
        End If

    End Sub
    'Wenn inputpanel eingeschaltet
    Private Sub MeanSizeInpON()
        'Höhe der TextBox und List Boxen bei geöffnetem Inputpanel so setzen, dass
        'die Elemente nicht vom Inputpanel verdeckt werden
        lbMean.Height = Me.Height - lbWords.Height - txtSearch.Height - 5 - 80
        ' An extra 80 px goes to the open input panel, and lbMean gets the same height as the
        ' other views. Example: 268, 72 and 21 give 90.
        trvMean.Height = Me.Height - lbWords.Height - txtSearch.Height - 5 - 80
        txtMean.Height = Me.Height - lbWords.Height - txtSearch.Height - 5 - 80
    End Sub
    'Lage der Informationstextboxen außerhalb der Listenboxen setzen
    Private Sub MeanSetPosition()
        'Setzen der Elemente außerhalb der Listenboxen
        lbMean.Location = New Drawing.Point(2, lbWords.Bottom + 1)
        ' This overwrites lbMean.Height, so callers run MeanSizeInpON or MeanSizeInpOFF
        ' afterwards.
        lbMean.Height = Me.Height - lbWords.Bottom - lblPOSlbMean.Height - 5

        'Label mit der Wortart unter die letzte ganze Zeile von lbMean setzen
        lblPOSlbMean.Location = New Drawing.Point(2, lbMean.Location.Y + CInt(Int((lbMean.Height - 16) / 14)) * 14 + 16 + 1)
        ' The label Y set above rounds lbMean's height down to whole steps. Example: lbMean at Y
        ' 95 with height 150 gives (150 - 16) / 14 = 9.57, floored to 9, so 95 + 126 + 16 + 1 =
        ' 238.
        lblPOSlbMean.Width = Me.Width - 4
        ' trvMean and txtMean start directly below lbWords with no label above them.
        trvMean.Location = New Drawing.Point(2, txtSearch.Height + lbWords.Height + 4)
        txtMean.Location = New Drawing.Point(2, txtSearch.Height + lbWords.Height + 4)
    End Sub
    'Größe von Talletro selbst
    Private Sub SetTalletroSize()
        'Größe (lbWords) und Positionelemente festlegen
        'Breite der Listbox(en) anpassen => Links und Rechts 2 Pixel Rand
        If Me.Height < Me.Width Then
            ' Landscape, or portrait under 250 px high, gets the 44 px list, and taller portrait
            ' gets 72 px.
            lbWords.Height = 44
            lbWords.Width = Me.Width - 4
            MeanSetPosition()
        ElseIf Me.Height < 250 Then
            lbWords.Height = 44
            lbWords.Width = Me.Width - 4
            MeanSetPosition()
        Else
            lbWords.Height = 72
            lbWords.Width = Me.Width - 4
            MeanSetPosition()
        End If

        MeanSizeInpOFF()

        'Menüdesign festlegen und Position des Labels neu festsetzen
        '------------------------------------------------------------------------
        If strDesignMenu = "both" Then
            SetMainMenuDesign(True)
        Else
            SetMainMenuDesign(False)
        End If

        ' The label is placed again because MeanSizeInpOFF changed lbMean.Height after
        ' MeanSetPosition placed it.
        lblPOSlbMean.Location = New Drawing.Point(2, lbMean.Location.Y + CInt(Int((lbMean.Height - 16) / 14)) * 14 + 16 + 1)
    End Sub

    ''' <summary>
    ''' Distributes File, Edit and Help between the menu bar and the toolbar. With both True, mmMenu
    ''' carries them and the toolbar keeps language, back and forward. Otherwise the empty menu is
    ''' set and the toolbar carries every button. The order of the Add calls is the toolbar order.
    ''' </summary>
    Public Sub SetMainMenuDesign(ByVal both As Boolean)
        'Beim Startvorgang die Toolbarbuttons von/nach Menü bei Bedarf verschieben,
        'abhängig von Hoch- oder Querformat
        If Me.Height > Me.Width Then
            If both = True Then
                If Me.Menu IsNot mmMenu Then
                    Me.Menu = mmMenu
                End If
                ' Errors while removing are ignored, so the layout can be rebuilt from whatever
                ' arrangement came before.
                Try
                    tlbMainMenu.Buttons.Remove(tlbbFile)
                    tlbMainMenu.Buttons.Remove(tlbbEdit)
                    tlbMainMenu.Buttons.Remove(tlbbHelp)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer1)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer3)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer4)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer5)
                Catch
                End Try
            Else
                If Me.Menu IsNot mmEmpty Then
                    Me.Menu = mmEmpty
                End If
                Try
                    tlbMainMenu.Buttons.Remove(tlbbForward)
                    tlbMainMenu.Buttons.Remove(tlbbBack)
                    tlbMainMenu.Buttons.Remove(tlbbLanguage)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer2)
                    Try
                        tlbMainMenu.Buttons.Remove(tlbbSpacer3)
                        tlbMainMenu.Buttons.Remove(tlbbSpacer4)
                        tlbMainMenu.Buttons.Remove(tlbbSpacer5)
                    Catch
                    End Try
                    Try
                        ' The device's toolbar refused a button it already held; the desktop's adds it twice.
                        If Not tlbMainMenu.Buttons.Contains(tlbbFile) Then
                            tlbMainMenu.Buttons.Add(tlbbFile)
                            tlbMainMenu.Buttons.Add(tlbbEdit)
                            tlbMainMenu.Buttons.Add(tlbbHelp)
                            tlbMainMenu.Buttons.Add(tlbbSpacer1)
                        End If
                    Catch
                    End Try
                    tlbMainMenu.Buttons.Add(tlbbLanguage)
                    tlbMainMenu.Buttons.Add(tlbbSpacer2)
                    tlbMainMenu.Buttons.Add(tlbbBack)
                    tlbMainMenu.Buttons.Add(tlbbForward)
                Catch
                End Try
            End If
        Else
            If both = True Then
                If Me.Menu IsNot mmMenu Then
                    Me.Menu = mmMenu
                End If
                Try
                    tlbMainMenu.Buttons.Remove(tlbbFile)
                    tlbMainMenu.Buttons.Remove(tlbbEdit)
                    tlbMainMenu.Buttons.Remove(tlbbHelp)
                    tlbMainMenu.Buttons.Remove(tlbbForward)
                    tlbMainMenu.Buttons.Remove(tlbbBack)
                    tlbMainMenu.Buttons.Remove(tlbbLanguage)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer1)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer2)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer3)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer4)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer5)
                Catch
                End Try
                tlbMainMenu.Buttons.Add(tlbbSpacer3)
                tlbMainMenu.Buttons.Add(tlbbLanguage)
                tlbMainMenu.Buttons.Add(tlbbSpacer4)
                tlbMainMenu.Buttons.Add(tlbbSpacer2)
                tlbMainMenu.Buttons.Add(tlbbBack)
                tlbMainMenu.Buttons.Add(tlbbForward)
            Else
                If Me.Menu IsNot mmEmpty Then
                    Me.Menu = mmEmpty
                End If
                Try
                    tlbMainMenu.Buttons.Remove(tlbbForward)
                    tlbMainMenu.Buttons.Remove(tlbbBack)
                    tlbMainMenu.Buttons.Remove(tlbbLanguage)
                    tlbMainMenu.Buttons.Remove(tlbbSpacer2)
                    Try
                        tlbMainMenu.Buttons.Remove(tlbbSpacer3)
                        tlbMainMenu.Buttons.Remove(tlbbSpacer4)
                        tlbMainMenu.Buttons.Remove(tlbbSpacer5)
                    Catch ex As Exception
                    End Try
                    Try
                        ' The device's toolbar refused a button it already held; the desktop's adds it twice.
                        If Not tlbMainMenu.Buttons.Contains(tlbbFile) Then
                            tlbMainMenu.Buttons.Add(tlbbFile)
                            tlbMainMenu.Buttons.Add(tlbbEdit)
                            tlbMainMenu.Buttons.Add(tlbbHelp)
                            tlbMainMenu.Buttons.Add(tlbbSpacer1)
                        End If
                    Catch
                    End Try
                    tlbMainMenu.Buttons.Add(tlbbSpacer3)
                    tlbMainMenu.Buttons.Add(tlbbSpacer4)
                    tlbMainMenu.Buttons.Add(tlbbLanguage)
                    tlbMainMenu.Buttons.Add(tlbbSpacer5)
                    tlbMainMenu.Buttons.Add(tlbbSpacer2)
                    tlbMainMenu.Buttons.Add(tlbbBack)
                    tlbMainMenu.Buttons.Add(tlbbForward)
                Catch
                End Try
            End If
        End If
    End Sub

#End Region

#Region "Sonstiges"
    Private Sub txtMean_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMean.GotFocus
        Try
            inpTastatur.Enabled = False
        Catch
        End Try
    End Sub

    Private Sub trvMean_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvMean.GotFocus
        Try
            inpTastatur.Enabled = False
        Catch
        End Try
    End Sub
    Private Sub tmrSelectTextSearch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSelectTextSearch.Tick
        Try
            txtSearch.SelectAll()
        Catch
        End Try
        tmrSelectTextSearch.Enabled = False
    End Sub
#End Region

#Region "Tasks für das Zeichnen / Bestimmen von Menüleiste und Informationsbereich"
    ''' <summary>
    ''' Reopens whichever dialog the blIsShown flags mark, in this order of priority. Otherwise it
    ''' shows the main form with focus in txtSearch and the panel open. On failure, the tray option
    ''' is switched off and the icon hidden.
    ''' </summary>
    Private Sub ntfBackground_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ntfBackground.Click
        Try
            If blIsShownOptions Then
                Options.Show()
            ElseIf blIsShownFrmReg Then
                frmReg.Show()
            ElseIf blIsShownVerbs Then
                verbs.Show()
            ElseIf blIsShownEditAdd Then
                EditAdd.Show()
            Else
                Me.Show()
                Me.BringToFront()
                txtSearch.Focus()
                inpTastatur.Enabled = True
            End If
        Catch
            Options.chbSymbol.Checked = False
            ntfBackground.Visible = False
        End Try
    End Sub

    'Die umgekehrte Suche wird über einen Timer gestartet, damit die Oberfläche
    'zwischendurch aktualisiert werden kann
    Private Sub tmrSearchInverted_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSearchInverted.Tick
        Try
            ' The timer is disabled first so the second pass runs once. On failure, the direction
            ' is switched back and the flag cleared, so the next search starts as an ordinary
            ' first pass.
            tmrSearchInverted.Enabled = False
            SearchWord(True)

        Catch ex As Exception
            If strDirectionOfTranslation = "EnGe" Then
                ChangeDictionary(False)
            Else
                ChangeDictionary(True)
            End If
            blSearchInverted = False
        End Try

    End Sub
   
#End Region

#Region "Tick, um alle 5 Minuten die gemerkten Wörter zu speichern"

    Private Sub tmrRemWords_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRemWords.Tick
        Try
            ' Called every 300000 ms (5 minutes). Errors are ignored.
            Subs.SaveRemWords()
        Catch
        End Try
    End Sub

#End Region

#End Region

End Class
