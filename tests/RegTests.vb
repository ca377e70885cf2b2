Imports Talletro.en

''' <summary>Trial and registration. Only wrong codes are used.</summary>
Public Class RegTests
    ''' <summary>
    ''' Shorthand for the registration form held by Forms.
    ''' </summary>
    Private Shared ReadOnly Property Reg As Global.Talletro.en.frmReg
        Get
            Return Forms.frmReg
        End Get
    End Property

    ''' <summary>
    ''' Starts from a fresh folder, then stores the trial start, daysAgo days back, with VB's
    ''' SaveSetting under the WinSYSrun/59x3/Icon key, so the program counts that many days as
    ''' already used.
    ''' </summary>
    Private Shared Sub StartsOfTrial(ByVal daysAgo As Integer)
        MakeFreshFolder()
        SaveSetting("WinSYSrun", "59x3", "Icon", Date.Now.AddDays(-daysAgo).ToString())
    End Sub

    ''' <summary>Notes the reminder's text and presses Try.</summary>
    Private Shared Sub NoteReminderAndTry(ByVal texts As List(Of String))
        ' Recording lblReg1 before pressing Try keeps the reminder's text after the dialog has
        ' gone.
        WhenShown("frmReg",
            Sub(dialog)
                texts.Add(Reg.lblReg1.Text)
                Reg.btnRegTest.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisterShowsDaysAndSearchesLeftAndTryClosesIt()
        Dim texts As New List(Of String)
        ' texts.Single() below proves the reminder opened exactly once, from the menu.
        NoteReminderAndTry(texts)
        RunProgram(
            Sub()
                Search("car")
                Forms.Talletro.mmiShowReg.PerformClick()
                ' Read after one search: a fresh trial shows 30 days and 249 searches left.
                Assert.StartsWith("Sie können das Programm noch 30 Tage lang testen (max. 249 Suchen).", texts.Single())
                Assert.False(Reg.Visible)
                ' The whole shop link shows (Mono clips a centred link text narrower than its label), centred under the text above it.
                Assert.Equal(Reg.llbReg.PreferredWidth, Reg.llbReg.Width)
                ' Twice the left edge plus the width is a control's centre doubled, so the two
                ' centres may differ by at most half a pixel. For example, Left 10 and Width 200
                ' give 220, and Left 60 and Width 100 also give 220, a difference of 0.
                Assert.InRange(2 * Reg.llbReg.Left + Reg.llbReg.Width - (2 * Reg.lblReg1.Left + Reg.lblReg1.Width), -1, 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub TimerShowsTheReminderFromTheFourteenthDayOn()
        Dim texts As New List(Of String)
        NoteReminderAndTry(texts)
        ' The trial began 20 days ago, so 30 − 20 = 10 days remain and the timer itself brings up
        ' the reminder.
        StartsOfTrial(20)
        RunProgram(
            Sub()
                ' Pumping messages for 2.5 s lets tmrReg fire without any menu click.
                Pump(2500)
                Assert.StartsWith("Sie können das Programm noch 10 Tage lang testen", texts.Single())
                ' A reminder within the trial does not lock the search box.
                Assert.False(Forms.Talletro.txtSearch.ReadOnly)
            End Sub, freshFolder:=False)
    End Sub

    <Fact>
    Public Sub TrialPastThirtyDaysOrTwoHundredFiftySearchesLocksTheSearch()
        Dim tryEnabled As New List(Of Boolean)
        ' This handler is shared by both runs. It records whether Try is enabled, which is
        ' expected to be False in each run.
        Dim closeReminder As Action(Of Form) =
            Sub(dialog)
                tryEnabled.Add(Reg.btnRegTest.Enabled)
                dialog.Close()
            End Sub
        ' Forty days is past the 30-day trial.
        StartsOfTrial(40)
        WhenShown("frmReg", closeReminder)
        RunProgram(
            Sub()
                Forms.Talletro.mmiShowReg.PerformClick()
                AssertLocked()
            End Sub, freshFolder:=False)
        MakeFreshFolder()
        ' The second case has a fresh start date, but nosqlb holds 251, so here the lock comes
        ' from the search count alone.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "nosqlb"), "251")
        WhenShown("frmReg", closeReminder)
        RunProgram(
            Sub()
                Pump(2500)
                AssertLocked()
            End Sub, freshFolder:=False)
        Assert.Equal({False, False}, tryEnabled)
    End Sub

    Private Shared Sub AssertLocked()
        ' The locked state has four parts: the must-buy text, a read-only search box, a disabled
        ' search button and a notice in place of the word list.
        Assert.Equal(Variables.strLBLReg1TextMustBuy1, Reg.lblReg1.Text)
        Assert.True(Forms.Talletro.txtSearch.ReadOnly)
        Assert.False(Forms.Talletro.btnSearch.Enabled)
        Assert.Equal({"Der Testzeitraum ist abgelaufen.", "Bitte kaufen Sie das Programm.", "www.dictionary-app.example"}, Texts(Forms.Talletro.lbWords.Items))
    End Sub

    <Fact>
    Public Sub WrongCodesAndAWrongKeyFileAreRefusedAndCancelReturns()
        Dim texts As New List(Of String)
        WhenShown("frmReg",
            Sub(dialog)
                ' btnRegCode switches the dialog to code entry. "1234" is then refused for its
                ' length, and one OK answers that refusal.
                Reg.btnRegCode.PerformClick()
                texts.Add(Reg.lblReg1.Text)
                Reg.txtRegCode.Text = "1234"
                Reg.btnCheckCode.PerformClick()
            End Sub)
        Reply(DialogResult.OK)
        WhenShown("frmReg",
            Sub(dialog)
                ' This code has the grouped shape but a five-digit last group; two OK replies
                ' follow it.
                Reg.txtRegCode.Text = "1234-5678-9012-34567"
                Reg.btnCheckCode.PerformClick()
            End Sub)
        Reply(DialogResult.OK)
        Reply(DialogResult.OK)
        WhenShown("frmReg",
            Sub(dialog)
                Reg.txtRegCode.Text = "AAAA-BBBB-CCCC-DDDD"
                Reg.btnCheckCode.PerformClick()
            End Sub)
        Reply(DialogResult.OK)
        WhenShown("frmReg",
            Sub(dialog)
                Reg.btnCancelCodeEntry.PerformClick()
                texts.Add(Reg.lblReg1.Text)
                Reg.btnRegTest.PerformClick()
            End Sub)
        Reply(DialogResult.OK)
        WhenShown("frmReg", Sub(dialog) Reg.btnRegTest.PerformClick())
        RunProgram(
            Sub()
                ' With the timer off, only the menu opens the reminder, so the queued handlers
                ' meet the dialogs in the order they were registered.
                Forms.Talletro.tmrReg.Enabled = False
                Forms.Talletro.mmiShowReg.PerformClick()
                ' Refused codes leave no key.txt behind.
                Assert.False(IO.File.Exists(IO.Path.Combine(Folder, "key.txt")))
                Assert.Equal(Variables.strLBLReg1TextEnterCode1, texts(0))
                Assert.StartsWith(Variables.strLBLReg1Text1, texts(1))
                ' A sixteen-digit key file with a wrong value is refused on the next opening, too.
                IO.File.WriteAllText(IO.Path.Combine(Folder, "key.txt"), "1234567890123456")
                Forms.Talletro.mmiShowReg.PerformClick()
                ' Every refusal in this test shows the same strMsgBoxWrongKey message, five times
                ' in all.
                Assert.Equal(Enumerable.Repeat(Variables.strMsgBoxWrongKey, 5), Messages)
                ' After the refusals the program stays usable: the search box is editable and the
                ' menu item stays enabled.
                Assert.False(Forms.Talletro.txtSearch.ReadOnly)
                Assert.True(Forms.Talletro.mmiShowReg.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ShopLinkStartsTheBrowserWithTheAddressFromUrlsTxtOrTheDefault()
        ' A browser that notes the address it is given, found in the current folder as the start command lets the program find its stand-in.
        Dim browser As String = IO.Path.Combine(IO.Path.GetTempPath(), "talletro-browser")
        Dim address As String = IO.Path.Combine(browser, "address")
        IO.Directory.CreateDirectory(browser)
        ' A shell script saved under the Windows browser's file name; its echo writes every
        ' argument it receives into the address file.
        IO.File.WriteAllText(IO.Path.Combine(browser, "iexplore.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & address & """" & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(browser, "iexplore.exe")).WaitForExit()
        Dim current As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = browser
        Dim addresses As New List(Of String)
        Try
            ' Two rounds run: first with a urls.txt holding link text and address, then with no
            ' urls.txt at all (Nothing).
            For Each urls As String() In {New String() {"shop.example", "http://shop.example/buy"}, Nothing}
                ' The address file is removed each round, so the wait below ends only on this
                ' round's launch.
                IO.File.Delete(address)
                WhenShown("frmReg",
                    Sub(dialog)
                        Raise(Reg.llbReg, "OnClick", EventArgs.Empty)
                        Reg.btnRegTest.PerformClick()
                    End Sub)
                MakeFreshFolder()
                If urls IsNot Nothing Then IO.File.WriteAllLines(IO.Path.Combine(Folder, "urls.txt"), urls)
                RunProgram(
                    Sub()
                        Forms.Talletro.mmiShowReg.PerformClick()
                        ' The script runs as a separate process, so its file is polled for up to
                        ' 50 × 100 ms = 5 s while messages are pumped. If it never appears,
                        ' ReadAllText throws.
                        For wait As Integer = 1 To 50
                            If IO.File.Exists(address) Then Exit For
                            Pump(100)
                        Next
                        addresses.Add(IO.File.ReadAllText(address).Trim())
                    End Sub, freshFolder:=False)
            Next
        Finally
            Environment.CurrentDirectory = current
        End Try
        Assert.Equal({"http://shop.example/buy", "http://www.dictionary-app.example"}, addresses)
    End Sub
End Class
