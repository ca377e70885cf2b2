''' <summary>Start, Info and Quit.</summary>
Public Class StartTests

    <Fact>
    Public Sub FreshStartWritesDefaultSettingsAndOpensTheDatabase()
        RunProgram(
            Sub()
                Dim lines As String() = IO.File.ReadAllLines(IO.Path.Combine(Folder, "settings.txt"))
                ' The defaults are a search button, simple scope, a 0,75 s delay, a German
                ' interface, tree view and a tray icon.
                Assert.Equal({"button", "simple", "0,75", "german", "tree", "blue", "symbols", "beige", "EnGe", "yes"}, lines.Take(10).ToArray())
                Assert.Equal(Folder & "\TalletroDB.sdf", lines(10))
                Assert.True(Forms.Talletro.ntfBackground.Visible)
                ' Only non-Nothing boxes placed in EditAdd's meaning panel are counted; fifty are
                ' built at start.
                Assert.Equal(50, Global.Talletro.en.Variables.txtEditMean.Count(Function(box) box IsNot Nothing AndAlso box.Parent Is Forms.EditAdd.pnlEditMeanings))
                Forms.Talletro.txtSearch.Text = "table"
                Forms.Talletro.btnSearch.PerformClick()
                ' The first tree node's first child holds the first meaning of the entry.
                Assert.Equal("Tisch (m)", Forms.Talletro.trvMean.Nodes(0).Nodes(0).Text)
            End Sub)
        ' In an English culture the delays, written with a comma, are the same seconds.
        WhenShown("Options",
            Sub(dialog)
                ' The handler runs in the en-US run below, where "0,5" is still read as half a
                ' second.
                Forms.Options.cmbDelay.Text = "0,5"
                dialog.Close()
            End Sub)
        Reply(DialogResult.Yes)
        RunProgram(
            Sub()
                ' A fresh start under en-US writes the default delay with a point and picks
                ' English.
                Assert.Equal({"0.75", "english"}, SettingsLines.Skip(2).Take(2).ToArray())
                Assert.Equal(750, Forms.Talletro.tmrSearch.Interval)
                Forms.Talletro.mmiOptions.PerformClick()
                ' The comma value typed in Options gives 500 ms, not 5000.
                Assert.Equal(500, Forms.Talletro.tmrSearch.Interval)
            End Sub, culture:="en-US")
    End Sub

    <Fact>
    Public Sub StartReadsSettingsHistoryAndUrls()
        MakeFreshFolder()
        ' Ten setting lines followed by the database path as the eleventh.
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "settings.txt"), {"auto", "global", "1,5", "english", "list", "red", "both", "grey", "GeEn", "no", Folder & "\TalletroDB.sdf"})
        ' History lines, including their ?e?/?g? prefixes, are listed in lbOldWords unchanged.
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "RemWords.txt"), {"?e?house", "?g?Tisch"})
        ' The first line of urls.txt becomes the shop link's text.
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "urls.txt"), {"shop.example", "http://shop.example/buy"})
        RunProgram(
            Sub()
                Dim main = Forms.Talletro
                Assert.Equal(1500, main.tmrSearch.Interval)
                Assert.False(main.btnSearch.Visible)
                Assert.True(Forms.Options.rbtnTXTglobal.Checked)
                Assert.True(main.lbMean.Visible)
                Assert.Same(main.mmMenu, main.Menu)
                Assert.Equal("Quit", main.mmiClose.Text)
                ' The "grey" surface gives Gainsboro, and "GeEn" checks the German-English menu
                ' item.
                Assert.Equal(Color.Gainsboro, main.lbWords.BackColor)
                Assert.True(main.mmiDicGeEn.Checked)
                Assert.False(main.ntfBackground.Visible)
                Assert.Equal({"?e?house", "?g?Tisch"}, main.lbOldWords.Items.Cast(Of String).ToArray())
                Assert.Equal("shop.example", Forms.frmReg.llbReg.Text)
            End Sub, freshFolder:=False)
        ' A delay line that is no number gives the defaults, written over the file.
        MakeFreshFolder()
        ' A delay of "abc" is not a number, so the whole file is replaced by the defaults, not
        ' just that line.
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "settings.txt"), {"auto", "global", "abc", "english", "list", "red", "both", "grey", "GeEn", "no", Folder & "\TalletroDB.sdf"})
        RunProgram(Sub() Assert.Equal({"button", "simple", "0,75", "german", "tree"}, SettingsLines.Take(5).ToArray()), freshFolder:=False)
    End Sub

    <Fact>
    Public Sub MissingDatabaseIsAskedForAndOnlyATalletroDBFileIsTaken()
        Dim elsewhere As String = FreshFolderWithTheDatabaseElsewhere()
        ' The replies and file choices answer, in order: the missing-database message at start,
        ' its file dialog, then, from SearchDB below, the message, the dialog choosing verbs.txt
        ' and the wrong-file message.
        Reply(DialogResult.OK)
        WhenShown("DialogForm", Sub(dialog) ChooseFile(dialog, elsewhere))
        Reply(DialogResult.OK)
        WhenShown("DialogForm", Sub(dialog) ChooseFile(dialog, IO.Path.Combine(Folder, "verbs.txt")))
        Reply(DialogResult.OK)
        RunProgram(
            Sub()
                Assert.Equal(elsewhere, SettingsLines(10))
                Search("table")
                Assert.Equal({"Substantiv: Tisch (m)"}, Meanings())
                ' Pointing at the missing original makes SearchDB ask again. Picking verbs.txt is
                ' refused, so it returns False.
                Global.Talletro.en.Variables.strDataPath = Folder & "\TalletroDB.sdf"
                Assert.False(Global.Talletro.en.Subs.SearchDB())
                Dim variables = {Global.Talletro.en.Variables.strMsgBoxShowDB, Global.Talletro.en.Variables.strMsgBoxWrongDBSelected}
                Assert.Equal({variables(0), variables(0), variables(1)}, Messages)
            End Sub, freshFolder:=False)
    End Sub

    <Fact>
    Public Sub MissingDatabaseIsAskedForInTheLanguageOfTheSettings()
        Dim elsewhere As String = FreshFolderWithTheDatabaseElsewhere()
        ' The settings name English before the start, so the missing-database message is in
        ' English rather than the German default.
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "settings.txt"), {"button", "simple", "0,75", "english", "tree", "blue", "symbols", "beige", "EnGe", "yes", Folder & "\TalletroDB.sdf"})
        Reply(DialogResult.OK)
        WhenShown("DialogForm", Sub(dialog) ChooseFile(dialog, elsewhere))
        RunProgram(Sub() Assert.Equal({"Database not found! Please enter the correct location of the database!"}, Messages), freshFolder:=False)
    End Sub

    Private Shared Function FreshFolderWithTheDatabaseElsewhere() As String
        ' The target is a fixed temporary path, and any old copy is deleted first because
        ' File.Move fails when the target exists.
        Dim elsewhere As String = IO.Path.Combine(IO.Path.GetTempPath(), "talletro-db", "TalletroDB.sdf")
        MakeFreshFolder()
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(elsewhere))
        IO.File.Delete(elsewhere)
        IO.File.Move(IO.Path.Combine(Folder, "TalletroDB.sdf"), elsewhere)
        Return elsewhere
    End Function

    ''' <summary>Types the path into the file dialog's name box and presses Open.</summary>
    Private Shared Sub ChooseFile(ByVal dialog As Form, ByVal path As String)
        ' The name box is the ComboBox of exactly that type whose text already ends with ".sdf";
        ' combo boxes of derived types are skipped.
        dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.GetType() Is GetType(ComboBox) AndAlso box.Text.EndsWith(".sdf")).Text = path
        ' The Open button is found by its text.
        dialog.Controls.OfType(Of Button)().First(Function(button) button.Text = "Open").PerformClick()
    End Sub

    <Fact>
    Public Sub InfoShowsTheProgramBox()
        Reply(DialogResult.OK)
        RunProgram(Sub() Forms.Talletro.mmiInfo.PerformClick())
        ' The Info box is a single message starting with the program name and version.
        Assert.StartsWith("Talletro: Version 2.0", Messages.Single())
    End Sub

    <Fact>
    Public Sub QuitFromTheFileMenuClosesTheProgram()
        RunProgram(
            Sub()
                ' Quit is offered both in the main File menu and in the context menu.
                Assert.Contains(Forms.Talletro.mmiClose, Forms.Talletro.mmiFile.MenuItems.Cast(Of MenuItem))
                Assert.Contains(Forms.Talletro.cmiClose, Forms.Talletro.ctmFile.MenuItems.Cast(Of MenuItem))
                Forms.Talletro.mmiClose.PerformClick()
                ' Either disposing or just hiding the form is accepted; the tray icon is checked
                ' as hidden too.
                Assert.True(Forms.Talletro.IsDisposed OrElse Not Forms.Talletro.Visible)
                Assert.False(Forms.Talletro.ntfBackground.Visible)
            End Sub)
    End Sub
End Class
