Imports Talletro.en

''' <summary>Adding, editing and deleting an entry.</summary>
Public Class EditTests
    ''' <summary>
    ''' Read anew on each use from Forms, which gives the default instances of the calling thread,
    ''' so it has to be used inside a step or a RunProgram body, where it is the dialog of that
    ''' test's program.
    ''' </summary>
    Private Shared ReadOnly Property Edit As Global.Talletro.en.EditAdd
        Get
            Return Forms.EditAdd
        End Get
    End Property

    ''' <summary>
    ''' Steps are queued in the order their forms appear: first this dialog, then the message box
    ''' its OK raises. RunProgram fails if a step is left over or a message box shows that no Reply
    ''' expects.
    ''' </summary>
    <Fact>
    Public Sub NewEntryIsStoredOneRowAMeaningAndFoundInBothDirections()
        WhenShown("EditAdd",
            Sub(dialog)
                ' The apostrophe is stored coded as <+>, as the first assertion shows, while the
                ' meanings show it decoded again.
                Edit.txtEditWord.Text = "rock'n'roll"
                Variables.txtEditMean(0).Text = "Rock"
                Variables.cmbEditPOS(0).Text = "Substantiv (m)"
                Variables.txtEditMean(1).Text = "rocken"
                Variables.cmbEditPOS(1).Text = "Verb"
                Variables.txtEditMean(2).Text = "50%_^"
                Variables.cmbEditPOS(2).Text = "Sonstiges"
                Edit.miEditOk.PerformClick()
            End Sub)
        Reply(DialogResult.Yes)
        RunProgram(
            Sub()
                Forms.Talletro.mmiAddEntry.PerformClick()
                ' One row per meaning, each with the coded word. Classes become codes (Substantiv
                ' (m) gives 2m, Verb gives 1, Sonstiges gives 99), and '50%_^' is stored as
                ' 50<-><.><..>, one code for each of %, _ and ^ in turn.
                Assert.Equal({"rock<+>n<+>roll|Rock|2m", "rock<+>n<+>roll|rocken|1", "rock<+>n<+>roll|50<-><.><..>|99"}, Query("SELECT En, Ge, P FROM EnGe WHERE En LIKE 'rock%'"))
                Search("rock'n'roll")
                ' The tree groups the meanings by class and puts the gender after the noun, and
                ' all codes come back as typed.
                Assert.Equal({"Substantiv: Rock (m)", "Verb: rocken", "Sonstiges: 50%_^"}, Meanings())
                Forms.Talletro.mmiDicGeEn.PerformClick()
                ' The German side finds the English word too, decoded and under the class of that
                ' row.
                Search("rocken")
                Assert.Equal({"Verb: rock'n'roll"}, Meanings())
            End Sub)
    End Sub

    ''' <summary>
    ''' A refused OK leaves the dialog open, so each following EditAdd step runs on the same form
    ''' with the values typed before. The three messages arrive in the order of the checks: empty
    ''' word, missing class, missing direction.
    ''' </summary>
    <Fact>
    Public Sub AddRefusesAnEmptyWordAMeaningWithoutClassAndNoDirectionAndCancelSavesNothing()
        WhenShown("EditAdd", Sub(dialog) Edit.miEditOk.PerformClick())
        Reply(DialogResult.OK)
        WhenShown("EditAdd",
            Sub(dialog)
                Edit.txtEditWord.Text = "ship"
                Variables.txtEditMean(0).Text = "Schiff"
                Edit.miEditOk.PerformClick()
            End Sub)
        Reply(DialogResult.OK)
        WhenShown("EditAdd",
            Sub(dialog)
                Variables.cmbEditPOS(0).Text = "Substantiv (n)"
                ' Word, meaning and class are now valid, so only the missing direction is refused.
                Edit.cmbEditAddDirection.SelectedIndex = -1
                Edit.miEditOk.PerformClick()
            End Sub)
        Reply(DialogResult.OK)
        ' No Reply is queued here, because Cancel closes the dialog without a question; any
        ' message box would fail the test as unexpected.
        WhenShown("EditAdd", Sub(dialog) Edit.miEditCancel.PerformClick())
        RunProgram(
            Sub()
                Forms.Talletro.mmiAddEntry.PerformClick()
                Assert.Equal({Variables.strMsgboxNoEmptyEntry, Variables.strMsgBoxEditAddPOSText, Variables.strMsgBoxEditAddNoDirectionText}, Messages)
                Assert.False(Edit.Visible)
                Assert.Empty(Query("SELECT En FROM EnGe WHERE En = 'ship'"))
            End Sub)
    End Sub

    ''' <summary>
    ''' The close box on the empty form gets the same refusal as OK does. Once the form is filled,
    ''' OK and the close box both ask the save question: Cancel keeps the dialog and its text, and
    ''' No closes it without saving.
    ''' </summary>
    <Fact>
    Public Sub AddKeepsItsInputWhenRefusedOrCancelledAlsoFromTheCloseBoxAndNoSavesNothing()
        Dim kept As New List(Of String)
        WhenShown("EditAdd", Sub(dialog) dialog.Close())
        Reply(DialogResult.OK)
        WhenShown("EditAdd",
            Sub(dialog)
                Edit.txtEditWord.Text = "ship"
                Variables.txtEditMean(0).Text = "Schiff"
                Variables.cmbEditPOS(0).Text = "Substantiv (n)"
                Edit.miEditOk.PerformClick()
            End Sub)
        Reply(DialogResult.Cancel)
        WhenShown("EditAdd", Sub(dialog) dialog.Close())
        Reply(DialogResult.Cancel)
        WhenShown("EditAdd",
            Sub(dialog)
                ' This is read after two cancelled questions, so it proves that the typed word and
                ' meaning survived them.
                kept.Add(Edit.txtEditWord.Text & "|" & Variables.txtEditMean(0).Text)
                Edit.miEditOk.PerformClick()
            End Sub)
        Reply(DialogResult.No)
        RunProgram(
            Sub()
                Forms.Talletro.mmiAddEntry.PerformClick()
                Dim question As String = Variables.strMsgBoxEditAddSaveNewEntryText
                Assert.Equal({Variables.strMsgboxNoEmptyEntry, question, question, question}, Messages)
                Assert.Equal({"ship|Schiff"}, kept)
                Assert.False(Edit.Visible)
                Assert.Empty(Query("SELECT En FROM EnGe WHERE En = 'ship'"))
            End Sub)
    End Sub

    ''' <summary>
    ''' On an existing entry, a meaning with an empty class is refused even from the close box. The
    ''' later questions ask about saving changes rather than about a new entry.
    ''' </summary>
    <Fact>
    Public Sub EditKeepsItsInputWhenRefusedOrCancelledAndNoFromTheCloseBoxChangesNothing()
        Dim kept As New List(Of String)
        WhenShown("EditAdd",
            Sub(dialog)
                Variables.txtEditMean(1).Text = "Karre"
                Variables.cmbEditPOS(1).Text = ""
                dialog.Close()
            End Sub)
        Reply(DialogResult.OK)
        WhenShown("EditAdd",
            Sub(dialog)
                Variables.cmbEditPOS(1).Text = "Substantiv (f)"
                Edit.miEditOk.PerformClick()
            End Sub)
        Reply(DialogResult.Cancel)
        WhenShown("EditAdd",
            Sub(dialog)
                kept.Add(Variables.txtEditMean(1).Text & "|" & Variables.cmbEditPOS(1).Text)
                dialog.Close()
            End Sub)
        Reply(DialogResult.No)
        RunProgram(
            Sub()
                Search("car")
                Forms.Talletro.mmiEditEntry.PerformClick()
                Dim question As String = Variables.strMsgBoxEditAddSaveChangesText
                Assert.Equal({Variables.strMsgBoxEditAddPOSText, question, question}, Messages)
                Assert.Equal({"Karre|Substantiv (f)"}, kept)
                Assert.False(Edit.Visible)
                ' The rows are as they were before the dialog: Wagen was neither replaced by Karre
                ' nor given class f.
                Assert.Equal({"car|Auto|2n", "car|Wagen|2m"}, Query("SELECT En, Ge, P FROM EnGe WHERE En = 'car' ORDER BY Ge"))
            End Sub)
    End Sub

    <Fact>
    Public Sub EditShowsTheMeaningsAndReplacesThem()
        Dim shown As String() = Nothing
        WhenShown("EditAdd",
            Sub(dialog)
                ' Read at opening: the slots are filled in the order of the stored rows, here Auto
                ' then Wagen. Each class is shown in full (2n as Substantiv (n)), and the next
                ' slot is left empty.
                shown = {Edit.txtEditWord.Text, Variables.txtEditMean(0).Text, Variables.cmbEditPOS(0).Text, Variables.txtEditMean(1).Text, Variables.cmbEditPOS(1).Text, Variables.txtEditMean(2).Text}
                Variables.txtEditMean(1).Text = "Karre"
                Edit.miEditOk.PerformClick()
            End Sub)
        Reply(DialogResult.Yes)
        RunProgram(
            Sub()
                Search("car")
                Forms.Talletro.mmiEditEntry.PerformClick()
                Assert.Equal({"car", "Auto", "Substantiv (n)", "Wagen", "Substantiv (m)", ""}, shown)
                ' Only the edited slot changed, and Karre keeps the class of Wagen's slot, 2m.
                Assert.Equal({"car|Auto|2n", "car|Karre|2m"}, Query("SELECT En, Ge, P FROM EnGe WHERE En = 'car'"))
                ' A new search is needed to show the stored state; both nouns now share one class
                ' line.
                Search("car")
                Forms.Talletro.lbWords.SelectedItem = "car"
                Assert.Equal({"Substantiv: Auto (n), Karre (m)"}, Meanings())
            End Sub)
    End Sub

    <Fact>
    Public Sub EditInListModeKeepsTheOtherMeaningsAndTouchesNoOtherWord()
        ' In list mode the edit starts from the meaning picked in lbMean. Saving it unchanged must
        ' keep car's other meaning, Auto, and leave carriage untouched, although carriage also
        ' means Wagen.
        WhenShown("EditAdd", Sub(dialog) Edit.miEditOk.PerformClick())
        Reply(DialogResult.Yes)
        RunProgram(
            Sub()
                Subs.SetDisplayMode("list")
                Search("car")
                Forms.Talletro.lbMean.SelectedIndex = Forms.Talletro.lbMean.Items.IndexOf("Wagen (m)")
                Forms.Talletro.mmiEditEntry.PerformClick()
                Assert.Equal({"car|Auto|2n", "car|Wagen|2m"}, Query("SELECT En, Ge, P FROM EnGe WHERE En = 'car' ORDER BY Ge"))
                Assert.Equal({"carriage|Kutsche|2f", "carriage|Wagen|2m"}, Query("SELECT En, Ge, P FROM EnGe WHERE En = 'carriage' ORDER BY Ge"))
            End Sub)
    End Sub

    <Fact>
    Public Sub EditRefusesMoreThanFiftyMeanings()
        Reply(DialogResult.OK)
        Reply(DialogResult.OK)
        RunProgram(
            Sub()
                ' The recursive query inserts 51 rows for 'many' (viele1 to viele51), and the one
                ' below inserts 102 for 'more'. Both words are refused before the dialog opens,
                ' from the main menu and from the context menu, so only the two message boxes are
                ' answered.
                Query("WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 51) INSERT INTO EnGe (En, Ge, P) SELECT 'many', 'viele' || i, '3' FROM n")
                Search("many")
                Forms.Talletro.mmiEditEntry.PerformClick()
                Query("WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 102) INSERT INTO EnGe (En, Ge, P) SELECT 'more', 'mehr' || i, '3' FROM n")
                Search("more")
                Forms.Talletro.cmiEditEntry.PerformClick()
                Assert.Equal({Variables.strMsgboxToManyMeans, Variables.strMsgboxToManyMeans}, Messages)
                Assert.False(Edit.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesEveryRowOfTheWordAndItsHistoryEntryAfterTheQuestion()
        ' The first question is answered No, which leaves both rows of car. The Yes, given in the
        ' German direction, deletes every row whose German side is Wagen, here those of car and
        ' carriage, together with the ?g? history entry, and it empties the word list.
        Reply(DialogResult.No)
        Reply(DialogResult.Yes)
        RunProgram(
            Sub()
                Search("car")
                Forms.Talletro.mmiDeleteEntry.PerformClick()
                Assert.Equal(2, Query("SELECT En FROM EnGe WHERE En = 'car'").Count)
                Forms.Talletro.mmiDicGeEn.PerformClick()
                Search("Wagen")
                Assert.Contains("?g?Wagen", Texts(Forms.Talletro.lbOldWords.Items))
                Forms.Talletro.mmiDeleteEntry.PerformClick()
                Assert.Equal({Variables.strMsgBoxDeleteEntryText, Variables.strMsgBoxDeleteEntryText}, Messages)
                Assert.Empty(Query("SELECT En FROM EnGe WHERE Ge = 'Wagen'"))
                Assert.DoesNotContain("?g?Wagen", Texts(Forms.Talletro.lbOldWords.Items))
                Assert.Empty(Forms.Talletro.lbWords.Items)
            End Sub)
    End Sub
End Class
