Imports Talletro.en

''' <summary>Search, meanings, direction, translate, history.</summary>
Public Class LookupTests
    ''' <summary>
    ''' Read anew from the calling thread's Forms, so it is the main form of the running test's
    ''' program.
    ''' </summary>
    Private Shared ReadOnly Property Main As Global.Talletro.en.Talletro
        Get
            Return Forms.Talletro
        End Get
    End Property

    <Fact>
    Public Sub GoSearchesPrefixAndSelectsTheFirstWord()
        ' MakeFreshFolder resets the search count to 0, so the first search makes it 1. Enter
        ' (character 13) in the box, raised through OnKeyPress, searches too and counts as the
        ' second.
        RunProgram(
            Sub()
                Search("hou")
                ' The prefix match lists house and household; the first is selected, and that
                ' alone fills in the meanings of house.
                Assert.Equal({"house", "household"}, Texts(Main.lbWords.Items))
                Assert.Equal({"Substantiv: Haus (n), Gebäude (n)"}, Meanings())
                Assert.Equal(1, Variables.intNumberOfSearches)
                Main.txtSearch.Text = "table"
                Raise(Main.txtSearch, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                Assert.Equal({"Substantiv: Tisch (m)"}, Meanings())
                Assert.Equal(2, Variables.intNumberOfSearches)
            End Sub)
    End Sub

    <Fact>
    Public Sub AutomaticSearchRunsAfterTheTypingPause()
        RunProgram(
            Sub()
                ' The method is set straight in Variables. In auto mode, typed text starts
                ' tmrSearch (750 ms) and nothing is searched at once; the 2000 ms of pumping leave
                ' time for the tick.
                Variables.strSearchMethod = "auto"
                Main.txtSearch.Text = "big"
                Assert.Equal(750, Main.tmrSearch.Interval)
                Assert.Empty(Main.lbWords.Items)
                Pump(2000)
                Assert.Equal({"big"}, Texts(Main.lbWords.Items))
                ' In button mode the same pause runs no search, so the list still holds big after
                ' 1200 ms.
                Variables.strSearchMethod = "button"
                Main.txtSearch.Text = "fast"
                Pump(1200)
                Assert.Equal({"big"}, Texts(Main.lbWords.Items))
            End Sub)
    End Sub

    <Fact>
    Public Sub WordOfTheOtherLanguageIsFoundInTheSecondPass()
        RunProgram(
            Sub()
                ' Tisch has no English hit, so a second pass in the other direction finds it. That
                ' pass switches the direction, the menu check and the toolbar image (4 for GeEn)
                ' along with it.
                Search("Tisch")
                Assert.Equal({"Tisch (m)"}, Texts(Main.lbWords.Items))
                Assert.Equal("GeEn", Variables.strDirectionOfTranslation)
                Assert.True(Main.mmiDicGeEn.Checked)
                Assert.Equal(4, Main.tlbbLanguage.ImageIndex)
                Assert.Equal({"Substantiv: table"}, Meanings())
                ' A word found in neither direction shows the no-hit line in a disabled list. The
                ' direction stays where the last pass set it.
                Search("xyzzy")
                Assert.Equal({"Leider keine Treffer..."}, Texts(Main.lbWords.Items))
                Assert.False(Main.lbWords.Enabled)
                Assert.Equal("GeEn", Variables.strDirectionOfTranslation)
            End Sub)
    End Sub

    <Fact>
    Public Sub NoHitInExtendedOrGlobalModeShowsTheLineAtOnce()
        RunProgram(
            Sub()
                ' In extended mode there is no second pass: the no-hit line comes at once and the
                ' direction stays EnGe.
                Forms.Options.rbtnTXTextended.Checked = True
                Search("Tisch")
                Assert.Equal({"Leider keine Treffer..."}, Texts(Main.lbWords.Items))
                Assert.Equal("EnGe", Variables.strDirectionOfTranslation)
            End Sub)
    End Sub

    <Fact>
    Public Sub ModesFindExactPrefixInnerWordsAndAnywhere()
        RunProgram(
            Sub()
                ' In the starting mode, 'go' and 'wit' give only words that begin with them.
                ' Extended adds words where the text starts an inner word (sports car), and global
                ' adds words holding it anywhere inside (scar).
                Search("go")
                Assert.Equal({"go"}, Texts(Main.lbWords.Items))
                Search("wit")
                Assert.Equal({"with", "without"}, Texts(Main.lbWords.Items))
                Forms.Options.rbtnTXTextended.Checked = True
                Search("car")
                Assert.Equal({"car", "car park", "carriage", "sports car"}, Texts(Main.lbWords.Items))
                Search("go")
                Assert.Equal({"go"}, Texts(Main.lbWords.Items))
                Forms.Options.rbtnTXTglobal.Checked = True
                Search("car")
                Assert.Equal({"car", "car park", "carriage", "scar", "sports car"}, Texts(Main.lbWords.Items))
            End Sub)
    End Sub

    <Fact>
    Public Sub StoredCodesAreDecodedAndTypedCharactersEncoded()
        RunProgram(
            Sub()
                ' it's is stored with a code for the apostrophe, and it is found and shown
                ' decoded. Read as LIKE wildcards, '_ou%' would match house, so the empty result
                ' shows that a typed _ and % reach the query coded.
                Search("it's")
                Assert.Equal({"it's"}, Texts(Main.lbWords.Items))
                Assert.Equal({"Phrase: es ist"}, Meanings())
                Search("_ou%")
                Assert.Equal({"Leider keine Treffer..."}, Texts(Main.lbWords.Items))
            End Sub)
    End Sub

    <Fact>
    Public Sub MeaningsShowAsTreeListAndEnumeration()
        RunProgram(
            Sub()
                Search("light")
                Assert.Equal({"Substantiv: Licht (n)", "Adjektiv: leicht"}, Meanings())
                ' In tree mode the class nodes are drawn blue.
                Assert.Equal(Color.Blue, Main.trvMean.Nodes(0).ForeColor)
                SetDisplayMode("list")
                Search("light")
                ' In list mode the meanings go into lbMean, and lblPOSlbMean shows the class of
                ' the selected one: first by default, then following the selection. For fast, the
                ' two classes are joined with '; '.
                Assert.Equal({"Licht (n)", "leicht"}, Texts(Main.lbMean.Items))
                Assert.Equal("Substantiv", Main.lblPOSlbMean.Text)
                Main.lbMean.SelectedIndex = 1
                Assert.Equal("Adjektiv", Main.lblPOSlbMean.Text)
                Search("fast")
                Assert.Equal("Adjektiv; Adverb", Main.lblPOSlbMean.Text)
                SetDisplayMode("enumeration")
                Search("car")
                ' Enumeration joins all meanings, with their genders, in one text.
                Assert.Equal("Auto (n); Wagen (m)", Main.txtMean.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub GermanNounsCarryTheirGenderInBothDirections()
        RunProgram(
            Sub()
                ' Nouns carry their gender (f, n, pl) among the meanings in EnGe and in the word
                ' list in GeEn; a verb such as gehen shows none.
                Search("bank")
                Assert.Equal({"Substantiv: Bank (f), Ufer (n)"}, Meanings())
                Search("people")
                Assert.Equal({"Substantiv: Leute (pl)"}, Meanings())
                Main.mmiDicGeEn.PerformClick()
                Search("Bank")
                Assert.Equal({"Bank (f)"}, Texts(Main.lbWords.Items))
                Assert.Equal({"Substantiv: bank, bench"}, Meanings())
                Search("Leute")
                Assert.Equal({"Leute (pl)"}, Texts(Main.lbWords.Items))
                Search("gehen")
                Assert.Equal({"Verb: go, walk"}, Meanings())
            End Sub)
    End Sub

    <Fact>
    Public Sub DirectionChangesFromMenuContextMenuAndToolbarAndSearchesAgain()
        RunProgram(
            Sub()
                ' Tür is found by the second pass, so the direction is GeEn before the menu
                ' switches it. Each switch searches the box's text again, and only the first item
                ' is checked after it.
                Search("Tür")
                Main.mmiDicEnGe.PerformClick()
                Assert.Equal({"Leider keine Treffer..."}, Texts(Main.lbWords.Items).Take(1).ToArray())
                Main.cmiDicGeEn.PerformClick()
                Assert.Equal({"Tür (f)"}, Texts(Main.lbWords.Items))
                Assert.True(Main.cmiDicGeEn.Checked)
                ' The text is set without a search. The second toolbar click, back to GeEn,
                ' searches it, and the image index follows the direction: 3 for EnGe, 4 for GeEn.
                Main.txtSearch.Text = "schnell"
                ClickToolbar(Main.tlbbLanguage)
                Assert.Equal("EnGe", Variables.strDirectionOfTranslation)
                Assert.Equal(3, Main.tlbbLanguage.ImageIndex)
                ClickToolbar(Main.tlbbLanguage)
                Assert.Equal("GeEn", Variables.strDirectionOfTranslation)
                Assert.Equal({"schnell"}, Texts(Main.lbWords.Items))
                Assert.Equal({"Adjektiv: fast, quick", "Adverb: fast"}, Meanings())
            End Sub)
    End Sub

    <Fact>
    Public Sub MeaningIsTranslatedBackFromItsContextMenu()
        RunProgram(
            Sub()
                Search("table")
                Main.trvMean.SelectedNode = Main.trvMean.Nodes(0).Nodes(0)
                ' OnPopup is raised by hand because no menu is shown. It names the selected
                ' meaning in the item's text, and the click searches that meaning in the other
                ' direction.
                Raise(Main.ctmSearchWord, "OnPopup", EventArgs.Empty)
                Assert.Equal("'Tisch' übersetzen", Main.cmiSearchWord.Text)
                Main.cmiSearchWord.PerformClick()
                Pump(200)
                Assert.Equal("GeEn", Variables.strDirectionOfTranslation)
                Assert.Equal({"Tisch (m)"}, Texts(Main.lbWords.Items))
                ' In list mode, with no meaning picked by the test, the same item takes Tisch's
                ' meaning, table, back to EnGe.
                SetDisplayMode("list")
                Search("Tisch")
                Main.cmiSearchWord.PerformClick()
                Pump(200)
                Assert.Equal("EnGe", Variables.strDirectionOfTranslation)
                Assert.Equal({"table"}, Texts(Main.lbWords.Items))
            End Sub)
    End Sub

    <Fact>
    Public Sub BackAndForwardStepThroughTheHistoryInTheirDirection()
        RunProgram(
            Sub()
                Search("table")
                Search("Haus")
                Search("car")
                ' Each history entry carries its direction as ?e? or ?g? before the word.
                Assert.Equal({"?e?table", "?g?Haus", "?e?car"}, Texts(Main.lbOldWords.Items))
                ' Each step is given 1500 ms to load the word, direction and list of its entry. At
                ' the oldest entry, Back is disabled.
                ClickToolbar(Main.tlbbBack)
                Pump(1500)
                Assert.Equal("Haus", Main.txtSearch.Text)
                Assert.Equal("GeEn", Variables.strDirectionOfTranslation)
                Assert.Equal({"Haus (n)", "Haushalt (m)"}, Texts(Main.lbWords.Items))
                ClickToolbar(Main.tlbbBack)
                Pump(1500)
                Assert.Equal("table", Main.txtSearch.Text)
                Assert.Equal("EnGe", Variables.strDirectionOfTranslation)
                Assert.False(Main.tlbbBack.Enabled)
                ClickToolbar(Main.tlbbForward)
                Pump(1500)
                Assert.Equal("Haus", Main.txtSearch.Text)
                ' Stepping back and forward adds nothing to the history.
                Assert.Equal({"?e?table", "?g?Haus", "?e?car"}, Texts(Main.lbOldWords.Items))
                ' Raising the tick of tmrRemWords writes the history to RemWords.txt, which is
                ' read after RunProgram, once the program thread has ended.
                Raise(Main.tmrRemWords, "OnTick", EventArgs.Empty)
            End Sub)
        Assert.Equal({"?e?table", "?g?Haus", "?e?car"}, IO.File.ReadAllLines(IO.Path.Combine(Folder, "RemWords.txt")))
    End Sub

    <Fact>
    Public Sub HistoryKeepsTwentyWordsAndMovesARepeatedOneToTheEnd()
        RunProgram(
            Sub()
                Search("car")
                ' The 21 words go straight into lbWords, so selecting each one alone records it.
                ' Car plus w1 to w21 make 22 entries; the limit of 20 drops car and w1, leaving w2
                ' as the oldest.
                For index As Integer = 1 To 21
                    Main.lbWords.Items.Add("w" & index)
                    Main.lbWords.SelectedIndex = Main.lbWords.Items.Count - 1
                Next
                Assert.Equal(20, Main.lbOldWords.Items.Count)
                Assert.Equal("?e?w2", Main.lbOldWords.Items(0))
                ' Selecting w5 again moves its entry to the end without adding a second copy, so
                ' the count stays 20.
                Main.lbWords.SelectedIndex = Main.lbWords.Items.IndexOf("w5")
                Assert.Equal("?e?w5", Main.lbOldWords.Items(19))
                Assert.Equal(20, Main.lbOldWords.Items.Count)
            End Sub)
    End Sub

    ''' <summary>
    ''' Switches how the meanings are shown (tree, list or enumeration) for the searches that
    ''' follow.
    ''' </summary>
    Private Shared Sub SetDisplayMode(ByVal mode As String)
        Subs.SetDisplayMode(mode)
    End Sub
End Class
