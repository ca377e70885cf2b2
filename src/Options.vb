''' <summary>
''' Options is a settings dialog: it previews display, colour and design choices and can move the
''' database file between the device and a storage card. Every change handler sets
''' Variables.blSettingsChanged, and the search-method radios also set blSearchMethodChanged. On
''' closing, those flags decide whether the user is asked about searching once and about saving,
''' which leads to SaveAndSetSettings or SetSettings; the flags are then cleared and the Talletro
''' form is shown again. A timer polls the drives into two five-slot arrays, rebuilds
''' cmbSelectStorageCard when they differ, and CheckFreeSpace enables moving only when the database
''' file fits. btnMoveDB_Click stops that timer while it builds the target path and moves the file.
''' </summary>
Public Class Options
    ''' <summary>
    ''' Drives found on the current tick, in slots 0 to 4 (five elements). Slot 4 can be overwritten
    ''' with strMoveBackToDevice. A sixth non-root drive would index past the end, and the tick's
    ''' Catch then disables the card controls.
    ''' </summary>
    Dim strStorageCardsNew(4) As String
    ''' <summary>
    ''' Holds the list last written into cmbSelectStorageCard. The tick compares it slot by slot
    ''' with strStorageCardsNew to decide whether the combo must be rebuilt.
    ''' </summary>
    Dim strStorageCardsOld(4) As String

    'Settings
    Private Sub Options_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' blSearchOnce is settled before the save prompt. Declining to save then resets it to
        ' False, so the search-once answer only survives when the settings are saved.
        Try
            'Überprüfen ob Settings geändert wurden; wenn ja, ändern und speichern + falls Symbol de/aktiviert nur bei Bedarf
            If Variables.blSettingsChanged = True Then
                If Variables.blSearchMethodChanged = True Then
                    ' Only the extended and global methods ask the search-once question. With
                    ' simple selected, blSearchOnce is always False.
                    If rbtnTXTextended.Checked = True Or rbtnTXTglobal.Checked = True Then
                        If MsgBox(Variables.strMsgboxSearchOnce, MsgBoxStyle.YesNo, "Talletro") = MsgBoxResult.No Then
                            Variables.blSearchOnce = True
                        Else
                            Variables.blSearchOnce = False
                        End If
                    Else
                        Variables.blSearchOnce = False
                    End If
                End If
                If MsgBox(Variables.strMsgBoxSaveSettings, MsgBoxStyle.YesNo, "Talletro") = MsgBoxResult.Yes Then
                    SaveAndSetSettings(False, True)
                Else
                    SetSettings(False, False)
                    Variables.blSearchOnce = False
                End If
            End If
            ' Ticks stop once the dialog closes, so the card list is no longer refreshed until
            ' Options_Load starts the timer again.
            Me.tmrCheckStorageCards.Enabled = False
            ' Both branches clear the same flags. Only the tray icon differs: a checked box calls
            ' MakeNTFIconVisible, and an unchecked one hides ntfBackground on the Talletro form.
            If chbSymbol.Checked = True Then
                Variables.blSettingsChanged = False
                Variables.blActivateTimer = False
                MakeNTFIconVisible()
            Else
                Variables.blSettingsChanged = False
                Variables.blActivateTimer = False
                Talletro.ntfBackground.Visible = False
            End If
            Variables.blSettingsChanged = False
            Variables.blSearchMethodChanged = False
        Catch ex As Exception
            Catcher(ex)
        End Try
        ' This runs outside the Try above, so the flag is reset even when saving or applying
        ' settings throws. A failure in Talletro.Show is swallowed.
        Variables.blIsShownOptions = False
        Try
            Talletro.Show()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'DemoBaum
        Try
            ' Expanding the demo tree and selecting its first node makes the preview visible at
            ' once; any failure here is ignored.
            trvExample.ExpandAll()
            trvExample.SelectedNode = trvExample.Nodes.Item(0)
            Me.tbpSettings.Show()
            Me.tbpSettings.Focus()
        Catch ex As Exception

        End Try
        Try
            ' Checking a radio button below fires its CheckedChanged handler, which sets
            ' blSettingsChanged and blSearchMethodChanged. The flags are cleared afterwards so that
            ' merely opening the dialog does not prompt on close. The first tick comes one Interval
            ' (1000 ms) later, so the card list is empty until then.
            tmrCheckStorageCards.Enabled = True
            'CheckBoxen laden
            If Variables.strSearchFullMethod = "extended" Then
                ' Any value other than "extended" or "global" selects rbtnTXTsimple.
                rbtnTXTextended.Checked = True
            ElseIf Variables.strSearchFullMethod = "global" Then
                rbtnTXTglobal.Checked = True
            Else
                rbtnTXTsimple.Checked = True
            End If

            'Setting aufheben
            Variables.blSettingsChanged = False
            Variables.blSearchMethodChanged = False
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub
    Private Sub cmbNodesColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNodesColor.SelectedIndexChanged
        Try
            ' Indexes 0 to 3 map to Blue, Red, Purple and Black for both tree nodes and the list
            ' label, so the tree and list previews always match. Any other index changes no colour
            ' but still marks the settings as changed.
            If cmbNodesColor.SelectedIndex = 0 Then
                'Blau
                trvExample.Nodes.Item(0).ForeColor = Color.Blue
                trvExample.Nodes.Item(1).ForeColor = Color.Blue
                lblPOSlbExample.ForeColor = Color.Blue
            ElseIf cmbNodesColor.SelectedIndex = 1 Then
                'Rot
                trvExample.Nodes.Item(0).ForeColor = Color.Red
                trvExample.Nodes.Item(1).ForeColor = Color.Red
                lblPOSlbExample.ForeColor = Color.Red
            ElseIf cmbNodesColor.SelectedIndex = 2 Then
                'Lila
                trvExample.Nodes.Item(0).ForeColor = Color.Purple
                trvExample.Nodes.Item(1).ForeColor = Color.Purple
                lblPOSlbExample.ForeColor = Color.Purple
            ElseIf cmbNodesColor.SelectedIndex = 3 Then
                'Schwarz
                trvExample.Nodes.Item(0).ForeColor = Color.Black
                trvExample.Nodes.Item(1).ForeColor = Color.Black
                lblPOSlbExample.ForeColor = Color.Black
            End If
            Variables.blSettingsChanged = True
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub

    'DatabaseMoving
    Private Sub btnMoveDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDB.Click
        Try
            ' Assigned only after the user confirms. It is either
            ' "<card>\TalletroDB\TalletroDB.sdf" or "<card>\TalletroDB.sdf".
            Dim strMovePath As String
            Try
                ' The first segment of the database path is compared with the selected card. For
                ' example, "\Storage Card\TalletroDB\TalletroDB.sdf" gives "Storage Card", which
                ' matches "\Storage Card". If this comparison throws, a plain prefix test is used
                ' instead.
                If Variables.strDataPath.TrimStart("\"c).Split("\"c)(0) = cmbSelectStorageCard.Text.TrimStart("\"c) Then
                    ' The database is already on the chosen card, so the done message is shown and
                    ' nothing is moved.
                    MsgBox(Variables.strMsgboxMovingDone, MsgBoxStyle.OkOnly, "Talletro")
                    Exit Sub
                End If
            Catch
                If Variables.strDataPath.StartsWith(cmbSelectStorageCard.Text) Then
                    MsgBox(Variables.strMsgboxMovingDone, MsgBoxStyle.OkOnly, "Talletro")
                    Exit Sub
                End If
            End Try
            ' The timer is stopped so that a tick cannot clear or refill cmbSelectStorageCard
            ' while its Text is used to build the target path. The ExitTalletro path leaves it
            ' stopped.
            Me.tmrCheckStorageCards.Enabled = False
            ' Cancel skips the move and goes straight to re-enabling the timer.
            If MsgBox(Variables.strMsgBoxMoveDBText, MsgBoxStyle.OkCancel, "Talletro") = MsgBoxResult.Ok Then
                Try
                    If chbDBFolder.Checked = True Then
                        ' The move-back entry is replaced by an empty string, so choosing it
                        ' targets the device root: "" & "\TalletroDB" gives "\TalletroDB". A card
                        ' path such as "\Storage Card" gives "\Storage Card\TalletroDB".
                        If System.IO.Directory.Exists(cmbSelectStorageCard.Text.Replace(Variables.strMoveBackToDevice, "") & "\TalletroDB") = False Then
                            System.IO.Directory.CreateDirectory(cmbSelectStorageCard.Text.Replace(Variables.strMoveBackToDevice, "") & "\TalletroDB")
                        End If
                        strMovePath = cmbSelectStorageCard.Text.Replace(Variables.strMoveBackToDevice, "") & "\TalletroDB\TalletroDB.sdf"
                    Else
                        ' Without the folder option the file lands directly on the target. For
                        ' example, "\Storage Card" gives "\Storage Card\TalletroDB.sdf".
                        strMovePath = cmbSelectStorageCard.Text.Replace(Variables.strMoveBackToDevice, "") & "\TalletroDB.sdf"
                    End If
                    ' SearchDB must return True before the move. If it returns False, ExitTalletro
                    ' runs and Exit Sub skips the timer restart.
                    If SearchDB() = True Then
                        ' The path variables change only after File.Move succeeds. If the move
                        ' throws, strDataPath and strDataSource still name the old file.
                        System.IO.File.Move(Variables.strDataPath, strMovePath)
                        Variables.strDataPath = strMovePath
                        Variables.strDataSource = Variables.strDataPath & Variables.strDataSourceInfos
                        ' Edit and Delete use conn, which SearchDB made for the old place: it makes it for the new one.
                        SearchDB()
                        ' SaveSettings runs after strDataPath already holds the new location.
                        SaveSettings()
                        MsgBox(Variables.strMsgboxMovingDone, MsgBoxStyle.OkOnly, "Talletro")
                    Else
                        MsgBox(Variables.strMsgBoxDBNotFound, MsgBoxStyle.Critical, "Talletro")
                        ExitTalletro()
                        Exit Sub
                    End If
                Catch ex As Exception
                    Catcher(ex)
                    MsgBox(Variables.strMsgBoxMoveDBFaultText, MsgBoxStyle.Critical, "Talletro")
                    Try
                        ' After a failed move the stored settings are reloaded with False. If that
                        ' throws, the load is retried with True.
                        LoadAndSetSettings(False)
                    Catch
                        LoadAndSetSettings(True)
                    End Try
                End Try
            End If
            ' Reached after a success, a cancel or a failure caught inside. The early exits above
            ' either return before the timer was stopped or leave it stopped.
            Me.tmrCheckStorageCards.Enabled = True
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub

    'DisplayResults
    Private Sub cmbSearchMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSearchMethod.SelectedIndexChanged
        Try
            ' Only index 1 passes False to HideDelay; every other index passes True.
            If cmbSearchMethod.SelectedIndex = 1 Then
                HideDelay(False)
            Else
                HideDelay(True)
            End If
            Variables.blSettingsChanged = True
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub

    'StorageCards
    Private Sub tmrCheckStorageCards_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCheckStorageCards.Tick
        Try
            Dim x As Integer
            ' Die Anzahl der gefundenen Speicherkarten.
            Dim y As Integer
            y = 0
            x = 0
            ' Clearing all five slots to Nothing keeps drives from an earlier tick from lingering
            ' when fewer are found now.
            Array.Clear(strStorageCardsNew, 0, 5)

            'Neue Laufwerke abrufen
            Dim d() As OpenNETCF.IO.DriveInfo
            d = OpenNETCF.IO.DriveInfo.GetDrives

            'Laufwerke in String Array speichern (generell Laufwerke, die keine Systemlaufwerke sind)
            Dim objItem As OpenNETCF.IO.DriveInfo
            For Each objItem In d
                ' The device root "\" is skipped, so only card drives fill the array.
                If objItem.ToString <> "\" Then
                    strStorageCardsNew(y) = objItem.ToString
                    y = y + 1
                End If
            Next
            'Fall, wenn Datenbank verschoben wurde Text hinzufügen
            For x = 0 To 4
                ' If strDataPath starts with any found card, slot 4 becomes the move-back entry.
                ' For example, with "\Storage Card" in slot 0 and the database at "\Storage
                ' Card\TalletroDB.sdf", slot 4 holds strMoveBackToDevice. With five cards found,
                ' this replaces the fifth.
                If strStorageCardsNew(x) <> "" AndAlso Variables.strDataPath.StartsWith(strStorageCardsNew(x)) Then
                    strStorageCardsNew(4) = Variables.strMoveBackToDevice
                    Exit For
                End If
            Next

            'Überprüfen, ob sich die Anzahl der Laufwerke verändert hat --> Laufwerkliste aktualisieren
            For x = 0 To 4
                ' A difference in any slot rebuilds the whole combo once. This drops the user's
                ' earlier pick and leaves Text on the last non-empty slot, which is the move-back
                ' entry whenever it is present. The loop uses the shared Variables.x, which is
                ' left at 5 afterwards.
                If strStorageCardsOld(x) <> strStorageCardsNew(x) Then
                    Array.Clear(strStorageCardsOld, 0, 5)
                    cmbSelectStorageCard.Items.Clear()
                    cmbSelectStorageCard.Text = ""
                    For Variables.x = 0 To 4
                        strStorageCardsOld(Variables.x) = strStorageCardsNew(Variables.x)
                        If strStorageCardsNew(Variables.x) <> "" Then
                            cmbSelectStorageCard.Items.Add(strStorageCardsNew(Variables.x))
                            cmbSelectStorageCard.Text = strStorageCardsNew(Variables.x)
                        End If
                    Next Variables.x
                    Exit For
                End If
            Next
            ' With no cards, all three controls are disabled. Otherwise btnMoveDB and chbDBFolder
            ' are enabled or disabled only by CheckFreeSpace.
            If cmbSelectStorageCard.Items.Count = 0 Then
                cmbSelectStorageCard.Enabled = False
                btnMoveDB.Enabled = False
                chbDBFolder.Enabled = False
            Else
                cmbSelectStorageCard.Enabled = True
                CheckFreeSpace()
            End If
        Catch ex As Exception
            ' Any failure while polling disables the card selector, the move button and the folder
            ' option.
            cmbSelectStorageCard.Enabled = False
            btnMoveDB.Enabled = False
            chbDBFolder.Enabled = False
        End Try
    End Sub

    Private Sub rbtnTree_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnTree.CheckedChanged
        Try
            ' Unchecking a button also fires this handler, but then only the flag changes. Each of
            ' the three display radios shows exactly one preview.
            If rbtnTree.Checked = True Then
                trvExample.Visible = True
                lblNodesColor.Visible = True
                cmbNodesColor.Visible = True
                lbExample.Visible = False
                lblPOSlbExample.Visible = False
                txtExample.Visible = False
            End If
            Variables.blSettingsChanged = True
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub
    Private Sub rbtnList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnList.CheckedChanged
        Try
            If rbtnList.Checked = True Then
                trvExample.Visible = False
                lblNodesColor.Visible = True
                cmbNodesColor.Visible = True
                lbExample.Visible = True
                ' Setting index 0 fires lbExample_SelectedIndexChanged, which puts "Adverb" into
                ' the label.
                lbExample.SelectedIndex = 0
                lblPOSlbExample.Visible = True
                txtExample.Visible = False
            End If
            Variables.blSettingsChanged = True
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub
    Private Sub rbtnEnumeration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnEnumeration.CheckedChanged
        Try
            If rbtnEnumeration.Checked = True Then
                trvExample.Visible = False
                lblNodesColor.Visible = False
                cmbNodesColor.Visible = False
                lbExample.Visible = False
                lblPOSlbExample.Visible = False
                txtExample.Visible = True
            End If
            Variables.blSettingsChanged = True
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub
    Private Sub lbExample_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbExample.SelectedIndexChanged
        Try
            ' Index 0 shows a fixed text, and indexes 1 and 2 copy the second tree node's text.
            ' Any other index leaves the label as it is.
            If lbExample.SelectedIndex = 0 Then
                lblPOSlbExample.Text = "Adverb"
            ElseIf (lbExample.SelectedIndex = 1 Or lbExample.SelectedIndex = 2) Then
                lblPOSlbExample.Text = trvExample.Nodes.Item(1).Text
            End If
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub

    'Design
    Private Sub cmbColorSurface_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColorSurface.SelectedIndexChanged
        Try
            ' Both the German and English item texts are matched. Any other text falls through to
            ' Khaki.
            If cmbColorSurface.Text = "Grau" Or cmbColorSurface.Text = "Grey" Then
                lblBGColorExample.BackColor = Color.Gainsboro
            ElseIf cmbColorSurface.Text = "Weiß" Or cmbColorSurface.Text = "White" Then
                lblBGColorExample.BackColor = Color.White
            ElseIf cmbColorSurface.Text = "Blau" Or cmbColorSurface.Text = "Blue" Then
                lblBGColorExample.BackColor = Color.Aquamarine
            Else
                lblBGColorExample.BackColor = Color.Khaki
            End If
            Variables.blSettingsChanged = True
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub
    Private Sub cmbDelay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDelay.SelectedIndexChanged
        Variables.blSettingsChanged = True
    End Sub
    Private Sub cmbUserLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUserLanguage.SelectedIndexChanged
        Variables.blSettingsChanged = True
    End Sub
    ''' <summary>
    ''' Checking one search radio fires CheckedChanged for both the newly checked and the unchecked
    ''' button, and both set the two flags.
    ''' </summary>
    Private Sub rbtnTXTsimple_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnTXTsimple.CheckedChanged
        Variables.blSettingsChanged = True
        Variables.blSearchMethodChanged = True
    End Sub
    Private Sub rbtnTXTextended_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnTXTextended.CheckedChanged
        Variables.blSettingsChanged = True
        Variables.blSearchMethodChanged = True
    End Sub
    Private Sub rbtnTXTglobal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnTXTglobal.CheckedChanged
        Variables.blSettingsChanged = True
        Variables.blSearchMethodChanged = True
    End Sub
    Private Sub cmbDesignMenu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDesignMenu.SelectedIndexChanged
        Variables.blSettingsChanged = True
    End Sub
    Private Sub llblInfoSimple_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles llblInfoSimple.Click
        Try
            ' Each info link shows its method's help text under the caption "Beispiel".
            MsgBox(Variables.strMsgboxInfoSimple, MsgBoxStyle.MsgBoxHelp, "Beispiel")
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub
    Private Sub llblInfoExtended_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles llblInfoExtended.Click
        Try
            MsgBox(Variables.strMsgboxInfoExtended, MsgBoxStyle.MsgBoxHelp, "Beispiel")
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub
    Private Sub llblInfoGlobal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles llblInfoGlobal.Click
        Try
            MsgBox(Variables.strMsgboxInfoGlobal, MsgBoxStyle.MsgBoxHelp, "Beispiel")
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub

    'functions
    Private Sub chbSymbol_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbSymbol.CheckStateChanged
        ' The flag is set before the Try, so it is set even if the icon update fails.
        Variables.blSettingsChanged = True
        Try
            ' While blSetSettingsNow is True, only the flag changes; the icon is then set by the
            ' closing handler.
            If Variables.blSetSettingsNow = False Then
                If chbSymbol.Checked = True Then
                    MakeNTFIconVisible()
                Else
                    Talletro.ntfBackground.Visible = False
                End If
            End If
        Catch
            Talletro.ntfBackground.Visible = False
        End Try
    End Sub
    Private Sub cmbSelectStorageCard_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelectStorageCard.SelectedIndexChanged
        ' Picking another card recomputes free space and so re-enables or disables moving.
        CheckFreeSpace()
    End Sub
    Private Sub CheckFreeSpace()
        Try
            'Neue Laufwerke abrufen
            Dim d() As OpenNETCF.IO.DriveInfo
            Dim lngStorageAvailable As Long
            d = OpenNETCF.IO.DriveInfo.GetDrives
            'Freien Speicher des gewählten Laufwerks ermitteln
            Dim objItem As OpenNETCF.IO.DriveInfo
            For Each objItem In d
                ' The move-back entry is mapped to "\", so the device root's free space is looked
                ' up. If no drive matches, lngStorageAvailable stays 0 and any non-empty database
                ' disables moving. If nothing is selected, SelectedItem.ToString throws and the
                ' Catch disables the controls.
                If objItem.ToString = cmbSelectStorageCard.SelectedItem.ToString.Replace(Variables.strMoveBackToDevice, "\") Then
                    lngStorageAvailable = objItem.AvailableFreeSpace
                    Exit For
                End If
            Next

            Dim fif As New IO.FileInfo(Variables.strDataPath)
            ' Bytes are compared directly: a 3,000,000-byte file with 2,000,000 bytes free
            ' disables moving and shows lblNotEnoughStorage. Equal sizes still allow the move.
            If fif.Length > lngStorageAvailable Then
                Me.chbDBFolder.Enabled = False
                Me.btnMoveDB.Enabled = False
                Me.lblNotEnoughStorage.Visible = True
            Else
                Me.chbDBFolder.Enabled = True
                Me.btnMoveDB.Enabled = True
                Me.lblNotEnoughStorage.Visible = False
            End If
        Catch ex As Exception
            cmbSelectStorageCard.Enabled = False
            btnMoveDB.Enabled = False
            chbDBFolder.Enabled = False
        End Try
    End Sub

End Class
