Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Runs the program in the test process as it runs itself: its forms are the default instances
''' its modules use (one set per thread, so each test starts a fresh program on its own thread),
''' started in a fresh folder beside the exe. The dialogs a path raises are answered by steps the
''' test queues beforehand.
''' </summary>
Friend Module Harness
    Friend ReadOnly Property Forms As Global.Talletro.en.My.MyProject.MyForms
        Get
            Return Global.Talletro.en.My.MyProject.Forms
        End Get
    End Property

    Friend ReadOnly Property Folder As String = IO.Path.GetDirectoryName(New Uri(GetType(Harness).Assembly.CodeBase).LocalPath)

    Private ReadOnly steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly Unexpected As New List(Of String)

    ''' <summary>Runs body on a new STA thread with the program started in a fresh folder (and in the given culture).</summary>
    Friend Sub RunProgram(ByVal body As Action, Optional ByVal freshFolder As Boolean = True, Optional ByVal culture As String = Nothing)
        Dim failure As Exception = Nothing
        Dim thread As New Thread(
            Sub()
                If culture IsNot Nothing Then Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
                Dim tmrSteps As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler tmrSteps.Tick, AddressOf RunStep
                tmrSteps.Start()
                Try
                    If freshFolder Then MakeFreshFolder()
                    Forms.Talletro.Show()
                    Pump(100)
                    body()
                Catch ex As Exception
                    failure = ex
                Finally
                    tmrSteps.Stop()
                    For Each form As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                        form.Dispose()
                    Next
                End Try
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        If Not thread.Join(60000) Then
            Throw New TimeoutException("The program did not come back; steps left: " & steps.Count & ", messages: " & String.Join(" | ", Messages.Concat(Unexpected)) &
                                       ", open: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(form) form.GetType().Name)))
        End If
        Dim pending As Integer = steps.Count
        steps.Clear()
        Dim shown As String = String.Join(" | ", Unexpected)
        Unexpected.Clear()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString())
        Assert.Equal("", shown)
        Assert.Equal(0, pending)
    End Sub

    Friend ReadOnly Property SettingsLines As String()
        Get
            Return IO.File.ReadAllLines(IO.Path.Combine(Folder, "settings.txt"))
        End Get
    End Property

    Friend Sub MakeFreshFolder()
        For Each name As String In {"settings.txt", "RemWords.txt", "urls.txt", "key.txt", "nosqlb", "sqlce_wince", "TalletroDB.sdf"}
            IO.File.Delete(IO.Path.Combine(Folder, name))
        Next
        For Each key As String() In {New String() {"WinSYSrun", "59x3"}, New String() {"IExploreCE", "3CE"}}
            Try
                DeleteSetting(key(0), key(1))
            Catch
            End Try
        Next
        MakeDatabase(IO.Path.Combine(Folder, "TalletroDB.sdf"))
        Messages.Clear()
        ' What a new process of the program starts with.
        Global.Talletro.en.Variables.intNumberOfSearches = 0
        Global.Talletro.en.Variables.blLoadVerbs = True
    End Sub

    ''' <summary>Does what a control does on a click, a key or a tick: calls its protected On... method.</summary>
    Friend Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

    Friend Sub ClickToolbar(ByVal button As ToolBarButton)
        button.Pushed = True
        Raise(button.Parent, "OnButtonClick", New ToolBarButtonClickEventArgs(button))
    End Sub

    Friend Function Texts(ByVal items As IEnumerable) As String()
        Return items.Cast(Of Object).Select(Function(item) If(TypeOf item Is TreeNode, CType(item, TreeNode).Text, item.ToString())).ToArray()
    End Function

    ''' <summary>A database made from the program's TalletroDB.sql.</summary>
    Friend Sub MakeDatabase(ByVal path As String)
        Using connection As New SqliteConnection("Data Source=" & path)
            connection.Open()
            Using command As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(Folder, "TalletroDB.sql")), connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Friend Function Query(ByVal sql As String, Optional ByVal database As String = Nothing) As List(Of String)
        Dim rows As New List(Of String)
        Using connection As New SqliteConnection("Data Source=" & If(database, IO.Path.Combine(Folder, "TalletroDB.sdf")))
            connection.Open()
            Using reader As SqliteDataReader = New SqliteCommand(sql, connection).ExecuteReader()
                While reader.Read()
                    Dim fields(reader.FieldCount - 1) As Object
                    reader.GetValues(fields)
                    rows.Add(String.Join("|", fields))
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>When a form of this type is the newest open one, runs the action on it.</summary>
    Friend Sub WhenShown(ByVal typeName As String, ByVal action As Action(Of Form))
        steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(typeName, action))
    End Sub

    ''' <summary>Answers the next message box with the button of this result; its text is kept in Messages.</summary>
    Friend Sub Reply(ByVal result As DialogResult)
        WhenShown("MessageBoxForm",
            Sub(box)
                Messages.Add(CStr(Field(box, "msgbox_text")))
                CType(Field(box, "buttons"), Button()).First(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = result.ToString()).PerformClick()
            End Sub)
    End Sub

    Private Function Field(ByVal box As Form, ByVal name As String) As Object
        Return box.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
    End Function

    Private Sub RunStep(ByVal sender As Object, ByVal e As EventArgs)
        Dim newest As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
        If newest Is Nothing Then Exit Sub
        If steps.Count > 0 AndAlso newest.GetType().Name = steps.Peek().Key Then
            ' Run from the message queue, not inside this tick, so that a dialog it opens has its own loop.
            Dim action As Action(Of Form) = steps.Dequeue().Value
            newest.BeginInvoke(New Action(Sub()
                                              Try
                                                  action(newest)
                                              Catch ex As Exception
                                                  Unexpected.Add(ex.ToString())
                                              End Try
                                          End Sub))
        ElseIf newest.GetType().Name = "MessageBoxForm" Then
            ' A message the test did not expect: it is kept for the failure and closed.
            Unexpected.Add(CStr(Field(newest, "msgbox_text")))
            newest.Close()
        End If
    End Sub

    Friend Sub Search(ByVal word As String)
        Forms.Talletro.txtSearch.Text = word
        Forms.Talletro.btnSearch.PerformClick()
        Pump(200)
    End Sub

    ''' <summary>The tree of meanings, a line a word class: "class: meaning, meaning".</summary>
    Friend Function Meanings() As String()
        Return Forms.Talletro.trvMean.Nodes.Cast(Of TreeNode).Select(Function(node) node.Text & ": " & String.Join(", ", Texts(node.Nodes))).ToArray()
    End Function

    ''' <summary>Lets the program's timers and messages run for the given time.</summary>
    Friend Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub
End Module
