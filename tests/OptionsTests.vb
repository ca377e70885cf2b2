Imports Talletro.en

''' <summary>Irregular verbs, Options, moving the database, tray icon.</summary>
Public Class OptionsTests
    ''' <summary>
    ''' Shorthand for the Options form held by Forms, so that the dialog handlers below can set its
    ''' controls directly.
    ''' </summary>
    Private Shared ReadOnly Property Opt As Global.Talletro.en.Options
        Get
            Return Forms.Options
        End Get
    End Property

    <Fact>
    Public Sub IrregularVerbsAreListedOnceWithTitlesInTheInterfaceLanguage()
        ' Both arrays are filled inside the dialog handler and checked later in the RunProgram
        ' body, so they stay Nothing if the verbs dialog never opens.
        Dim rows As String() = Nothing
        Dim titles As String() = Nothing
        WhenShown("verbs",
            Sub(dialog)
                ' Each row becomes its subitem texts joined with "|". For example, infinitive,
                ' past, participle and meaning give "go|went|gone|gehen", so one Contains check
                ' covers a whole row.
                rows = Forms.verbs.lvwVerbs.Items.Cast(Of ListViewItem).Select(Function(item) String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(field) field.Text))).ToArray()
                titles = Texts(Forms.verbs.lvwVerbs.Columns.Cast(Of ColumnHeader).Select(Function(column) column.Text))
                dialog.Close()
            End Sub)
        ' The second registration serves the second opening of the dialog, from the context menu
        ' item, and only closes it.
        WhenShown("verbs", Sub(dialog) dialog.Close())
        RunProgram(
            Sub()
                Forms.Talletro.mmiVerbs.PerformClick()
                Assert.Contains("go|went|gone|gehen", rows)
                ' Under the default German interface, the infinitive and meaning titles are German
                ' while the two tense columns keep English titles.
                Assert.Equal({"Infinitiv", "past tense", "past participle", "Bedeutung"}, titles)
                Forms.Talletro.cmiVerbs.PerformClick()
                ' Opening the list a second time leaves the row count unchanged, so the rows are
                ' not added twice.
                Assert.Equal(rows.Length, Forms.verbs.lvwVerbs.Items.Count)
                ' Switching to English retitles the columns that are already built, without
                ' reopening the dialog.
                Subs.SetDisplayLanguage("En")
                Assert.Equal("infinitive", Forms.verbs.lvwVerbs.Columns(0).Text)
                Assert.Equal("Meaning", Forms.verbs.lvwVerbs.Columns(3).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub EverySettingIsAppliedAndSavedOnYesAndKeptOnNo()
        WhenShown("Options",
            Sub(dialog)
                Opt.cmbSearchMethod.SelectedIndex = 1
                ' The delay is typed with a comma as the decimal sign. Here 1,5 seconds is later
                ' checked as a 1500 ms tmrSearch interval.
                Opt.cmbDelay.Text = "1,5"
                Opt.rbtnTXTglobal.Checked = True
                Opt.cmbUserLanguage.SelectedIndex = 1
                Opt.rbtnList.Checked = True
                Opt.cmbNodesColor.SelectedIndex = 2
                Opt.cmbDesignMenu.SelectedIndex = 1
                Opt.cmbColorSurface.SelectedIndex = 3
                Opt.chbSymbol.Checked = False
                dialog.Close()
            End Sub)
        ' Messages.Skip(2) below shows that the first closing raised two message boxes; these two
        ' replies answer them.
        Reply(DialogResult.Yes)
        Reply(DialogResult.Yes)
        ' The second opening changes two settings and is answered No, so neither change may reach
        ' the main form or the file.
        WhenShown("Options",
            Sub(dialog)
                Opt.rbtnEnumeration.Checked = True
                Opt.cmbColorSurface.SelectedIndex = 1
                dialog.Close()
            End Sub)
        Reply(DialogResult.No)
        RunProgram(
            Sub()
                Dim main = Forms.Talletro
                main.mmiOptions.PerformClick()
                Dim saved As String() = SettingsLines
                ' The ten lines match the choices made above in this order: search method, text
                ' scope, delay, language, result view, node colour, menu design, surface colour,
                ' dictionary direction and tray icon.
                Assert.Equal({"auto", "global", "1,5", "english", "list", "purple", "both", "blue", "EnGe", "no"}, saved.Take(10).ToArray())
                ' Auto search hides the search button, and the 1,5 s delay becomes tmrSearch's
                ' interval.
                Assert.False(main.btnSearch.Visible)
                Assert.Equal(1500, main.tmrSearch.Interval)
                Assert.True(main.lbMean.Visible)
                Assert.Equal(Color.Purple, main.lblPOSlbMean.ForeColor)
                Assert.Same(main.mmMenu, main.Menu)
                ' Surface index 3 is saved as "blue" and paints the word list Aquamarine.
                Assert.Equal(Color.Aquamarine, main.lbWords.BackColor)
                Assert.False(main.ntfBackground.Visible)
                ' Choosing English retitles the menu, the no-results message and the edit form's
                ' label in one step.
                Assert.Equal({"File", "Sorry, no results...", "English"}, {main.mmiFile.Text, Variables.strNoResults1, Forms.EditAdd.lblEditWord.Text})
                main.cmiOptions.PerformClick()
                ' Skip(2) passes over the two messages answered Yes in the first round, so the No
                ' round added exactly the save question.
                Assert.Equal({Variables.strMsgBoxSaveSettings}, Messages.Skip(2).ToArray())
                ' After No, the file is unchanged, the list view stays, and the surface combo is
                ' back at the saved index 3 instead of the 1 picked.
                Assert.Equal(saved, SettingsLines)
                Assert.True(main.lbMean.Visible)
                Assert.Equal(3, Opt.cmbColorSurface.SelectedIndex)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExtendedSearchAskedForOnceFallsBackToSimpleAfterOneSearch()
        WhenShown("Options",
            Sub(dialog)
                Opt.rbtnTXTextended.Checked = True
                dialog.Close()
            End Sub)
        Reply(DialogResult.No)
        Reply(DialogResult.Yes)
        RunProgram(
            Sub()
                Forms.Talletro.mmiOptions.PerformClick()
                Assert.Equal("extended", SettingsLines(1))
                Search("car")
                ' In extended mode, "car" also finds compound entries such as "sports car".
                Assert.Contains("sports car", Texts(Forms.Talletro.lbWords.Items))
                ' After that single search the scope is back to simple, both in the file and in
                ' the Options form.
                Assert.Equal("simple", SettingsLines(1))
                Assert.True(Opt.rbtnTXTsimple.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseMovesToTheCardAndBackAndSearchAndDeleteGoOn()
        ' A temporary folder stands for the storage card. It is emptied first, so files left by
        ' earlier runs can't make the move checks pass.
        Dim card As String = IO.Path.Combine(IO.Path.GetTempPath(), "talletro-card")
        If IO.Directory.Exists(card) Then IO.Directory.Delete(card, True)
        IO.Directory.CreateDirectory(card)
        ' Setting STORAGE_CARDS makes this folder appear in the card selector. It is cleared in
        ' Finally so other tests see no card.
        Environment.SetEnvironmentVariable("STORAGE_CARDS", card)
        Dim offered As New List(Of String)
        WhenShown("Options",
            Sub(dialog)
                Opt.tbcOptions.SelectedTab = Opt.tbpData
                ' The check timer's tick is raised by hand, so the card list refreshes at once
                ' instead of waiting for the timer.
                Raise(Opt.tmrCheckStorageCards, "OnTick", EventArgs.Empty)
                offered.AddRange(Texts(Opt.cmbSelectStorageCard.Items))
                ' The dialog is not closed in this handler; the OK replies and the next
                ' registration handle what follows the move.
                Opt.btnMoveDB.PerformClick()
            End Sub)
        Reply(DialogResult.OK)
        Reply(DialogResult.OK)
        WhenShown("Options", Sub(dialog) dialog.Close())
        Reply(DialogResult.Yes)
        WhenShown("Options",
            Sub(dialog)
                Opt.tbcOptions.SelectedTab = Opt.tbpData
                Raise(Opt.tmrCheckStorageCards, "OnTick", EventArgs.Empty)
                offered.AddRange(Texts(Opt.cmbSelectStorageCard.Items))
                ' The selected text is recorded as well as the items, so the expected list also
                ' shows which entry is preselected once the database is on the card.
                offered.Add(Opt.cmbSelectStorageCard.Text)
                ' With chbDBFolder cleared, the database is moved directly to the root
                ' ("/TalletroDB.sdf") instead of into a TalletroDB subfolder.
                Opt.chbDBFolder.Checked = False
                Opt.btnMoveDB.PerformClick()
            End Sub)
        Reply(DialogResult.OK)
        Reply(DialogResult.OK)
        WhenShown("Options", Sub(dialog) dialog.Close())
        Try
            RunProgram(
                Sub()
                    Forms.Talletro.mmiOptions.PerformClick()
                    ' The first move put the file in a TalletroDB subfolder of the card and
                    ' removed the original from Folder.
                    Dim moved As String = IO.Path.Combine(card, "TalletroDB", "TalletroDB.sdf")
                    Assert.True(IO.File.Exists(moved))
                    Assert.False(IO.File.Exists(IO.Path.Combine(Folder, "TalletroDB.sdf")))
                    Assert.Equal(card & "\TalletroDB\TalletroDB.sdf", SettingsLines(10))
                    Search("car")
                    Assert.Equal({"Substantiv: Auto (n), Wagen (m)"}, Meanings())
                    Forms.Talletro.mmiDeleteEntry.PerformClick()
                    ' The delete acted on the moved file, which this query against it proves.
                    Assert.Empty(Query("SELECT En FROM EnGe WHERE En = 'car'", moved))
                    Forms.Talletro.mmiOptions.PerformClick()
                    ' The first opening offered the card; the second, with the database already on
                    ' the card, offered moving back to the device.
                    Assert.Equal({card, card, Variables.strMoveBackToDevice, Variables.strMoveBackToDevice}, offered)
                    Assert.True(IO.File.Exists("/TalletroDB.sdf"))
                    Assert.Equal("\TalletroDB.sdf", SettingsLines(10))
                    ' Searching still works after the move back, now reading the root file.
                    Search("house")
                    Assert.Equal({"Substantiv: Haus (n), Gebäude (n)"}, Meanings())
                End Sub)
        Finally
            Environment.SetEnvironmentVariable("STORAGE_CARDS", Nothing)
            ' The root file is removed so that no later test finds a database there.
            IO.File.Delete("/TalletroDB.sdf")
        End Try
    End Sub

    <Fact>
    Public Sub TrayIconFollowsItsOptionAndItsClickBringsBackTheOpenDialog()
        Dim shownWhileOptions As New List(Of Boolean)
        WhenShown("Options",
            Sub(dialog)
                ' Each raised click toggles the option while the dialog is still open. The icon is
                ' hidden after the first click and shown again after the second.
                Raise(Opt.chbSymbol, "OnClick", EventArgs.Empty)
                shownWhileOptions.Add(Forms.Talletro.ntfBackground.Visible)
                Raise(Opt.chbSymbol, "OnClick", EventArgs.Empty)
                shownWhileOptions.Add(Forms.Talletro.ntfBackground.Visible)
                ' A tray click while Options is open leaves the dialog visible, which is the third
                ' recorded value.
                ClickTray()
                shownWhileOptions.Add(dialog.Visible)
                dialog.Close()
            End Sub)
        Reply(DialogResult.No)
        RunProgram(
            Sub()
                Forms.Talletro.mmiOptions.PerformClick()
                Assert.Equal({False, True, True}, shownWhileOptions)
                Assert.True(Forms.Talletro.ntfBackground.Visible)
                ' With the main form hidden, a tray click shows it again and leaves inpTastatur
                ' enabled.
                Forms.Talletro.Hide()
                ClickTray()
                Assert.True(Forms.Talletro.Visible)
                Assert.True(Forms.Talletro.inpTastatur.Enabled)
            End Sub)
    End Sub

    ''' <summary>What a click on the tray icon does: the desktop's icon raises its Click.</summary>
    Private Shared Sub ClickTray()
        ' The private instance field _niTray is read by reflection. If GetField finds no such
        ' field it returns Nothing, and the GetValue call then throws a NullReferenceException.
        Dim tray As Object = Forms.Talletro.ntfBackground.GetType().GetField("_niTray", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Forms.Talletro.ntfBackground)
        Raise(tray, "OnClick", EventArgs.Empty)
    End Sub
End Class
