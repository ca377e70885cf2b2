' Stand-in for System.Data.SqlServerCe (the SQL Server CE engine, which has no Linux build): the
' members the program calls, handing on to SQLite through Mono.Data.Sqlite.
Imports System.Collections.Generic
Imports System.Data
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Friend ReadOnly Inner As SqliteConnection
        Private ReadOnly strPath As String

        ''' <summary>
        ''' Takes the path from "Data Source='path'; LCID=...; Password='...'; ..."; its "\" become
        ''' this machine's separator before SQLite sees it.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            ' Only the quoted Data Source is used: LCID, Password and any other keys in the string
            ' are dropped, so SQLite opens the file without a password, unlike SQL Server CE,
            ' which applies it.
            Dim intStart As Integer = connectionString.IndexOf("'"c) + 1
            strPath = connectionString.Substring(intStart, connectionString.IndexOf("'"c, intStart) - intStart).Replace("\"c, Global.System.IO.Path.DirectorySeparatorChar)
            Inner = New SqliteConnection("Data Source=" & strPath)
        End Sub

        ''' <summary>Like SQL Server CE, opens an existing database file only.</summary>
        Public Sub Open()
            If Not Global.System.IO.File.Exists(strPath) Then
                Throw New Global.System.IO.FileNotFoundException("The database file cannot be found.", strPath)
            End If
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal parameterName As String, ByVal value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub
    End Class

    Public Class SqlCeCommand
        Public Property CommandText As String
        ''' <summary>
        ''' CommandType is kept but never handed to SQLite, so every command runs as text, unlike
        ''' SQL Server CE, which also runs TableDirect.
        ''' </summary>
        Public Property CommandType As CommandType
        Public Property Connection As SqlCeConnection
        Public ReadOnly Property Parameters As New List(Of SqlCeParameter)

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        Friend Function ToSqlite() As SqliteCommand
            Dim command As New SqliteCommand(CommandText, Connection.Inner)
            For Each parameter As SqlCeParameter In Parameters
                command.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
            Next
            Return command
        End Function
    End Class

    Public Class SqlCeDataAdapter
        Public ReadOnly Property SelectCommand As New SqlCeCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            SelectCommand.CommandText = selectCommandText
            SelectCommand.Connection = New SqlCeConnection(selectConnectionString)
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            SelectCommand.Connection.Open()
            Try
                Return New SqliteDataAdapter(SelectCommand.ToSqlite()).Fill(dataSet, srcTable)
            Finally
                SelectCommand.Connection.Close()
            End Try
        End Function
    End Class

End Namespace
