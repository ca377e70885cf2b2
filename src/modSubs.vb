' Helper routines for the dictionary forms. They move user settings between the Options form
' controls, module-level fields and a plain text settings file, and apply those fields to the main
' form Talletro. On save, SaveAndSetSettings reads the controls into the fields, SetSettings
' applies the fields back to the controls and the layout, and SaveSettings writes them to the
' file. On start, LoadAndSetSettings reads the file, calls SetSettings and then SearchDB to locate
' the database, so SaveSettings and the file-reading branch must keep the same eleven-line order.
' The other routines switch the interface language, keep a capped back/forward history of
' looked-up words with a language prefix on each entry, reorder the result lists, build the edit
' form's input rows, load the verb and link files, and keep the search count as the largest of a
' file, a stored setting and memory.
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCe.Forms
Imports OpenNETCF.WindowsCE.Forms
Imports System.ComponentModel
Module Subs
    ''' <summary>
    ''' Reads each option from the Options form into the module fields, then applies them through
    ''' SetSettings and writes them with SaveSettings, in that order. The combo indexes map to the
    ''' same strings that SetSettings and the colour helpers map back; for example, node colour
    ''' index 2 gives "purple" and later index 2 again. strDirectionOfTranslation and strDataPath
    ''' are not read from the form and are saved unchanged.
    ''' </summary>
    Public Sub SaveAndSetSettings(ByVal SetDictionary As Boolean, ByVal RefreshMeanings As Boolean)
        ' Index 1 means automatic search. Any other index, including -1 when nothing is selected,
        ' falls back to button search.
        If Options.cmbSearchMethod.SelectedIndex = 1 Then
            strSearchMethod = "auto"
        Else
            strSearchMethod = "button"
        End If

        ' Only the extended and global buttons are tested. If neither is checked, the mode is
        ' simple.
        If Options.rbtnTXTextended.Checked = True Then
            strSearchFullMethod = "extended"
        ElseIf Options.rbtnTXTglobal.Checked Then
            strSearchFullMethod = "global"
        Else
            strSearchFullMethod = "simple"
        End If

        ' The delays are written with a comma, which is read as the decimal separator of the
        ' current culture. If the delay text cannot be converted, 0,75 seconds is taken.
        Try
            ' For example, "1,5" on a culture whose separator is "." becomes "1.5". That gives 1.5
            ' seconds, which SetSettings turns into a timer interval of 1500 ms.
            dblSearchDelayAuto = CDbl(Options.cmbDelay.Text.Replace(",", System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator))
        Catch ex As Exception
            dblSearchDelayAuto = 0.75
        End Try
        ' Index 1 is English. Every other index, including no selection, gives German.
        If Options.cmbUserLanguage.SelectedIndex = 1 Then
            strUserLanguage = "english"
        Else
            strUserLanguage = "german"
        End If

        ' List and enumeration are tested. Anything else is the tree view.
        If Options.rbtnList.Checked = True Then
            strDisplayMode = "list"
        ElseIf Options.rbtnEnumeration.Checked Then
            strDisplayMode = "enumeration"
        Else
            strDisplayMode = "tree"
        End If

        ' Index to name: 1 red, 2 purple, 3 black, anything else blue. GetAndSetNodesColor uses
        ' the same mapping in reverse.
        If Options.cmbNodesColor.SelectedIndex = 1 Then
            strNodeColor = "red"
        ElseIf Options.cmbNodesColor.SelectedIndex = 2 Then
            strNodeColor = "purple"
        ElseIf Options.cmbNodesColor.SelectedIndex = 3 Then
            strNodeColor = "black"
        Else
            strNodeColor = "blue"
        End If
        ' Index 1 means symbols with text. Any other index means symbols only.
        If Options.cmbDesignMenu.SelectedIndex = 1 Then
            strDesignMenu = "both"
        Else
            strDesignMenu = "symbols"
        End If
        ' Index to name: 1 grey, 2 white, 3 blue, anything else beige. This matches
        ' GetAndSetSurfaceColor.
        If Options.cmbColorSurface.SelectedIndex = 1 Then
            strColorSurface = "grey"
        ElseIf Options.cmbColorSurface.SelectedIndex = 2 Then
            strColorSurface = "white"
        ElseIf Options.cmbColorSurface.SelectedIndex = 3 Then
            strColorSurface = "blue"
        Else
            strColorSurface = "beige"
        End If

        ' The checkbox is stored as the text "yes" or "no". SetSettings unchecks it only for an
        ' exact "no".
        If Options.chbSymbol.Checked = True Then
            strShowTaskIcon = "yes"
        Else
            strShowTaskIcon = "no"
        End If
        ' The fields are applied to the forms before they are written. A combo that had no
        ' selection is therefore reset to the default the field now holds, and that same value is
        ' what SaveSettings stores.
        SetSettings(SetDictionary, RefreshMeanings)
        SaveSettings()
    End Sub

    ''' <summary>
    ''' With StandardSettings True, every field gets a built-in default, the interface language
    ''' follows the device culture, and strDataPath points to TalletroDB.sdf next to the program.
    ''' With False, the settings file is read in the order SaveSettings writes it, then applied,
    ''' then the database is checked; any exception falls back to the True branch. In both branches
    ''' a missing database ends with a message and the closing of Talletro.
    ''' </summary>
    Public Sub LoadAndSetSettings(ByVal StandardSettings As Boolean)
        If StandardSettings = True Then
            'routine to start with pocket pc language before german and english are translated
            strSearchMethod = "button"
            strSearchFullMethod = "simple"
            dblSearchDelayAuto = 0.75
            Try
                ' EnglishName starts with "German" for cultures such as German (Germany) or German
                ' (Austria). Every other culture, or an exception while reading it, gives English.
                If System.Globalization.CultureInfo.CurrentCulture.EnglishName.ToString.StartsWith("German") Then
                    strUserLanguage = "german"
                Else
                    strUserLanguage = "english"
                End If
            Catch
                strUserLanguage = "english"
            End Try
            strDisplayMode = "tree"
            strNodeColor = "blue"
            strDesignMenu = "symbols"
            strColorSurface = "beige"
            ' SaveAndSetSettings never sets the direction, so its default EnGe is given here.
            ' SetSettings maps it to ChangeDictionary(True).
            strDirectionOfTranslation = "EnGe"
            strShowTaskIcon = "yes"
            'routine to start with the right language ends

            SetSettings(True, False)

            ' StartupPath returns the folder without a trailing separator, hence the leading
            ' backslash.
            strDataPath = StartupPath() & "\TalletroDB.sdf"
            ' SearchDB may open a file dialog. If the user picks a usable file, SearchDB already
            ' saves the settings with the new path.
            If SearchDB() = False Then
                MsgBox(strMsgBoxDBNotFound, MsgBoxStyle.Critical, "Talletro")
                Try
                    ' blCloseCompletely is raised before Close is called, so it is already True
                    ' while Talletro handles its closing.
                    blCloseCompletely = True
                    CloseTalletro()
                Catch ex As Exception
                    Try
                        ' If closing the form throws, the notification icon is hidden and the
                        ' application is ended directly. A second failure only shows the generic
                        ' error message.
                        Talletro.ntfBackground.Visible = False
                        ExitTalletro()
                    Catch ex2 As Exception
                        ' The first exception is passed on, but Catcher only shows
                        ' strExceptionOccured and does not use its argument.
                        Catcher(ex)
                    End Try
                End Try
            Else
                ' The defaults are written only once the database is confirmed, so the next start
                ' can read them through the False branch.
                SaveSettings()
            End If
        ElseIf StandardSettings = False Then
            ' Any exception in this block falls back to the default settings. That covers a
            ' missing file, a delay line CDbl cannot convert, and exceptions thrown by SearchDB or
            ' SetSettings. The reader is closed and the default path then rewrites the settings file
            ' once the database is found.
            Try
                ' srSettings is a module field rather than a local. That lets the Catch below
                ' close it when a later read or conversion fails.
                srSettings = New System.IO.StreamReader(StartupPath() & strSettingFile, System.Text.Encoding.Default)
                ' The file is read as eleven lines in the order SaveSettings writes them. A line
                ' past the end of the file comes back as Nothing; a Nothing field matches none of
                ' the tests in SetSettings, so that setting takes its default Else branch.
                strSearchMethod = srSettings.ReadLine
                strSearchFullMethod = srSettings.ReadLine
                ' CDbl uses the current culture, which matches the ToString in SaveSettings as
                ' long as the device culture is the same on both runs.
                dblSearchDelayAuto = CDbl(srSettings.ReadLine)
                strUserLanguage = srSettings.ReadLine
                strDisplayMode = srSettings.ReadLine
                strNodeColor = srSettings.ReadLine
                strDesignMenu = srSettings.ReadLine
                strColorSurface = srSettings.ReadLine
                strDirectionOfTranslation = srSettings.ReadLine
                strShowTaskIcon = srSettings.ReadLine
                ' The last line is the database path, which SearchDB checks next.
                strDataPath = srSettings.ReadLine
                srSettings.Close()
                ' The dictionary direction from the file is applied here (SetDictionary True), but
                ' the meanings are not refreshed.
                SetSettings(True, False)
                ' Unlike the default branch, success here does not rewrite the settings file.
                ' SearchDB writes it only when the user had to choose the database file.
                If SearchDB() = False Then
                    MsgBox(strMsgBoxDBNotFound, MsgBoxStyle.Critical, "Talletro")
                    ' This is the same closing fallback as in the default branch.
                    Try
                        blCloseCompletely = True
                        CloseTalletro()
                    Catch ex As Exception
                        Try
                            Talletro.ntfBackground.Visible = False
                            ExitTalletro()
                        Catch ex2 As Exception
                            Catcher(ex)
                        End Try
                    End Try
                End If
            Catch ex As Exception
                ' The reader can still be open if a read or conversion threw. Closing it releases
                ' the file before the default branch writes the same path through SaveSettings.
                If srSettings IsNot Nothing Then srSettings.Close()
                ' The recursion goes only one level deep, because the True branch never reads the
                ' settings file.
                LoadAndSetSettings(True)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the settings file next to the program with eleven lines, one field each, in the
    ''' exact order LoadAndSetSettings(False) reads them; adding or reordering a line here needs the
    ''' same change there. The delay is written with the current culture's decimal separator, for
    ''' example "0.75" or "0,75". There is no Try here, so an exception from opening or writing the
    ''' file reaches the caller.
    ''' </summary>
    Public Sub SaveSettings()
        swSettings = New System.IO.StreamWriter(StartupPath() & strSettingFile, False, System.Text.Encoding.Default)
        swSettings.WriteLine(strSearchMethod)
        swSettings.WriteLine(strSearchFullMethod)
        swSettings.WriteLine(dblSearchDelayAuto.ToString)
        swSettings.WriteLine(strUserLanguage)
        swSettings.WriteLine(strDisplayMode)
        swSettings.WriteLine(strNodeColor)
        swSettings.WriteLine(strDesignMenu)
        swSettings.WriteLine(strColorSurface)
        swSettings.WriteLine(strDirectionOfTranslation)
        swSettings.WriteLine(strShowTaskIcon)
        swSettings.WriteLine(strDataPath)
        swSettings.Close()
    End Sub

    ''' <summary>
    ''' Applies the module fields to the Options controls and to Talletro, the reverse of the
    ''' reading half of SaveAndSetSettings. A value that is not recognised falls to the last Else of
    ''' its block, which for most settings is the same value LoadAndSetSettings uses as a default.
    ''' SetDictionary decides whether ChangeDictionary runs; RefreshMeanings decides whether
    ''' GetMeanings runs again.
    ''' </summary>
    Public Sub SetSettings(ByVal SetDictionary As Boolean, ByVal RefreshMeanings As Boolean)
        ' Set to True for the duration of this method and back to False only on its last line.
        ' Code that reads blSetSettingsNow sees True while these controls are being changed.
        blSetSettingsNow = True
        ' Automatic search enables the delay controls and hides the search button. Button search
        ' does the opposite.
        If strSearchMethod = "auto" Then
            Options.cmbSearchMethod.SelectedIndex = 1
            HideDelay(False)
            HideButton(True)
        Else
            Options.cmbSearchMethod.SelectedIndex = 0
            HideDelay(True)
            HideButton(False)
        End If

        If strSearchFullMethod = "extended" Then
            Options.rbtnTXTextended.Checked = True
        ElseIf strSearchFullMethod = "global" Then
            Options.rbtnTXTglobal.Checked = True
        Else
            Options.rbtnTXTsimple.Checked = True
        End If

        ' A whole-number delay such as 1 gives "1", one character long, and is shown as "1,0" to
        ' match the comma format that SaveAndSetSettings parses. Other values are shown exactly as
        ' ToString returns them.
        If dblSearchDelayAuto.ToString.Length = 1 Then
            Options.cmbDelay.Text = dblSearchDelayAuto.ToString & ",0"
        Else
            Options.cmbDelay.Text = dblSearchDelayAuto.ToString
        End If
        ' The timer takes milliseconds: 0.75 s becomes CInt(750.0) = 750.
        Talletro.tmrSearch.Interval = CInt(dblSearchDelayAuto * 1000)

        ' Only "english" selects English; any other text, including Nothing, selects German.
        ' SetDisplayLanguage clears and refills several combos, but it saves and restores their
        ' selections, so cmbSearchMethod keeps the index set above. The node, surface and menu
        ' indexes are set after this call.
        If strUserLanguage = "english" Then
            SetDisplayLanguage("En")
            Options.cmbUserLanguage.SelectedIndex = 1
        Else
            SetDisplayLanguage("Ge")
            Options.cmbUserLanguage.SelectedIndex = 0
        End If

        If strDisplayMode = "list" Then
            Options.rbtnList.Checked = True
        ElseIf strDisplayMode = "enumeration" Then
            Options.rbtnEnumeration.Checked = True
        Else
            Options.rbtnTree.Checked = True
        End If
        ' SetDisplayMode decides which result view is visible. The radio buttons above only show
        ' the choice.
        SetDisplayMode(strDisplayMode)
        ' GetMeanings runs again only when asked and when lbWords has items. Its exceptions are
        ' discarded, so applying the settings always continues.
        If RefreshMeanings AndAlso Talletro.lbWords.Items.Count > 0 Then
            Try
                Talletro.GetMeanings()
            Catch ex As Exception

            End Try
        End If
        ' GetAndSetNodesColor sets clrNodes. That colour is then copied to the part-of-speech
        ' label and to each top-level node of trvMean, while child nodes keep their colour.
        GetAndSetNodesColor()
        Talletro.lblPOSlbMean.ForeColor = clrNodes
        Try
            ' The For Each variable is not used; intNodes serves as the index and must be 0 on
            ' entry. The reset after the loop ensures that for the next call. Any exception just
            ' stops the recolouring.
            For Each trnNode1 In Talletro.trvMean.Nodes
                Talletro.trvMean.Nodes(intNodes).ForeColor = clrNodes
                intNodes += 1
            Next
        Catch
        End Try
        intNodes = 0

        ' Index 1 and SetMainMenuDesign(True) both mean symbols with text.
        If strDesignMenu = "both" Then
            Options.cmbDesignMenu.SelectedIndex = 1
            Talletro.SetMainMenuDesign(True)
        Else
            Options.cmbDesignMenu.SelectedIndex = 0
            Talletro.SetMainMenuDesign(False)
        End If
        ' Besides the combo index, this also sets the background of lbWords and of the preview
        ' label.
        GetAndSetSurfaceColor()

        ' Only "GeEn" selects German-English, through ChangeDictionary(False). Any other value,
        ' including Nothing, selects English-German.
        If SetDictionary = True Then
            If strDirectionOfTranslation = "GeEn" Then
                Talletro.ChangeDictionary(False)
            Else
                Talletro.ChangeDictionary(True)
            End If
        End If

        ' Only the exact text "no" unchecks the box.
        If strShowTaskIcon = "no" Then
            Options.chbSymbol.Checked = False
        Else
            Options.chbSymbol.Checked = True
        End If
        blSetSettingsNow = False
    End Sub

    Public Sub ShowInfo()
        MsgBox(strMsgBoxInfo, MsgBoxStyle.OkOnly, "Talletro")
    End Sub

    ''' <summary>
    ''' Returns the folder of the running assembly with no trailing separator, so callers append
    ''' "\name". The first form turns the CodeBase URI into a local path. If that throws, the folder
    ''' of the assembly's first module is used instead.
    ''' </summary>
    Public Function StartupPath() As String
        Try	'Compact Frameworks 2
            Return System.IO.Path.GetDirectoryName(New Uri(Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase).LocalPath)

        Catch	'Compact Frameworks 1
            Return System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName)

        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a database file exists at strDataPath, and then builds conn for it.
    ''' If the file is missing, the user is asked to locate it. A chosen file is accepted only if
    ''' its name ends with "TalletroDB.sdf". A wrong file returns False without rechecking, and a
    ''' cancelled dialog falls through to recheck the old path.
    ''' </summary>
    Public Function SearchDB() As Boolean
        ' When the file exists, the connection object is only created here, not opened. Its data
        ' source is strDataPath followed by strDataSourceInfos.
        If System.IO.File.Exists(strDataPath) Then
            SearchDB = True
            strDataSource = strDataPath & strDataSourceInfos
            conn = New SqlCeConnection("Data Source='" & strDataSource)
        Else
            MsgBox(strMsgBoxShowDB, MsgBoxStyle.Critical, "Talletro")
            If Talletro.ofdShowDB.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Talletro.ofdShowDB.FileName.EndsWith("TalletroDB.sdf") Then
                    strDataPath = Talletro.ofdShowDB.FileName
                Else
                    MsgBox(strMsgBoxWrongDBSelected, MsgBoxStyle.Critical, "Talletro")
                    ' Exit Function leaves the result at its default False and strDataPath
                    ' unchanged.
                    Exit Function
                End If
            End If
            ' Checks again whichever path is now set. After OK that is the chosen file; after
            ' Cancel it is the same missing path, which then returns False.
            If System.IO.File.Exists(strDataPath) Then
                strDataSource = strDataPath & strDataSourceInfos
                conn = New SqlCeConnection("Data Source='" & strDataSource)
                SearchDB = True
                ' Writes strDataPath to the settings file at once, so the next start reads the
                ' path that worked.
                SaveSettings()
            Else
                SearchDB = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps strNodeColor to clrNodes and to the Options combo index (red 1, purple 2, black 3,
    ''' anything else blue 0), then colours the first two nodes of the preview tree. trvExample must
    ''' hold at least two nodes, or this throws.
    ''' </summary>
    Public Sub GetAndSetNodesColor()
        If strNodeColor = "red" Then
            clrNodes = Color.Red
            Options.cmbNodesColor.SelectedIndex = 1
        ElseIf strNodeColor = "purple" Then
            clrNodes = Color.Purple
            Options.cmbNodesColor.SelectedIndex = 2
        ElseIf strNodeColor = "black" Then
            clrNodes = Color.Black
            Options.cmbNodesColor.SelectedIndex = 3
        Else
            clrNodes = Color.Blue
            Options.cmbNodesColor.SelectedIndex = 0
        End If
        Options.trvExample.Nodes(0).ForeColor = clrNodes
        Options.trvExample.Nodes(1).ForeColor = clrNodes
    End Sub

    ''' <summary>
    ''' Maps strColorSurface to an actual colour: grey is Gainsboro, white is White, blue is
    ''' Aquamarine, and any other value gives Khaki for beige. The combo index follows the same 1,
    ''' 2, 3, 0 order as SaveAndSetSettings.
    ''' </summary>
    Public Sub GetAndSetSurfaceColor()
        If strColorSurface = "grey" Then
            clrSurface = Color.Gainsboro
            Options.cmbColorSurface.SelectedIndex = 1
        ElseIf strColorSurface = "white" Then
            clrSurface = Color.White
            Options.cmbColorSurface.SelectedIndex = 2
        ElseIf strColorSurface = "blue" Then
            clrSurface = Color.Aquamarine
            Options.cmbColorSurface.SelectedIndex = 3
        Else
            clrSurface = Color.Khaki
            Options.cmbColorSurface.SelectedIndex = 0
        End If
        Talletro.lbWords.BackColor = clrSurface
        Options.lblBGColorExample.BackColor = clrSurface
    End Sub

    ''' <summary>
    ''' When hide is True, lblSearchDelay, lblS and cmbDelay are disabled. They stay visible; only
    ''' Enabled changes.
    ''' </summary>
    Public Sub HideDelay(ByVal hide As Boolean)
        If hide = False Then
            Options.lblSearchDelay.Enabled = True
            Options.lblS.Enabled = True
            Options.cmbDelay.Enabled = True
        Else
            Options.lblSearchDelay.Enabled = False
            Options.lblS.Enabled = False
            Options.cmbDelay.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Without the button, txtSearch spans the form width minus 4 pixels; with it, the box is 37
    ''' pixels narrower. On a form 240 pixels wide that gives 236 or 199 pixels.
    ''' </summary>
    Public Sub HideButton(ByVal hide As Boolean)
        If hide = True Then
            Talletro.btnSearch.Visible = False
            Talletro.txtSearch.Width = Talletro.Width - 4
        Else
            Talletro.btnSearch.Visible = True
            Talletro.txtSearch.Width = Talletro.Width - 4 - 37
        End If
    End Sub

    ''' <summary>
    ''' Exactly one of lbMean, txtMean and trvMean is made visible, and lblPOSlbMean appears only
    ''' with the list. Any mode other than "list" or "enumeration" shows the tree.
    ''' </summary>
    Public Sub SetDisplayMode(ByVal mode As String)
        If mode = "list" Then
            Talletro.lbMean.Visible = True
            Talletro.lblPOSlbMean.Visible = True
            Talletro.txtMean.Visible = False
            Talletro.trvMean.Visible = False
        ElseIf mode = "enumeration" Then
            Talletro.lbMean.Visible = False
            Talletro.lblPOSlbMean.Visible = False
            Talletro.txtMean.Visible = True
            Talletro.trvMean.Visible = False
        Else
            Talletro.lbMean.Visible = False
            Talletro.lblPOSlbMean.Visible = False
            Talletro.txtMean.Visible = False
            Talletro.trvMean.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Labels the context-menu search item with the word, shortening it to its first 15 characters
    ''' plus "..." when it is longer. For example, "international trade" (19 characters) becomes
    ''' "Translate 'international t...'". Text must not be Nothing.
    ''' </summary>
    Public Sub cmiSearchSetText(ByVal Text As String)
        If Text.Length <= 15 Then
            If strUserLanguage = "german" Then
                Talletro.cmiSearchWord.Text = "'" & Text & "' übersetzen"
            Else
                Talletro.cmiSearchWord.Text = "Translate '" & Text & "'"
            End If
        Else
            If strUserLanguage = "german" Then
                Talletro.cmiSearchWord.Text = "'" & Text.Remove(15, Text.Length - 15) & "...' übersetzen"
            Else
                Talletro.cmiSearchWord.Text = "Translate '" & Text.Remove(15, Text.Length - 15) & "...'"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the visible texts of Talletro, Options, EditAdd, frmReg and verbs, plus the message and
    ''' part-of-speech strings. "Ge" gives German and any other value gives English. Refilling a
    ''' combo loses its selection, so four selections are saved first and restored at the end;
    ''' cmbUserLanguage and cmbEditAddDirection are set directly in each branch instead.
    ''' </summary>
    Public Sub SetDisplayLanguage(ByVal Language As String)
        'the remember of the selection in the comboboxes is necessary to avoid a bug when the language changes
        Dim intIndexArr(4) As Integer
        ' Clearing Items resets SelectedIndex to -1, so the current indexes are kept here and
        ' written back after the lists are refilled.
        intIndexArr(0) = Options.cmbSearchMethod.SelectedIndex
        intIndexArr(2) = Options.cmbNodesColor.SelectedIndex
        intIndexArr(3) = Options.cmbColorSurface.SelectedIndex
        intIndexArr(4) = Options.cmbDesignMenu.SelectedIndex

        '---Starts with changing the default values which cannot be retranslated
        strMsgboxShowTrial = "You can test this program for 30 days (max. 250 searches)." & vbNewLine & vbNewLine & "Sie können das Programm 30 Tage lang testen (max. 250 Suchen)."
        '--- The real translation process starts here
        If Language = "Ge" Then
            Talletro.btnSearch.Text = "Los!"
            Talletro.cmiAddEntry.Text = "Neuer Eintrag"
            Talletro.cmiClose.Text = "Beenden"
            Talletro.cmiDeleteEntry.Text = "Eintrag löschen"
            Talletro.cmiDicEnGe.Text = "Englisch - Deutsch"
            Talletro.cmiDicGeEn.Text = "Deutsch - Englisch"
            Talletro.cmiDictionary.Text = "Wörterbuch"
            Talletro.cmiEditEntry.Text = "Eintrag bearbeiten"
            Talletro.cmiInfo.Text = "Info"
            Talletro.cmiOptions.Text = "Optionen"
            Talletro.cmiShowReg.Text = "Registrieren"
            Talletro.cmiVerbs.Text = "unregelmäßige Verben"
            Talletro.cmiSearchWord.Text = "Suchen..."
            Talletro.mmiAddEntry.Text = "Neuer Eintrag"
            Talletro.mmiClose.Text = "Beenden"
            Talletro.mmiDeleteEntry.Text = "Eintrag löschen"
            Talletro.mmiDicEnGe.Text = "Englisch - Deutsch"
            Talletro.mmiDicGeEn.Text = "Deutsch - Englisch"
            Talletro.mmiDictionary.Text = "Wörterbuch"
            Talletro.mmiEditEntry.Text = "Eintrag bearbeiten"
            Talletro.mmiInfo.Text = "Info"
            Talletro.mmiOptions.Text = "Optionen"
            Talletro.mmiEdit.Text = "Bearbeiten"
            Talletro.mmiFile.Text = "Datei"
            Talletro.mmiShowReg.Text = "Registrieren"
            Talletro.mmiVerbs.Text = "unregelmäßige Verben"
            Talletro.tlbbBack.ToolTipText = "zurück"
            Talletro.tlbbEdit.ToolTipText = "Bearbeiten"
            Talletro.tlbbFile.ToolTipText = "Datei"
            Talletro.tlbbForward.ToolTipText = "vorwärts"
            Talletro.tlbbHelp.ToolTipText = "Hilfe"
            Talletro.tlbbLanguage.ToolTipText = "Wörterbuch wechseln"
            Options.btnMoveDB.Text = "Datenbank verschieben"
            Options.chbDBFolder.Text = "Ordner anlegen (TalletroDB)"
            Options.chbSymbol.Text = "einblenden (Heute - Bildschirm)"
            Options.cmbColorSurface.Items.Clear()
            Options.cmbColorSurface.Items.Add("Beige (Standard)")
            Options.cmbColorSurface.Items.Add("Grau")
            Options.cmbColorSurface.Items.Add("Weiß")
            Options.cmbColorSurface.Items.Add("Blau")
            Options.cmbDesignMenu.Items.Clear()
            Options.cmbDesignMenu.Items.Add("Nur Symbole")
            Options.cmbDesignMenu.Items.Add("Symbole und Text")
            Options.cmbNodesColor.Items.Clear()
            Options.cmbNodesColor.Items.Add("Blau")
            Options.cmbNodesColor.Items.Add("Rot")
            Options.cmbNodesColor.Items.Add("Lila")
            Options.cmbNodesColor.Items.Add("Schwarz")
            Options.cmbSearchMethod.Items.Clear()
            Options.cmbSearchMethod.Items.Add("Per Knopf / Button")
            Options.cmbSearchMethod.Items.Add("Automatisch")
            Options.cmbUserLanguage.Items.Clear()
            Options.cmbUserLanguage.Items.Add("Deutsch")
            Options.cmbUserLanguage.Items.Add("Englisch")
            Options.lblDB.Text = "Speicherort der Datenbank"
            Options.lblDBDescription.Text = "Hier haben Sie die Möglichkeit, die Wörterbuch - Datenbank auf eine Speicherkarte zu verschieben, um Speicher auf dem Gerät freizugeben."
            Options.lblDesignMenu.Text = "Design des Hauptmenüs"
            Options.lblDesignSurface.Text = "Design der Benutzeroberfläche"
            Options.lblDisplayMeaning.Text = "Ausgabe der Suchergebnisse"
            Options.lblHowToSearch.Text = "Wie möchten Sie suchen?"
            Options.lblNodesColor.Text = "Farbe der Wortart:"
            Options.lblNotEnoughStorage.Text = "Nicht genug Speicherplatz!"
            Options.lblSearchDelay.Text = "Suchverzögerung:"
            Options.lblSelectStorageCard.Text = "Bitte wählen Sie eine Speicherkarte:"
            Options.lblTaskIcon.Text = "Symbol zum Schnellstart"
            Options.lblUserLanguage.Text = "Sprache der Benutzeroberfläche"
            Options.rbtnEnumeration.Text = "Aufzählung"
            Options.rbtnList.Text = "Liste"
            Options.rbtnTree.Text = "Baum"
            Options.rbtnTXTsimple.Text = "einfache Suche (empfohlen)"
            Options.rbtnTXTextended.Text = "erweiterte Suche"
            Options.rbtnTXTglobal.Text = "umfassende Suche"
            Options.tbpData.Text = "Daten"
            Options.tbpDesign.Text = "Design"
            Options.tbpDisplayResults.Text = "Ausgabe"
            Options.tbpSettings.Text = "Allgemein"
            Options.trvExample.Nodes(1).Text = "Pronomen"
            EditAdd.lblEditAddDirection.Text = "Art des Eintrags"
            EditAdd.lblEditMean.Text = "Deutsch"
            EditAdd.lblEditWord.Text = "Englisch"
            EditAdd.miEditCancel.Text = "Abbrechen"
            EditAdd.cmbEditAddDirection.Items.Clear()
            EditAdd.cmbEditAddDirection.Items.Add("Englisch - Deutsch")
            EditAdd.cmbEditAddDirection.Items.Add("Deutsch - Englisch")
            ' The entry-direction combo is reset to its first item on every language change,
            ' whatever was selected before.
            EditAdd.cmbEditAddDirection.SelectedIndex = 0
            frmReg.btnCancelCodeEntry.Text = "Abbrechen"
            frmReg.btnRegCode.Text = "Code eingeben"
            frmReg.btnRegTest.Text = "Testen"
            frmReg.llbReg.Text = strURLName
            frmReg.lblReg2.Text = "um das Programm zu erwerben."
            frmReg.lblVersion.Text = strVersion
            ' Column 3 exists only if lvwVerbs has at least four columns. Any exception here is
            ' ignored, so the remaining texts are still set.
            Try
                verbs.lvwVerbs.Columns(0).Text = "Infinitiv"
                verbs.lvwVerbs.Columns(3).Text = "Bedeutung"
            Catch
            End Try
            strMsgBoxDBNotFound = "Datenbank nicht gefunden! Eventuell haben Sie die falsche Datei ausgewählt!"
            strMsgBoxDeleteEntryText = "Wollen Sie diesen Eintrag wirklich löschen?"
            strMsgBoxEditAddNoDirectionText = "Bitte geben Sie die Art des Eintrags an!"
            strMsgBoxEditAddPOSText = "Bitte geben Sie zu jedem Eintrag eine Wortart an!"
            strMsgBoxEditAddSaveChangesText = "Sollen die Änderungen gespeichert werden? Der ursprüngliche Zustand kann nicht wieder hergestellt werden!" & vbNewLine
            strMsgBoxEditAddSaveNewEntryText = "Neuen Eintrag speichern?" & vbNewLine
            strmsgboxKeyReadFault = "Fehler beim lesen des Keys! Bitte geben Sie ihn erneut ein!"
            strMsgBoxMoveDBFaultText = "Beim Verschieben der Datenbank ist ein Fehler aufgetreten!"
            strMsgBoxMoveDBText = "Das Verschieben der Datenbank kann ein bis zwei Minuten dauern. Bitte entfernen Sie in dieser Zeit die Speicherkarte nicht!"
            strMsgBoxRegTrue = "Herzlichen Glückwunsch! Die Registrierung war erfolgreich!"
            strMsgBoxSaveSettings = "Einstellungen speichern?"
            strMsgBoxShowDB = "Datenbank nicht gefunden! Bitte geben Sie den korrekten Speicherort der Datenbank (TalletroDB.sdf) an!"
            strMsgboxToManyMeans = "Zu viele Bedeutungen für eine Bearbeitung!"
            strMsgBoxWrongDBSelected = "Sie haben eine falsche Datei ausgewählt!"
            strMsgBoxWrongKey = "Der eingegebene Code ist ungültig!"
            SetMsgBoxInfo(False)
            strMsgboxNoEmptyEntry = "Leere Einträge können nicht hinzugefügt werden!"
            strMsgboxSearchOnce = "Die erweiterte bzw. umfassende Suche ist wesentlich langsamer als die einfache." & vbNewLine & vbNewLine & "Soll sie häufiger als einmal durchgeführt werden?"
            strMsgboxInfoSimple = "Suchbegriff:" & vbTab & "'with'" & vbNewLine & vbNewLine & "Ergebnisse:" & vbTab & "'with'" & vbNewLine & vbTab & vbTab & "'without'" & vbNewLine & vbNewLine & vbNewLine & "Hinweis: Falls weniger" & vbNewLine & "als drei Buchstaben eingegeben werden, wird eine einfache Suche durchgeführt, bei der nur exakt das eingegebene Wort gesucht wird!"
            strMsgboxInfoExtended = "Suchbegriff:" & vbTab & "'with'" & vbNewLine & vbNewLine & "Ergebnisse:" & vbTab & "'with'" & vbNewLine & vbTab & vbTab & "'without'" & vbNewLine & vbTab & vbTab & "'go with'" & vbNewLine & vbNewLine & vbNewLine & "Hinweis: Falls weniger" & vbNewLine & "als drei Buchstaben eingegeben werden, wird eine einfache Suche durchgeführt, bei der nur exakt das eingegebene Wort gesucht wird!"
            strMsgboxInfoGlobal = "Suchbegriff:" & vbTab & "'with'" & vbNewLine & vbNewLine & "Ergebnisse:" & vbTab & "'with'" & vbNewLine & vbTab & vbTab & "'without'" & vbNewLine & vbTab & vbTab & "'go with'" & vbNewLine & vbTab & vbTab & "'therewith'" & vbNewLine & vbNewLine & vbNewLine & "Hinweis: Falls weniger" & vbNewLine & "als drei Buchstaben eingegeben werden, wird eine einfache Suche durchgeführt, bei der nur exakt das eingegebene Wort gesucht wird!"
            strMsgboxMovingDone = "Datenbank erfolgreich verschoben!"
            strLBLReg1Text1 = "Sie können das Programm noch"
            strLBLReg1Text2a = "Tage lang testen"
            strLBLReg1Text2b = vbNewLine & "Wenn es Ihnen gefällt, besuchen Sie"
            strLBLReg1Text3 = "um das Programm zu erwerben."
            strLBLReg1Searches = "Suchen"
            strLBLReg1TextMustBuy1 = "Der Testzeitraum ist abgelaufen. Bitte besuchen Sie"
            strLBLReg1TextMustBuy2 = "um das Programm zu erwerben."
            strLBLReg1TextEnterCode1 = "Bitte geben Sie jetzt den Freischaltcode ein."
            strLBLReg1TextEnterCode2 = ""
            strNoResults1 = "Leider keine Treffer..."
            strExceptionOccured = "Es ist ein Fehler aufgetreten. Falls dies öfter passiert, führen Sie bitte einen Warmstart (Reset) Ihres PDAs durch."
            strLBWordsRegInfo1 = "Der Testzeitraum ist abgelaufen."
            strLBWordsRegInfo2 = "Bitte kaufen Sie das Programm."
            strLBWordsRegInfo3 = "www.dictionary-app.example"
            strMoveBackToDevice = "zurück auf den PDA"
            '-------- Translate the words classes
            strPOSVerb = "Verb"
            strPOSNounNO = "Substantiv"
            strPOSNounM = "Substantiv (m)"
            strPOSNounF = "Substantiv (f)"
            strPOSNounN = "Substantiv (n)"
            strPOSNounP = "Substantiv (pl)"
            strPOSAdjective = "Adjektiv"
            strPOSAdverb = "Adverb"
            strPOSPreposition = "Präposition"
            strPOSPronoun = "Pronomen"
            strPOSConjunction = "Konjunktion"
            strPOSNumber = "Zahl"
            strPOSDeterminer = "Bestimmungswort"
            strPOSIndefiniteArticle = "Unbestimmter Artikel"
            strPOSDefiniteArticle = "Bestimmter Artikel"
            strPOSInterjection = "Interjektion"
            strPOSPrefix = "Präfix"
            strPOSPhrase = "Phrase"
            strPOSMiscellaneous = "Sonstiges"

            ' Selects the German entry, which is index 0 of the list just refilled.
            Options.cmbUserLanguage.SelectedIndex = 0
            Try
                ' When the search box is read-only, the word list is replaced by the three
                ' strLBWordsRegInfo lines in the new language. Failures here are ignored.
                If Talletro.txtSearch.ReadOnly Then
                    Talletro.lbWords.Items.Clear()
                    Talletro.lbWords.Items.Add(strLBWordsRegInfo1)
                    Talletro.lbWords.Items.Add(strLBWordsRegInfo2)
                    Talletro.lbWords.Items.Add(strLBWordsRegInfo3)
                End If
            Catch ex As Exception

            End Try
        Else
            Talletro.btnSearch.Text = "Go!"
            Talletro.cmiAddEntry.Text = "New Entry"
            Talletro.cmiClose.Text = "Quit"
            Talletro.cmiDeleteEntry.Text = "Delete Entry"
            Talletro.cmiDicEnGe.Text = "English - German"
            Talletro.cmiDicGeEn.Text = "German - English"
            Talletro.cmiDictionary.Text = "Dictionary"
            Talletro.cmiEditEntry.Text = "Edit Entry"
            Talletro.cmiInfo.Text = "Info"
            Talletro.cmiOptions.Text = "Options"
            Talletro.cmiShowReg.Text = "Register"
            Talletro.cmiVerbs.Text = "Irregular Verbs"
            Talletro.cmiSearchWord.Text = "Search..."
            Talletro.mmiAddEntry.Text = "New Entry"
            Talletro.mmiClose.Text = "Quit"
            Talletro.mmiDeleteEntry.Text = "Delete Entry"
            Talletro.mmiDicEnGe.Text = "English - German"
            Talletro.mmiDicGeEn.Text = "German - English"
            Talletro.mmiDictionary.Text = "Dictionary"
            Talletro.mmiEditEntry.Text = "Edit Entry"
            Talletro.mmiInfo.Text = "Info"
            Talletro.mmiOptions.Text = "Options"
            Talletro.mmiEdit.Text = "Edit"
            Talletro.mmiFile.Text = "File"
            Talletro.mmiShowReg.Text = "Register"
            Talletro.mmiVerbs.Text = "Irregular Verbs"
            Talletro.tlbbBack.ToolTipText = "Back"
            Talletro.tlbbEdit.ToolTipText = "Edit"
            Talletro.tlbbFile.ToolTipText = "File"
            Talletro.tlbbForward.ToolTipText = "Forward"
            Talletro.tlbbHelp.ToolTipText = "Help"
            Talletro.tlbbLanguage.ToolTipText = "Change Dictionary"
            Options.btnMoveDB.Text = "Move database"
            Options.chbDBFolder.Text = "Create a directory (TalletroDB)"
            Options.chbSymbol.Text = "show (Today Screen)"
            Options.cmbColorSurface.Items.Clear()
            Options.cmbColorSurface.Items.Add("Beige (Default)")
            Options.cmbColorSurface.Items.Add("Grey")
            Options.cmbColorSurface.Items.Add("White")
            Options.cmbColorSurface.Items.Add("Blue")
            Options.cmbDesignMenu.Items.Clear()
            Options.cmbDesignMenu.Items.Add("Symbols")
            Options.cmbDesignMenu.Items.Add("Symbols and Text")
            Options.cmbNodesColor.Items.Clear()
            Options.cmbNodesColor.Items.Add("Blue")
            Options.cmbNodesColor.Items.Add("Red")
            Options.cmbNodesColor.Items.Add("Purple")
            Options.cmbNodesColor.Items.Add("Black")
            Options.cmbSearchMethod.Items.Clear()
            Options.cmbSearchMethod.Items.Add("Per button")
            Options.cmbSearchMethod.Items.Add("Automatically")
            Options.cmbUserLanguage.Items.Clear()
            Options.cmbUserLanguage.Items.Add("German")
            Options.cmbUserLanguage.Items.Add("English")
            Options.lblDB.Text = "Storage location of database"
            Options.lblDBDescription.Text = "Here you can transfer the dictionary - database onto a storage card to increase the memory space on your device."
            Options.lblDesignMenu.Text = "Design of the main menu"
            Options.lblDesignSurface.Text = "Design of the user interface"
            Options.lblDisplayMeaning.Text = "Display of the search results"
            Options.lblHowToSearch.Text = "How would you like to search?"
            Options.lblNodesColor.Text = "Colour of word class:"
            Options.lblNotEnoughStorage.Text = "Not enough storage space!"
            Options.lblSearchDelay.Text = "Search delay:"
            Options.lblSelectStorageCard.Text = "Please choose a storage card:"
            Options.lblTaskIcon.Text = "Symbol for quick start"
            Options.lblUserLanguage.Text = "Language of the user interface"
            Options.rbtnEnumeration.Text = "Enumeration"
            Options.rbtnList.Text = "List"
            Options.rbtnTree.Text = "Tree"
            Options.rbtnTXTsimple.Text = "simple search (recommended)"
            Options.rbtnTXTextended.Text = "extended search"
            Options.rbtnTXTglobal.Text = "comprehensive search"
            Options.tbpData.Text = "Data"
            Options.tbpDesign.Text = "Layout"
            Options.tbpDisplayResults.Text = "Results"
            Options.tbpSettings.Text = "General"
            Options.trvExample.Nodes(1).Text = "Pronoun"
            EditAdd.lblEditAddDirection.Text = "Type of entry"
            EditAdd.lblEditMean.Text = "German"
            EditAdd.lblEditWord.Text = "English"
            EditAdd.miEditCancel.Text = "Cancel"
            EditAdd.cmbEditAddDirection.Items.Clear()
            EditAdd.cmbEditAddDirection.Items.Add("English - German")
            EditAdd.cmbEditAddDirection.Items.Add("German - English")
            EditAdd.cmbEditAddDirection.SelectedIndex = 0
            frmReg.btnCancelCodeEntry.Text = "Cancel"
            frmReg.btnRegCode.Text = "Enter code"
            frmReg.btnRegTest.Text = "Try"
            frmReg.llbReg.Text = strURLName
            frmReg.lblReg2.Text = "to buy this program."
            frmReg.lblVersion.Text = strVersion
            Try
                verbs.lvwVerbs.Columns(0).Text = "infinitive"
                verbs.lvwVerbs.Columns(3).Text = "Meaning"
            Catch
            End Try
            strMsgBoxDBNotFound = "Database not found! Perhaps you have selected the wrong file!"
            strMsgBoxDeleteEntryText = "Are you sure you wish to delete this entry?"
            strMsgBoxEditAddNoDirectionText = "Please state the type of entry!"
            strMsgBoxEditAddPOSText = "Please name a word class for each entry!"
            strMsgBoxEditAddSaveChangesText = "Do you wish to save the changes? The original status cannot be restored!" & vbNewLine
            strMsgBoxEditAddSaveNewEntryText = "Save new entry?" & vbNewLine
            strmsgboxKeyReadFault = "Error during reading of the activation code! Please enter again!"
            strMsgBoxMoveDBFaultText = "An error occurred during transfer of the database!"
            strMsgBoxMoveDBText = "Moving the database can take one to two minutes. Please do not remove the memory card while transfer is in progress!"
            strMsgBoxRegTrue = "Congratulations! The registration was successful!"
            strMsgBoxSaveSettings = "Save settings?"
            strMsgBoxShowDB = "Database not found! Please enter the correct location of the database!"
            strMsgboxToManyMeans = "Too many meanings for editing!"
            strMsgBoxWrongDBSelected = "You selected a wrong file!"
            strMsgBoxWrongKey = "The code you entered is invalid!"
            SetMsgBoxInfo(True)
            strMsgboxNoEmptyEntry = "Empty entries cannot be added!"
            strMsgboxSearchOnce = "The extended or comprehensive search is substantially slower than the simple one. Should it be executed more than once?"
            strMsgboxInfoSimple = "Search term:" & vbTab & "'with'" & vbNewLine & vbNewLine & "Results:" & vbTab & "'with'" & vbNewLine & vbTab & vbTab & "'without'" & vbNewLine & vbNewLine & vbNewLine & "Note: If less than three letters are entered, a simple search will be executed by searching only for the exact word entered!"
            strMsgboxInfoExtended = "Search term:" & vbTab & "'with'" & vbNewLine & vbNewLine & "Results:" & vbTab & "'with'" & vbNewLine & vbTab & vbTab & "'without'" & vbNewLine & vbTab & vbTab & "'go with'" & vbNewLine & vbNewLine & vbNewLine & "Note: If less than three letters are entered, a simple search will be executed by searching only for the exact word entered!"
            strMsgboxInfoGlobal = "Search term:" & vbTab & "'with'" & vbNewLine & vbNewLine & "Results:" & vbTab & "'with'" & vbNewLine & vbTab & vbTab & "'without'" & vbNewLine & vbTab & vbTab & "'go with'" & vbNewLine & vbTab & vbTab & "'therewith'" & vbNewLine & vbNewLine & vbNewLine & "Note: If less than three letters are entered, a simple search will be executed by searching only for the exact word entered!"
            strMsgboxMovingDone = "Database successfully moved!"
            strLBLReg1Text1 = "You can test this program for"
            strLBLReg1Text2a = "days"
            strLBLReg1Text2b = vbNewLine & "If you like it, please visit"
            strLBLReg1Text3 = "to buy this program."
            strLBLReg1Searches = "searches"
            strLBLReg1TextMustBuy1 = "The test period is over. Please visit"
            strLBLReg1TextMustBuy2 = "to buy this program."
            strLBLReg1TextEnterCode1 = "Please enter the activation code you purchased at"
            strLBLReg1TextEnterCode2 = ""
            strNoResults1 = "Sorry, no results..."
            strExceptionOccured = "An error occurred. Please reset your device if this happens more often."
            strLBWordsRegInfo1 = "The test period is over."
            strLBWordsRegInfo2 = "Please purchase this program."
            strLBWordsRegInfo3 = "www.dictionary-app.example"
            strMoveBackToDevice = "Back to Pocket PC"
            '-------- Translate the words classes
            strPOSVerb = "Verb"
            strPOSNounNO = "Noun"
            strPOSNounM = "Noun (m)"
            strPOSNounF = "Noun (f)"
            strPOSNounN = "Noun (n)"
            strPOSNounP = "Noun (pl)"
            strPOSAdjective = "Adjective"
            strPOSAdverb = "Adverb"
            strPOSPreposition = "Preposition"
            strPOSPronoun = "Pronoun"
            strPOSConjunction = "Conjunction"
            strPOSNumber = "Number"
            strPOSDeterminer = "Determiner"
            strPOSIndefiniteArticle = "Indefinite Article"
            strPOSDefiniteArticle = "Definite Article"
            strPOSInterjection = "Interjection"
            strPOSPrefix = "Prefix"
            strPOSPhrase = "Phrase"
            strPOSMiscellaneous = "Miscellaneous"

            Options.cmbUserLanguage.SelectedIndex = 1
            Try
                If Talletro.txtSearch.ReadOnly Then
                    Talletro.lbWords.Items.Clear()
                    Talletro.lbWords.Items.Add(strLBWordsRegInfo1)
                    Talletro.lbWords.Items.Add(strLBWordsRegInfo2)
                    Talletro.lbWords.Items.Add(strLBWordsRegInfo3)
                End If
            Catch ex As Exception

            End Try
        End If
        ' Both languages refill each combo with the same number of entries in the same order, so
        ' each saved index still points to the same option.
        Options.cmbSearchMethod.SelectedIndex = intIndexArr(0)
        Options.cmbNodesColor.SelectedIndex = intIndexArr(2)
        Options.cmbColorSurface.SelectedIndex = intIndexArr(3)
        Options.cmbDesignMenu.SelectedIndex = intIndexArr(4)

        blDisplayLanguageChanged = True
    End Sub

    ''' <summary>
    ''' Adds the word selected in lbWords to the history list lbOldWords. The entry gets the
    ''' strRemStartEN or strRemStartGE prefix for the current direction, and " (m)", " (f)", " (n)"
    ''' and " (pl)" are removed; for example, "Haus (n)" under GeEn is stored as strRemStartGE
    ''' followed by "Haus". The list stays free of duplicates and runs from oldest to newest.
    ''' lbWords.SelectedIndex must not be -1.
    ''' </summary>
    Public Sub RememberSearchedWords()
        ' Tells the next ScrollRememberedWords call to start from the end of the history instead
        ' of looking up the current text.
        blScrollRemStart = True
        Talletro.tlbbBack.Enabled = True
        If strDirectionOfTranslation = "EnGe" Then
            If Not Talletro.lbOldWords.Items.Contains(strRemStartEN & Talletro.lbWords.Items(Talletro.lbWords.SelectedIndex).ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "")) Then
                ' With 20 or more entries, the oldest one at index 0 is dropped first, which keeps
                ' the list at 20.
                If Talletro.lbOldWords.Items.Count >= 20 Then
                    Talletro.lbOldWords.Items.RemoveAt(0)
                End If
                Talletro.lbOldWords.Items.Add(strRemStartEN & Talletro.lbWords.Items(Talletro.lbWords.SelectedIndex).ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", ""))
            Else
                ' Removing and then adding moves an existing entry to the newest position without
                ' duplicating it.
                Talletro.lbOldWords.Items.Remove(strRemStartEN & Talletro.lbWords.Items(Talletro.lbWords.SelectedIndex).ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", ""))
                Talletro.lbOldWords.Items.Add(strRemStartEN & Talletro.lbWords.Items(Talletro.lbWords.SelectedIndex).ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", ""))
            End If
        Else
            If Not Talletro.lbOldWords.Items.Contains(strRemStartGE & Talletro.lbWords.Items(Talletro.lbWords.SelectedIndex).ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "")) Then
                If Talletro.lbOldWords.Items.Count >= 20 Then
                    Talletro.lbOldWords.Items.RemoveAt(0)
                End If
                Talletro.lbOldWords.Items.Add(strRemStartGE & Talletro.lbWords.Items(Talletro.lbWords.SelectedIndex).ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", ""))
            Else
                Talletro.lbOldWords.Items.Remove(strRemStartGE & Talletro.lbWords.Items(Talletro.lbWords.SelectedIndex).ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", ""))
                Talletro.lbOldWords.Items.Add(strRemStartGE & Talletro.lbWords.Items(Talletro.lbWords.SelectedIndex).ToString.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", ""))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves one entry back or forward through lbOldWords. It switches the dictionary to the
    ''' entry's language, puts the bare word into txtSearch, sets blSearchPerCTMSearchWord and
    ''' re-enables tmrSearch at 750 ms. The current position is found first: right after
    ''' RememberSearchedWords it starts from the end, otherwise it looks up strRemStartLast plus the
    ''' search text. Back and Forward are enabled according to whether an older or a newer entry
    ''' remains.
    ''' </summary>
    Public Sub ScrollRememberedWords(ByVal back As Boolean)
        blScrolled = True
        ' The timer is stopped while the text box changes and started again at the end.
        Talletro.tmrSearch.Enabled = False
        Dim intIndex As Integer
        If blScrollRemStart = True Then
            ' blRemFirstWord chooses between one past the last index and the last index itself.
            ' With 5 entries, intIndex is 5 or 4, and Back then shows entry 4 or entry 3.
            If blRemFirstWord Then
                intIndex = Talletro.lbOldWords.Items.Count
            Else
                intIndex = Talletro.lbOldWords.Items.Count - 1
            End If
            blScrollRemStart = False
        Else
            Try
                ' A text that is not in the list gives IndexOf -1. In that case both Back and
                ' Forward show entry 0.
                If Talletro.txtSearch.Text <> "" Then
                    intIndex = Talletro.lbOldWords.Items.IndexOf(strRemStartLast & Talletro.txtSearch.Text)
                Else
                    ' An empty box with entries starts one past the end, as on the first scroll.
                    ' With no entries, both buttons are disabled and nothing else changes.
                    If Talletro.lbOldWords.Items.Count > 0 Then
                        intIndex = Talletro.lbOldWords.Items.Count
                    Else
                        Talletro.tlbbBack.Enabled = False
                        Talletro.tlbbForward.Enabled = False
                        Exit Sub
                    End If
                End If
            Catch
                ' This is the same fallback as for an empty box, used when the lookup throws.
                If Talletro.lbOldWords.Items.Count > 0 Then
                    intIndex = Talletro.lbOldWords.Items.Count
                Else
                    Talletro.tlbbBack.Enabled = False
                    Talletro.tlbbForward.Enabled = False
                    Exit Sub
                End If
            End Try
        End If

        ' Back shows entry intIndex - 1 while that index is at least 1; otherwise it shows entry 0
        ' and disables Back. For intIndex 3 in a list of 3, it shows entry 2 and disables Forward,
        ' because no entry comes after index 2.
        If back = True Then
            If (intIndex - 1) >= 1 Then
                Talletro.tlbbBack.Enabled = True
                If Talletro.lbOldWords.Items.Count - 1 >= intIndex Then
                    Talletro.tlbbForward.Enabled = True
                Else
                    Talletro.tlbbForward.Enabled = False
                End If
                CheckForLanguageRem(Talletro.lbOldWords.Items(intIndex - 1))
                ' CheckForLanguageRem switches the dictionary and records strRemStartLast first.
                ' Then both prefixes are stripped, so only the word reaches txtSearch.
                Talletro.txtSearch.Text = Talletro.lbOldWords.Items(intIndex - 1).ToString.Replace(strRemStartEN, "").Replace(strRemStartGE, "")
            Else
                If Talletro.lbOldWords.Items.Count <> 0 Then
                    Talletro.tlbbBack.Enabled = False
                    Talletro.tlbbForward.Enabled = True
                    CheckForLanguageRem(Talletro.lbOldWords.Items(0))
                    Talletro.txtSearch.Text = Talletro.lbOldWords.Items(0).ToString.Replace(strRemStartEN, "").Replace(strRemStartGE, "")
                Else
                    Talletro.tlbbBack.Enabled = False
                    Talletro.tlbbForward.Enabled = False
                End If
            End If
        Else
            ' Forward shows entry intIndex + 1 if it exists and keeps Forward enabled only when
            ' another entry follows. For intIndex 0 in a list of 3, it shows entry 1 and leaves
            ' Forward on because entry 2 remains. Past the end, it shows the last entry again and
            ' disables Forward.
            If (intIndex + 1) < Talletro.lbOldWords.Items.Count Then
                If ((Talletro.lbOldWords.Items.Count - 1) > (intIndex + 1)) Then
                    Talletro.tlbbForward.Enabled = True
                Else
                    Talletro.tlbbForward.Enabled = False
                End If
                If Talletro.lbOldWords.Items.Count <> 0 Then
                    Talletro.tlbbBack.Enabled = True
                End If
                CheckForLanguageRem(Talletro.lbOldWords.Items(intIndex + 1))
                Talletro.txtSearch.Text = Talletro.lbOldWords.Items(intIndex + 1).ToString.Replace(strRemStartEN, "").Replace(strRemStartGE, "")
            Else
                Talletro.tlbbForward.Enabled = False
                If Talletro.lbOldWords.Items.Count > 0 Then
                    Talletro.tlbbBack.Enabled = True
                    CheckForLanguageRem(Talletro.lbOldWords.Items(Talletro.lbOldWords.Items.Count - 1))
                    Talletro.txtSearch.Text = Talletro.lbOldWords.Items(Talletro.lbOldWords.Items.Count - 1).ToString.Replace(strRemStartEN, "").Replace(strRemStartGE, "")
                Else
                    Talletro.tlbbBack.Enabled = False
                End If
            End If
        End If
        blSearchPerCTMSearchWord = True
        ' This fixed 750 ms does not follow the delay setting. SetSettings is the routine here
        ' that sets the interval from dblSearchDelayAuto.
        Talletro.tmrSearch.Interval = 750
        Talletro.tmrSearch.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes lbOldWords to RemWords.txt next to the program, replacing any earlier content. Each
    ''' entry goes on its own line with its language prefix, oldest first, so LoadRemWords restores
    ''' the same order.
    ''' </summary>
    Public Sub SaveRemWords()
        If Not System.IO.File.Exists(StartupPath() & "\RemWords.txt") Then
            System.IO.File.Create(StartupPath() & "\RemWords.txt").Close()
        End If
        Dim swRemWords As New System.IO.StreamWriter(StartupPath() & "\RemWords.txt", False, System.Text.Encoding.Default)
        For intIndexWord As Integer = 0 To (Talletro.lbOldWords.Items.Count - 1)
            swRemWords.WriteLine(Talletro.lbOldWords.Items(intIndexWord))
        Next
        swRemWords.Close()
    End Sub

    ''' <summary>
    ''' Appends each line of RemWords.txt to lbOldWords without clearing the list first. When the
    ''' file exists, Forward is disabled, and Back is enabled only if at least one line was read.
    ''' Without the file, neither button changes.
    ''' </summary>
    Public Sub LoadRemWords()
        Dim BlSomethingLoaded As Boolean = False
        If System.IO.File.Exists(StartupPath() & "\RemWords.txt") Then
            Dim srRemWords As New System.IO.StreamReader(StartupPath() & "\RemWords.txt", System.Text.Encoding.Default)
            srRemWords.BaseStream.Seek(0, IO.SeekOrigin.Begin)
            ' Peek returns -1 at the end of the stream, which ends the loop. An empty line is
            ' still added as an empty entry.
            Do While srRemWords.Peek() > -1
                BlSomethingLoaded = True
                Dim strWordLoaded As String = srRemWords.ReadLine
                Talletro.lbOldWords.Items.Add(strWordLoaded)
            Loop
            srRemWords.Close()
            Talletro.tlbbForward.Enabled = False
            If BlSomethingLoaded = True Then
                Talletro.tlbbBack.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the language prefix of a history entry and stores it in strRemStartLast for the next
    ''' lookup in ScrollRememberedWords. The dictionary is switched only when the current direction
    ''' differs: an English prefix under GeEn calls ChangeDictionary(True), and a German prefix
    ''' under EnGe calls ChangeDictionary(False). An entry with neither prefix changes only the
    ''' flag.
    ''' </summary>
    Public Sub CheckForLanguageRem(ByVal Word As String)
        ' blSearchInChangeDictonary is False only while ChangeDictionary may run here, and True
        ' again afterwards.
        blSearchInChangeDictonary = False
        If Word.StartsWith(strRemStartEN) Then
            strRemStartLast = strRemStartEN
            If strDirectionOfTranslation = "GeEn" Then
                Talletro.ChangeDictionary(True)
            End If
        ElseIf Word.StartsWith(strRemStartGE) Then
            strRemStartLast = strRemStartGE
            If strDirectionOfTranslation = "EnGe" Then
                Talletro.ChangeDictionary(False)
            End If
        End If
        blSearchInChangeDictonary = True
    End Sub

    ''' <summary>
    ''' Empties all three result views and the part-of-speech label, whichever of them is visible.
    ''' </summary>
    Public Sub CleanMean()
        Talletro.lbMean.Items.Clear()
        Talletro.txtMean.Text = ""
        Talletro.trvMean.Nodes.Clear()
        Talletro.lblPOSlbMean.Text = ""
    End Sub

    ''' <summary>
    ''' Sorts lbWords, then lists the entries that start with Keyword first and all others after,
    ''' each group in sorted order; empty strings are dropped. For Keyword "with" and the items
    ''' "without", "go with", "with", the result is "with", "without", "go with". The second pass
    ''' skips any item already listed, so a duplicate outside the Keyword group appears only once.
    ''' </summary>
    Public Sub SortLbWords(ByVal Keyword As String)
        Dim intIndex As Integer = (Talletro.lbWords.Items.Count - 1)
        Dim Item As String
        ' With an empty list, intIndex is -1 and Dim makes a zero-length array, so every loop
        ' below is skipped.
        Dim arrWords(intIndex) As String
        For intIndex = 0 To (arrWords.Length - 1)
            arrWords(intIndex) = Talletro.lbWords.Items(intIndex)
        Next
        ' Array.Sort uses the default culture-sensitive string comparer, so the order follows the
        ' device culture rather than character codes.
        Array.Sort(Of String)(arrWords)
        Talletro.lbWords.Items.Clear()
        For intIndex = 0 To (arrWords.Length - 1)
            Item = arrWords(intIndex)
            If Item <> "" AndAlso Item.StartsWith(Keyword) Then
                Talletro.lbWords.Items.Add(Item)
            End If
        Next
        For intIndex = 0 To (arrWords.Length - 1)
            Item = arrWords(intIndex)
            If Item <> "" AndAlso Not Talletro.lbWords.Items.Contains(Item) Then
                Talletro.lbWords.Items.Add(Item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same two-pass order as SortLbWords, but the first group is the entries ending in
    ''' ")" and the second is the rest. For "Haus (n)", "Heim", "Bau", the sorted array is "Bau",
    ''' "Haus (n)", "Heim", and the list becomes "Haus (n)", "Bau", "Heim". Duplicates are kept
    ''' here.
    ''' </summary>
    Public Sub SortLbMean()
        Dim intIndex As Integer = (Talletro.lbMean.Items.Count - 1)
        Dim Item As String
        Dim arrMean(intIndex) As String
        For intIndex = 0 To (arrMean.Length - 1)
            arrMean(intIndex) = Talletro.lbMean.Items(intIndex)
        Next
        Array.Sort(Of String)(arrMean)
        Talletro.lbMean.Items.Clear()
        For intIndex = 0 To (arrMean.Length - 1)
            Item = arrMean(intIndex)
            If Item <> "" AndAlso Item.EndsWith(")") Then
                Talletro.lbMean.Items.Add(Item)
            End If
        Next
        For intIndex = 0 To (arrMean.Length - 1)
            Item = arrMean(intIndex)
            If Item <> "" AndAlso Not Item.EndsWith(")") Then
                Talletro.lbMean.Items.Add(Item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the same order to the semicolon-separated text in txtMean. The parts are split on
    ''' ";", trimmed, sorted and joined again with "; ", with parts ending in ")" first. For "b; a
    ''' (x);c" the result is "a (x); b; c", and empty parts, such as from a trailing semicolon, are
    ''' dropped.
    ''' </summary>
    Public Sub SortTXTMean()
        Dim intIndex1 As Integer = (Talletro.txtMean.Text.Split(CChar(";")).Length - 1)
        Dim item As String
        Dim arrMean1(intIndex1) As String
        ' The array sized above is replaced here by the result of Split.
        arrMean1 = Talletro.txtMean.Text.Split(CChar(";"))

        For intindex1 = 0 To (arrMean1.Length - 1)
            arrMean1(intindex1) = arrMean1(intindex1).Trim
        Next

        Array.Sort(Of String)(arrMean1)

        Talletro.txtMean.Text = ""
        For intIndex1 = 0 To (arrMean1.Length - 1)
            item = arrMean1(intIndex1)
            If item <> "" AndAlso item.EndsWith(")") Then
                Talletro.txtMean.Text &= item & "; "
            End If
        Next
        For intIndex1 = 0 To (arrMean1.Length - 1)
            item = arrMean1(intIndex1)
            If item <> "" AndAlso Not item.EndsWith(")") Then
                Talletro.txtMean.Text &= item & "; "
            End If
        Next
        ' TrimEnd with the characters ';' and ' ' removes the separator left after the last part.
        Talletro.txtMean.Text = Talletro.txtMean.Text.TrimEnd("; ".ToCharArray)
    End Sub

    ''' <summary>
    ''' Shows the localized strExceptionOccured text. The exception itself is neither shown nor
    ''' stored.
    ''' </summary>
    Public Sub Catcher(ByVal ex As Exception)
        MsgBox(strExceptionOccured, MsgBoxStyle.Exclamation, "Talletro")
    End Sub

    ''' <summary>
    ''' Builds 50 numbered input rows on EditAdd.pnlEditMeanings. Each row has a number label and a
    ''' meaning box on one line and a part-of-speech combo below, with rows 55 pixels apart. The
    ''' lblEditNr, txtEditMean and cmbEditPOS arrays must hold at least 50 elements. The combos are
    ''' filled from the strPOS strings current at the time of the call; SetDisplayLanguage later
    ''' changes those strings but does not refill these combos.
    ''' </summary>
    Public Sub AddEditAddBoxes()
        For intCount As Integer = 0 To 49
            lblEditNr(intCount) = New Windows.Forms.Label
            EditAdd.pnlEditMeanings.Controls.Add(lblEditNr(intCount))
            ' Row i puts the label and text box at y = 25 + 55i and the combo at y = 52 + 55i, so
            ' row 49 has its combo at y 2747.
            lblEditNr(intCount).Location = New Point(0, 25 + (intCount * 55))
            ' Control names count from 1, so index 0 becomes lblEditNr1.
            lblEditNr(intCount).Name = "lblEditNr" & (intCount + 1).ToString
            lblEditNr(intCount).Size = New Size(22, 20)
            lblEditNr(intCount).Text = (intCount + 1).ToString & "."
            lblEditNr(intCount).ForeColor = System.Drawing.Color.Blue

            txtEditMean(intCount) = New Windows.Forms.TextBox
            EditAdd.pnlEditMeanings.Controls.Add(txtEditMean(intCount))
            txtEditMean(intCount).Location = New Point(23, 25 + (intCount * 55))
            txtEditMean(intCount).Name = "txtEditMean" & (intCount + 1).ToString
            ' The box starts at x 23, just right of the 22-pixel label, and is as wide as the
            ' panel minus 23. The Right anchor makes it stretch when the panel widens.
            txtEditMean(intCount).Size = New Size(EditAdd.pnlEditMeanings.Width - 23, 21)
            txtEditMean(intCount).Anchor = Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Right

            cmbEditPOS(intCount) = New Windows.Forms.ComboBox
            EditAdd.pnlEditMeanings.Controls.Add(cmbEditPOS(intCount))
            cmbEditPOS(intCount).Location = New Point(23, 52 + (intCount * 55))
            cmbEditPOS(intCount).Name = "cmbEditPOS" & (intCount + 1).ToString
            cmbEditPOS(intCount).Size = New Size(EditAdd.pnlEditMeanings.Width - 23, 22)
            cmbEditPOS(intCount).Anchor = Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Right
            ' DropDown style lets the user type a part of speech as well as pick one from the
            ' list.
            cmbEditPOS(intCount).DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown
            ' The items are added in a fixed order, so an index in these combos names the same
            ' word class in both languages.
            cmbEditPOS(intCount).Items.Add(strPOSVerb)
            cmbEditPOS(intCount).Items.Add(strPOSNounNO)
            cmbEditPOS(intCount).Items.Add(strPOSNounM)
            cmbEditPOS(intCount).Items.Add(strPOSNounF)
            cmbEditPOS(intCount).Items.Add(strPOSNounN)
            cmbEditPOS(intCount).Items.Add(strPOSNounP)
            cmbEditPOS(intCount).Items.Add(strPOSAdjective)
            cmbEditPOS(intCount).Items.Add(strPOSAdverb)
            cmbEditPOS(intCount).Items.Add(strPOSPreposition)
            cmbEditPOS(intCount).Items.Add(strPOSPronoun)
            cmbEditPOS(intCount).Items.Add(strPOSConjunction)
            cmbEditPOS(intCount).Items.Add(strPOSNumber)
            cmbEditPOS(intCount).Items.Add(strPOSDeterminer)
            cmbEditPOS(intCount).Items.Add(strPOSIndefiniteArticle)
            cmbEditPOS(intCount).Items.Add(strPOSDefiniteArticle)
            cmbEditPOS(intCount).Items.Add(strPOSInterjection)
            cmbEditPOS(intCount).Items.Add(strPOSPrefix)
            cmbEditPOS(intCount).Items.Add(strPOSPhrase)
            cmbEditPOS(intCount).Items.Add(strPOSMiscellaneous)
        Next
        ' A height of 2860 leaves room below the last combo, which ends at 2747 + 22 = 2769. The
        ' widths follow the main form width minus 17.
        EditAdd.pnlEditMeanings.Size = New Size(Talletro.Width - 17, 2860)
        EditAdd.txtEditWord.Size = New Size(Talletro.Width - 17, 21)
        EditAdd.cmbEditAddDirection.Size = New Size(Talletro.Width - 17, 22)
    End Sub

    ''' <summary>
    ''' Adds one row to verbs.lvwVerbs for each line of verbs.txt next to the program, splitting the
    ''' line at tabs. The first field becomes the row text and the next three become sub-items, four
    ''' columns in all. A line with fewer than four fields throws IndexOutOfRangeException, and a
    ''' missing file throws when it is opened; neither is caught here.
    ''' </summary>
    Public Sub LoadVerbs()
        Dim File As New System.IO.StreamReader(StartupPath() & "\verbs.txt", System.Text.Encoding.Default)
        Do While File.Peek() > -1
            Dim line As String = File.ReadLine
            Dim ArrLine() As String
            ArrLine = line.Split(CType(vbTab, Char))
            Dim item1 As System.Windows.Forms.ListViewItem
            item1 = New System.Windows.Forms.ListViewItem(ArrLine(0))
            item1.SubItems.Add(ArrLine(1))
            item1.SubItems.Add(ArrLine(2))
            item1.SubItems.Add(ArrLine(3))
            verbs.lvwVerbs.Items.Add(item1)
        Loop
        File.Close()
    End Sub

    ''' <summary>
    ''' Sets strURLName and strURL from the first two lines of urls.txt next to the program. If the
    ''' file is missing, reading fails, or either line is empty, both fall back to the built-in
    ''' pair. Finally closes the reader whenever it was opened.
    ''' </summary>
    Public Sub LoadURL()
        If System.IO.File.Exists(StartupPath() & "\urls.txt") Then
            Dim srURLs As New System.IO.StreamReader(StartupPath() & "\urls.txt", System.Text.Encoding.Default)
            Try
                strURLName = srURLs.ReadLine
                strURL = srURLs.ReadLine
                ' A line past the end of the file comes back as Nothing, which VB compares equal
                ' to "", so a file with only one line also gets the defaults.
                If strURL = "" Or strURLName = "" Then
                    strURLName = "www.dictionary-app.example"
                    strURL = "http://www.dictionary-app.example"
                End If
            Catch ex As Exception
                strURLName = "www.dictionary-app.example"
                strURL = "http://www.dictionary-app.example"
            Finally
                srURLs.Close()
            End Try
        Else
            strURLName = "www.dictionary-app.example"
            strURL = "http://www.dictionary-app.example"
        End If
    End Sub

    ''' <summary>
    ''' Loads the notification icon from the resources of the Talletro form type and shows it. If
    ''' the resource is missing or is not an Icon, the icon is hidden instead of raising an error.
    ''' </summary>
    Public Sub MakeNTFIconVisible()
        Try
            Dim resources As New ComponentResourceManager(GetType(Talletro))
            Talletro.ntfBackground.Icon = CType(resources.GetObject("ntfBackground.Icon"), Icon)
            Talletro.ntfBackground.Visible = True
        Catch
            Talletro.ntfBackground.Visible = False
        End Try


    End Sub

    Public Sub CloseTalletro()
        ' LoadAndSetSettings falls back to ExitTalletro when this Close throws.
        Talletro.Close()
    End Sub

    Public Sub ExitTalletro()
        ' Ends the application directly, without going through the main form's Close.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Reconciles the search counter intNumberOfSearches with two stored copies: a file named
    ''' nosqlb and a value read through the OpenNETCF GetSetting and SaveSetting calls. The counter
    ''' never goes down. When the larger stored copy is at least the in-memory count, memory takes
    ''' that value; otherwise the in-memory count is written to both copies. For example, file 40,
    ''' setting 55 and memory 50 give 55 in memory and no write, while memory 60 writes 60 to both.
    ''' </summary>
    Public Sub SaveNumberOfSearches()
        Try
            ' The file goes into strWinFolder when that folder exists, and next to the program
            ' otherwise.
            If IO.Directory.Exists(strWinFolder) Then
                strNumberOfSearchesFilePath = strWinFolder & "\nosqlb"

            Else
                strNumberOfSearchesFilePath = StartupPath() & "\nosqlb"
            End If
            Dim intNumberOfSearchesInFile As Integer = 0
            If System.IO.File.Exists(strNumberOfSearchesFilePath) Then
                Dim srFile As New System.IO.StreamReader(strNumberOfSearchesFilePath, System.Text.Encoding.Default)
                ' An empty file gives Nothing from ReadLine, which CInt turns into 0. A line that
                ' is not a number throws and ends in the outer Catch.
                intNumberOfSearchesInFile = CInt(srFile.ReadLine)
                srFile.Close()
            Else
                ' A newly created file is empty, so the file count stays at 0.
                System.IO.File.Create(strNumberOfSearchesFilePath).Close()
            End If
            Dim intNumberOfSearchesRegistry As Integer
            intNumberOfSearchesRegistry = 0
            Try
                ' "leer" is only the default returned when no value is stored. In that case the
                ' current in-memory count is stored at once, and the stored copy counts as 0 in
                ' the comparison below.
                If OpenNETCF.VisualBasic.Interaction.GetSetting("IExploreCE", "3CE", "Ping", "leer") = "leer" Then
                    OpenNETCF.VisualBasic.Interaction.SaveSetting("IExploreCE", "3CE", "Ping", intNumberOfSearches.ToString)
                Else
                    intNumberOfSearchesRegistry = CInt(OpenNETCF.VisualBasic.Interaction.GetSetting("IExploreCE", "3CE", "Ping", "0"))
                End If
            Catch ex As Exception
                intNumberOfSearchesRegistry = 0
            End Try
            ' The higher of the file count and the setting count is taken as the stored count.
            If intNumberOfSearchesRegistry > intNumberOfSearchesInFile Then
                intNumberOfSearchesInFile = intNumberOfSearchesRegistry
            End If
            ' Both copies are written only when memory is ahead. If writing the setting fails, the
            ' exception is ignored and only the file holds the new count.
            If intNumberOfSearchesInFile < intNumberOfSearches Then
                Dim swFile As New System.IO.StreamWriter(strNumberOfSearchesFilePath, False, System.Text.Encoding.Default)
                swFile.WriteLine(intNumberOfSearches.ToString)
                swFile.Close()
                Try
                    OpenNETCF.VisualBasic.Interaction.SaveSetting("IExploreCE", "3CE", "Ping", intNumberOfSearches.ToString)
                Catch ex As Exception

                End Try

            Else
                ' Otherwise memory is raised to the stored count, so a lower in-memory value never
                ' replaces a higher stored one.
                intNumberOfSearches = intNumberOfSearchesInFile
            End If
        Catch ex As Exception
            ' Any exception outside the inner Try blocks, such as a file that cannot be read,
            ' resets the counter to 0.
            intNumberOfSearches = 0
        End Try

    End Sub
End Module
