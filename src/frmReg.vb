''' <summary>
''' Registration form that switches between a trial-status view and a key-entry view by toggling
''' which labels, buttons and the code box are visible. A key typed into txtRegCode has its dashes
''' removed and is checked by CheckRegKey. If it passes, it is written to strKeyPath before the main
''' Talletro form's search and editing controls are unlocked. Closing the form clears
''' blIsShownFrmReg and shows the main form again, and unexpected errors in the two key handlers
''' shut the program down.
''' </summary>
Public Class frmReg

    Dim swKey As System.IO.StreamWriter

    Private Sub btnRegCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegCode.Click
        Try
            ' Swaps the trial text for entry instructions and shows the code box with its check
            ' and cancel buttons; btnCancelCodeEntry_Click reverses each of these toggles except
            ' ipReg.
            lblReg1.Text = strLBLReg1TextEnterCode1
            lblReg2.Text = strLBLReg1TextEnterCode2 & strVersion
            lblVersion.Visible = False
            btnCheckCode.Visible = True
            btnCancelCodeEntry.Visible = True
            txtRegCode.Visible = True
            txtRegCode.Focus()
            btnRegTest.Visible = False
            btnRegCode.Visible = False
            ipReg.Enabled = True
        Catch ex As Exception
            ' If reporting or the normal close also fails, the tray icon is hidden and the program
            ' exits directly, ignoring any error from that last step.
            Try
                Catcher(ex)
                blCloseCompletely = False
                CloseTalletro()
            Catch ex1 As Exception
                Try
                    Talletro.ntfBackground.Visible = False
                    ExitTalletro()
                Catch ex1a As Exception
                End Try
            End Try
        End Try
    End Sub

    Private Sub btnRegTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegTest.Click
        Try
            ' Closing raises frmReg_Closing, which already shows the main form; Hide does not
            ' raise it, so the fallback shows the main form itself.
            Me.Close()
            Talletro.Show()
        Catch ex As Exception
            Me.Hide()
            Talletro.Show()
        End Try
    End Sub

    Private Sub btnCancelCodeEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelCodeEntry.Click
        Try
            ' Because & binds looser than -, the subtractions run first: with intDuration 10 and
            ' intNumberOfSearches 40 the text shows 20 and max. 210. From 31 on, the must-buy text
            ' is shown instead.
            If intDuration < 31 Then
                lblReg1.Text = strLBLReg1Text1 & " " & 30 - intDuration & _
                             " " & strLBLReg1Text2a & " (max. " & _
                             250 - intNumberOfSearches & " " & _
                             strLBLReg1Searches & "). " & strLBLReg1Text2b
                lblReg2.Text = strLBLReg1Text3
            Else
                lblReg1.Text = strLBLReg1TextMustBuy1
                lblReg2.Text = strLBLReg1TextMustBuy2
            End If
            lblVersion.Visible = True
            btnCheckCode.Visible = False
            btnCancelCodeEntry.Visible = False
            txtRegCode.Visible = False
            btnRegTest.Visible = True
            btnRegCode.Visible = True
            btnRegTest.Focus()
        Catch ex As Exception
            Catcher(ex)
        End Try
    End Sub

    Private Sub btnCheckCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckCode.Click
        Try
            ' Only the length is tested here, counting dashes: a 19-character entry with three
            ' dashes reaches CheckRegKey as 16 characters.
            If txtRegCode.Text.Length < 19 Then
                MsgBox(strMsgBoxWrongKey, , "Talletro")
                Exit Sub
            End If

            If Not CheckRegKey(txtRegCode.Text.Replace("-", "")) Then
                MsgBox(strMsgBoxWrongKey, , "Talletro")
            Else
                ' Append is False, so an earlier key file is overwritten, and the stored key is
                ' the dash-free form that CheckRegKey accepted.
                swKey = New System.IO.StreamWriter(strKeyPath, False, System.Text.Encoding.Default)
                swKey.WriteLine(txtRegCode.Text.Replace("-", ""))
                swKey.Close()

                MsgBox(strMsgBoxRegTrue, , "Talletro")

                ' Stops the registration timer and re-enables navigation, editing and searching on
                ' the main form, clearing any earlier search text and results.
                Talletro.tmrReg.Enabled = False
                Talletro.EnableEdit()
                Talletro.tlbbBack.Enabled = True
                Talletro.tlbbForward.Enabled = True
                Talletro.txtSearch.ReadOnly = False
                Talletro.txtSearch.Text = ""
                Talletro.lbWords.Items.Clear()
                Talletro.lbWords.Enabled = True
                Talletro.btnSearch.Enabled = True
                Try
                    Me.Close()
                Catch ex As Exception
                    Me.Hide()
                End Try
            End If
        Catch ex As Exception
            Try
                Catcher(ex)
                blCloseCompletely = False
                CloseTalletro()
            Catch ex1 As Exception
                Try
                    Talletro.ntfBackground.Visible = False
                    ExitTalletro()
                Catch ex1a As Exception
                End Try
            End Try
        End Try
    End Sub

    Private Sub llbReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llbReg.Click
        Try
            ' If starting the browser by name fails, an absolute path is tried, and a second
            ' failure is silently ignored.
            System.Diagnostics.Process.Start("iexplore.exe", strURL)
        Catch ex As Exception
            Try
                System.Diagnostics.Process.Start("\windows\iexplore.exe", strURL)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Integer division keeps Left whole: a 240-wide client area and a 101-wide link give Left 69.
    ''' </summary>
    Private Sub llbReg_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llbReg.SizeChanged
        ' The link is as wide as its text, so it is centred under the text above it.
        llbReg.Left = (ClientSize.Width - llbReg.Width) \ 2
    End Sub

    Private Sub frmReg_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The flag is reset before showing the main form, so it is cleared even if that call
        ' fails, and that failure is ignored.
        blIsShownFrmReg = False
        Try
            Talletro.Show()
        Catch ex As Exception
        End Try
    End Sub
End Class
