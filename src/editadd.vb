' Lets the user add a dictionary entry or edit an existing one: a head word in txtEditWord plus
' meanings in the TextBoxes of pnlEditMeanings, each paired by name with a part-of-speech
' ComboBox. Mode and cross-form state live in the shared Variables module: blEdit picks EditWords
' or AddWords, blCancel tells the Closing handler whether to save, and conn and cmd carry the
' database work. The OK item and closing the window both run the same validate, ask, save path. On
' success CloseEditAdd clears the form, restores the add-mode layout, sets blCancel so the
' following Closing does not save again, and closes. When validation fails or the user answers
' Cancel, blCloseEditAdd vetoes the close so the entries stay for correction.
Imports System.Data.SqlServerCe
Imports System.Windows.Forms

Public Class EditAdd
    ''' <summary>
    ''' Close veto flag: True lets the window close, and AddWords or EditWords set it False when
    ''' input is refused or the user answers Cancel, which makes the Closing handler cancel the
    ''' close.
    ''' </summary>
    Private blCloseEditAdd As Boolean = True

    ''' <summary>
    ''' Runs the same save path the Closing handler uses, chosen by the shared edit flag.
    ''' </summary>
    Private Sub miEditOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditOk.Click
        Try
            If Not Variables.blEdit Then
                Call AddWords()
            ElseIf Variables.blEdit Then
                Call EditWords()
            End If

        Catch ex As Exception
            ' A failure while saving discards the typed entries and closes the form instead of
            ' leaving it open.
            Catcher(ex)
            Call CloseEditAdd()

        End Try

    End Sub

    Private Sub EditAdd_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' blCancel stays False from Load until Cancel or CloseEditAdd sets it, so closing the
            ' window any other way saves exactly as OK would.
            If Not Variables.blCancel Then
                If Not Variables.blEdit Then
                    Call AddWords()
                ElseIf Variables.blEdit Then
                    Call EditWords()
                End If
            End If

            ' Set False by a refused entry or a cancelled question inside AddWords or EditWords
            ' during this same handler.
            If Not blCloseEditAdd Then
                e.Cancel = True
            End If

        Catch ex As Exception
            Catcher(ex)

        Finally
            ' Resetting here means one veto blocks only the current close attempt.
            blCloseEditAdd = True

        End Try

        'show mainform
        Variables.blIsShownEditAdd = False

        Try
            Talletro.Show()

        Catch ex As Exception


        End Try

    End Sub

    Private Sub EditAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '' initialize form in EDIT or ADD mode
        Try
            ' Clears a Cancel left over from the last time the form was used, so this session's
            ' close will save again.
            Variables.blCancel = False

            If Variables.blEdit Then

                'determine label text 
                If Variables.strSearchLanguage = "Ge" Then
                    ' Edit mode has no direction selector, so the labels come from the search
                    ' language: "Ge" puts the German label on the head word, anything else puts
                    ' English there.
                    lblEditWord.Text = "Deutsch"
                    lblEditMean.Text = "Englisch"

                Else
                    lblEditWord.Text = "Englisch"
                    lblEditMean.Text = "Deutsch"

                End If

                'reposition for edit mode
                lblEditAddDirection.Visible = False
                ' Moves the controls up into the space of the hidden direction controls;
                ' CloseEditAdd moves them back to the add-mode positions.
                cmbEditAddDirection.Visible = False
                lblEditWord.Location = New Drawing.Point(3, 0)
                txtEditWord.Location = New Drawing.Point(3, 21)
                pnlEditMeanings.Location = New Drawing.Point(3, 50)

                txtEditWord.Focus()

            Else
                ''add-mode
                txtEditWord.Focus()

            End If

        Catch ex As System.Exception
            Catcher(ex)

        End Try

        'fill part of speech comboboxes
        Try
            ' The part-of-speech lists are rebuilt only after the display language changed, not on
            ' every load.
            If Variables.blDisplayLanguageChanged Then
                ' Fills all 50 shared combos, indices 0 to 49, with the same 19 captions in a
                ' fixed order; WortartTextInIndexUmwandeln matches on these caption texts, not on
                ' the item index.
                For intI As Integer = 0 To 49 'Maximal 50 bearbeiten dürfen xD
                    Variables.cmbEditPOS(intI).Items.Clear()
                    Variables.cmbEditPOS(intI).Items.Add(strPOSVerb)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSNounNO)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSNounM)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSNounF)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSNounN)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSNounP)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSAdjective)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSAdverb)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSPreposition)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSPronoun)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSConjunction)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSNumber)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSDeterminer)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSIndefiniteArticle)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSDefiniteArticle)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSInterjection)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSPrefix)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSPhrase)
                    Variables.cmbEditPOS(intI).Items.Add(strPOSMiscellaneous)

                Next
                ' Cleared only after every combo was filled; an exception skips this line, so the
                ' next load tries the refill again.
                Variables.blDisplayLanguageChanged = False
            End If
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Cancel sets blCancel first, so the Closing handler triggered by CloseEditAdd saves nothing.
    ''' </summary>
    Private Sub miEditCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditCancel.Click
        Try
            'no changes to database

            Variables.blCancel = True
            Call CloseEditAdd()

        Catch ex As Exception
            Catcher(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Maps a part-of-speech caption to the code string stored in column P, for example the
    ''' masculine noun caption gives "2m" and the adverb caption gives "4". Any text without a
    ''' branch, including the miscellaneous caption, falls through to "99".
    ''' </summary>
    Private Function WortartTextInIndexUmwandeln(ByVal WortartText As String) As String
        'convert wordart text to index value for the database
        If WortartText = Variables.strPOSVerb Then
            Return "1"
        ElseIf WortartText = Variables.strPOSNounNO Then
            Return "2"
        ElseIf WortartText = Variables.strPOSNounM Then
            Return "2m"
        ElseIf WortartText = Variables.strPOSNounF Then
            Return "2f"
        ElseIf WortartText = Variables.strPOSNounN Then
            Return "2n"
        ElseIf WortartText = Variables.strPOSNounP Then
            Return "2p"
        ElseIf WortartText = Variables.strPOSAdjective Then
            Return "3"
        ElseIf WortartText = Variables.strPOSAdverb Then
            Return "4"
        ElseIf WortartText = Variables.strPOSPreposition Then
            Return "5"
        ElseIf WortartText = Variables.strPOSPronoun Then
            Return "6"
        ElseIf WortartText = Variables.strPOSConjunction Then
            Return "7"
        ElseIf WortartText = Variables.strPOSNumber Then
            Return "8"
        ElseIf WortartText = Variables.strPOSDeterminer Then
            Return "9"
        ElseIf WortartText = Variables.strPOSIndefiniteArticle Then
            Return "10"
        ElseIf WortartText = Variables.strPOSDefiniteArticle Then
            Return "11"
        ElseIf WortartText = Variables.strPOSInterjection Then
            Return "13"
        ElseIf WortartText = Variables.strPOSPrefix Then
            Return "14"
        ElseIf WortartText = Variables.strPOSPhrase Then
            Return "15"
        Else
            Return "99"
        End If
    End Function

    ''' <summary>
    ''' Validates the form in order (head word not empty, a direction chosen, every filled meaning
    ''' has a part of speech), asks whether to save, and inserts one row per filled meaning. The
    ''' first failed check clears blContinueEditAdd, which skips the remaining steps and sets the
    ''' close veto.
    ''' </summary>
    Private Sub AddWords()
        Dim strSprache As String
        Dim strUebersetzung As String
        Dim result As DialogResult

        ' Trimming runs first, so a head word of only spaces counts as empty.
        TrimTextEditAdd()
        Variables.blContinueEditAdd = True

        If txtEditWord.Text = "" Then
            Variables.blContinueEditAdd = False

            MsgBox(Variables.strMsgboxNoEmptyEntry, MsgBoxStyle.Information, "Talletro")
        End If

        If Variables.blContinueEditAdd Then
            ' Index 0 stores the head word in column En and the meanings in Ge; index 1 is the
            ' reverse. The same order drives the labels in
            ' cmbEditAddDirection_SelectedIndexChanged.
            If cmbEditAddDirection.SelectedIndex = 0 Then
                strSprache = "En"
                strUebersetzung = "Ge"

            ElseIf cmbEditAddDirection.SelectedIndex = 1 Then
                strSprache = "Ge"
                strUebersetzung = "En"

            Else
                Variables.blContinueEditAdd = False

                MsgBox(Variables.strMsgBoxEditAddNoDirectionText, MsgBoxStyle.Information, "Talletro")

            End If
        End If

        'check if all boxes are filled
        If Variables.blContinueEditAdd Then
            ' A meaning TextBox is paired with the ComboBox whose name ends in the same suffix,
            ' for example txtEditMean3 with cmbEditPOS3. Empty meanings are skipped entirely, so
            ' their combos may stay empty.
            For Each ctrlma As Control In pnlEditMeanings.Controls
                If TypeOf ctrlma Is TextBox Then
                    If ctrlma.Text <> "" Then
                        For Each ctrlpos As Control In pnlEditMeanings.Controls
                            If TypeOf ctrlpos Is ComboBox Then
                                If ctrlpos.Name = "cmbEditPOS" & ctrlma.Name.ToString.Replace("txtEditMean", "") Then
                                    If ctrlpos.Text = "" Then
                                        Variables.blContinueEditAdd = False
                                        MsgBox(Variables.strMsgBoxEditAddPOSText, MsgBoxStyle.Information, "Talletro")
                                        ' Leaves only the inner loop, so a separate message
                                        ' appears for each filled meaning that lacks a part of
                                        ' speech.
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

        'now save
        If Variables.blContinueEditAdd Then

            ' Yes saves and closes; No closes without saving because blContinueEditAdd stays True;
            ' Cancel keeps the form open with its entries.
            result = MsgBox(Variables.strMsgBoxEditAddSaveNewEntryText, MsgBoxStyle.YesNoCancel, "Talletro")

            If result = DialogResult.Yes Then

                ''save changes to Database
                'connect to Database
                Try
                    ' An exception from Open, for example when the connection is already open, is
                    ' ignored and the inserts run on the connection as it stands.
                    Variables.conn.Open()

                Catch
                End Try

                'start sql statement
                Variables.cmd.CommandType = CommandType.Text
                Variables.cmd.Connection = Variables.conn

                'write words to meanings
                For Each ctrlma As Control In pnlEditMeanings.Controls
                    If TypeOf ctrlma Is TextBox Then
                        If ctrlma.Text <> "" Then
                            For Each ctrlpos As Control In pnlEditMeanings.Controls
                                If TypeOf ctrlpos Is ComboBox Then
                                    If ctrlpos.Name = "cmbEditPOS" & ctrlma.Name.ToString.Replace("txtEditMean", "") Then
                                        If ctrlpos.Text <> "" Then


                                            ' Both texts lose the gender markers " (m)", " (f)", "
                                            ' (n)" and " (pl)", so "Haus (n)" is stored as "Haus".
                                            ' Apostrophe, percent, underscore and caret are each
                                            ' replaced by a bracketed marker sequence before the
                                            ' text goes into the SQL string.
                                            Variables.cmd.CommandText = "INSERT INTO " & Variables.strTable & "(" & strSprache & ", " & strUebersetzung & ", P) VALUES('" & txtEditWord.Text.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>") & "', '" & ctrlma.Text.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>") & "', '" & WortartTextInIndexUmwandeln(ctrlpos.Text) & "')"

                                            Variables.cmd.ExecuteNonQuery()

                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                Variables.conn.Close()

                ' Runs after the inserts and clears the main form's word list, so no stale result
                ' stays shown there.
                Call CleanMean()
                Talletro.lbWords.Items.Clear()
            ElseIf result = DialogResult.Cancel Then
                Variables.blContinueEditAdd = False
            End If
        End If

        'continue?
        If Variables.blContinueEditAdd = True Then
            ' This leads to CloseEditAdd, which closes the window and resets blCancel so the
            ' Closing handler does not insert a second time.
            Call CloseEditAdd()
        Else
            blCloseEditAdd = False
        End If

    End Sub

    ''' <summary>
    ''' Works like AddWords but has no direction check: after Yes it deletes every row whose
    ''' search-language column equals the word the edit started from, then inserts the form's
    ''' current rows. An edit that leaves every meaning empty therefore removes the entry without
    ''' adding one.
    ''' </summary>
    Private Sub EditWords()
        Dim result As DialogResult

        TrimTextEditAdd()

        Variables.blContinueEditAdd = True

        If txtEditWord.Text = "" Then
            Variables.blContinueEditAdd = False

            MsgBox(Variables.strMsgboxNoEmptyEntry, MsgBoxStyle.Information, "Talletro")
        End If

        If Variables.blContinueEditAdd Then
            'check if all boxes are filled
            For Each ctrlma As Control In pnlEditMeanings.Controls
                If TypeOf ctrlma Is TextBox Then
                    If ctrlma.Text <> "" Then
                        For Each ctrlpos As Control In pnlEditMeanings.Controls
                            If TypeOf ctrlpos Is ComboBox Then
                                If ctrlpos.Name = "cmbEditPOS" & ctrlma.Name.ToString.Replace("txtEditMean", "") Then
                                    If ctrlpos.Text = "" Then
                                        Variables.blContinueEditAdd = False
                                        MsgBox(Variables.strMsgBoxEditAddPOSText, MsgBoxStyle.Information, "Talletro")
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

        'now save
        If Variables.blContinueEditAdd Then

            result = MsgBox(Variables.strMsgBoxEditAddSaveChangesText, MsgBoxStyle.YesNoCancel, "Talletro")

            If result = DialogResult.Yes Then

                ''save changes to Database
                'connect to Database
                Try
                    Variables.conn.Open()

                Catch
                End Try

                'start sql statement
                Variables.cmd.CommandType = CommandType.Text
                Variables.cmd.Connection = Variables.conn

                ' Keys on strStartWord rather than the current text, so renaming the head word
                ' replaces the old rows instead of leaving them behind.
                Variables.cmd.CommandText = "DELETE FROM " & Variables.strTable & " WHERE " & Variables.strSearchLanguage & "='" & Replace(Variables.strStartWord, "'", "''") & "'"
                Variables.cmd.ExecuteNonQuery()


                Talletro.lbWords.Items.Clear()

                'clear mean fields of word to edit
                Call CleanMean()

                'write words to meanings
                For Each ctrlma As Control In pnlEditMeanings.Controls
                    If TypeOf ctrlma Is TextBox Then
                        If ctrlma.Text <> "" Then
                            For Each ctrlpos As Control In pnlEditMeanings.Controls
                                If TypeOf ctrlpos Is ComboBox Then
                                    If ctrlpos.Name = "cmbEditPOS" & ctrlma.Name.ToString.Replace("txtEditMean", "") Then
                                        If ctrlpos.Text <> "" Then


                                            ' The columns come from the current search and target
                                            ' languages, so the rows are written back in the same
                                            ' direction they were searched in.
                                            Variables.cmd.CommandText = "INSERT INTO " & Variables.strTable & "(" & Variables.strSearchLanguage & ", " & Variables.strTargetLanguage & ", P) VALUES('" & txtEditWord.Text.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>") & "', '" & ctrlma.Text.Replace(" (m)", "").Replace(" (f)", "").Replace(" (n)", "").Replace(" (pl)", "").Replace("'", "<+>").Replace("%", "<->").Replace("_", "<.>").Replace("^", "<..>") & "', '" & WortartTextInIndexUmwandeln(ctrlpos.Text) & "')"

                                            Variables.cmd.ExecuteNonQuery()

                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                Variables.conn.Close()

                Call CleanMean()
                Talletro.lbWords.Items.Clear()

            ElseIf result = DialogResult.No Then
                ' No leaves the database untouched and, because blContinueEditAdd stays True,
                ' still closes the form.
                Variables.conn.Close()
            ElseIf result = DialogResult.Cancel Then
                Variables.blContinueEditAdd = False
            End If
        End If

        'continue?
        If Variables.blContinueEditAdd = True Then
            Call CloseEditAdd()
        Else
            blCloseEditAdd = False
        End If

    End Sub

    ''' <summary>
    ''' Common exit path: it empties every entry field, restores the add-mode layout and flags, and
    ''' then closes. Both the success path and Cancel go through it, so the next time the form opens
    ''' it is in add mode unless blEdit is set again.
    ''' </summary>
    Private Sub CloseEditAdd()

        Try
            txtEditWord.Text = ""
            For Each ctrlma As Control In pnlEditMeanings.Controls
                If TypeOf ctrlma Is TextBox Then
                    ctrlma.Text = ""
                End If
            Next

            For Each ctrlpos As Control In pnlEditMeanings.Controls
                If TypeOf ctrlpos Is ComboBox Then
                    ctrlpos.Text = ""
                End If
            Next

            ' reset screen mode
            lblEditAddDirection.Visible = True
            cmbEditAddDirection.Visible = True
            ' Add-mode positions, each about 48 pixels lower than the edit-mode positions set in
            ' Load, leaving room for the direction selector.
            lblEditWord.Location = New Drawing.Point(3, 48)
            txtEditWord.Location = New Drawing.Point(3, 69)
            pnlEditMeanings.Location = New Drawing.Point(3, 96)

            Variables.blEdit = False
            ' Set before Close so the Closing handler skips saving for this close.
            Variables.blCancel = True
            ' A refused entry or a cancelled question may have left the veto set.
            blCloseEditAdd = True

            Me.Close()

        Catch ex As Exception
            Catcher(ex)
            ' Even after a failure the form is closed with saving disabled, so an error cannot
            ' keep the window open.
            Variables.blCancel = True
            Me.Close()

        End Try

    End Sub

    Private Sub cmbEditAddDirection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEditAddDirection.SelectedIndexChanged

        ' The labels follow the interface language.
        If Variables.strUserLanguage = "german" Then

            ' Index 0 means English to German, the same order AddWords uses for columns; any other
            ' index, including no selection, shows German first.
            If cmbEditAddDirection.SelectedIndex = 0 Then
                lblEditWord.Text = "Englisch"
                lblEditMean.Text = "Deutsch"

            Else
                lblEditWord.Text = "Deutsch"
                lblEditMean.Text = "Englisch"
            End If

        Else

            If cmbEditAddDirection.SelectedIndex = 0 Then
                lblEditWord.Text = "English"
                lblEditMean.Text = "German"

            Else
                lblEditWord.Text = "German"
                lblEditMean.Text = "English"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes only space characters, not tabs, from both ends of the head word and every meaning,
    ''' for example "  Haus " becomes "Haus". Both save paths call it before their empty checks.
    ''' </summary>
    Sub TrimTextEditAdd()
        'Entfernt Leerzeichen vor oder nach eingegebenen wörtern
        For Each ctrlma As Control In pnlEditMeanings.Controls
            If TypeOf ctrlma Is TextBox Then
                ctrlma.Text = ctrlma.Text.TrimEnd(Chr(32))
                ctrlma.Text = ctrlma.Text.TrimStart(Chr(32))
            End If
        Next

        txtEditWord.Text = txtEditWord.Text.TrimEnd(Chr(32))
        txtEditWord.Text = txtEditWord.Text.TrimStart(Chr(32))
    End Sub

End Class
