' Stand-in for System.Data.OleDb with the Jet / ACE providers on .mdb files: Mono's OleDb throws
' NotImplementedException already in New OleDbConnection, and Jet and ACE are Windows-only. It
' holds the classes and members the program calls and hands the work on to SQLite through
' Mono.Data.Sqlite. The Data Source of the connection string is the database file (an SQLite file
' made from the schema that ships with the program; \ in its path is read as /); a missing file is
' an error, as with Access. Statements are sent as Jet takes them: ? and @name markers are bound by
' position, SELECT [DISTINCT] TOP n becomes LIMIT n, DELETE * FROM becomes DELETE FROM, date
' literals and names are written as SQLite takes them, and every
' statement (INSERT, UPDATE and DELETE too) runs through OleDbDataAdapter.Fill.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Inherits System.ComponentModel.Component

        Public Property ConnectionString As String = ""
        Friend Sqlite As SqliteConnection

        Public Sub Open()
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim lsFile As String = Regex.Match(ConnectionString, "Data Source\s*=\s*(.*?)\s*(;|$)", RegexOptions.IgnoreCase).Groups(1).Value.Replace("\", "/")
            If Not IO.File.Exists(lsFile) Then Throw New IO.FileNotFoundException("Could not find file '" & lsFile & "'.", lsFile)
            Dim loConnection As New SqliteConnection("Data Source=" & lsFile & ";FailIfMissing=True")
            loConnection.Open()
            Sqlite = loConnection
        End Sub

        Public Sub Close()
            If Sqlite Is Nothing Then Exit Sub
            Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim loParameter As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(loParameter)
            Return loParameter
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>The statement in SQLite's words, its markers numbered @p0, @p1, ... in order.</summary>
        Friend Function SqliteText() As String
            Dim liNr As Integer = 0
            ' String literals are matched first and kept; only markers outside them are numbered. A
            ' Jet date literal #yyyy-mm-dd# becomes text, [table.column] two names, and a column
            ' after its table is quoted, as SQLite reserves some names Jet allows there (order).
            Dim lsSql As String = Regex.Replace(CommandText, "'(?:[^']|'')*'|\?|@\w+|#(\d{4}-\d{2}-\d{2})#|\[(\w+)\.(\w+)\]|(?<=[A-Za-z_\]])\.([A-Za-z_]\w*)",
                Function(m As Match) As String
                    If m.Value.StartsWith("'") Then Return m.Value
                    If m.Groups(1).Success Then Return "'" & m.Groups(1).Value & "'"
                    If m.Groups(2).Success Then Return "[" & m.Groups(2).Value & "].[" & m.Groups(3).Value & "]"
                    If m.Groups(4).Success Then Return ".""" & m.Groups(4).Value & """"
                    liNr += 1
                    Return "@p" & (liNr - 1)
                End Function)
            lsSql = Regex.Replace(lsSql, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim loTop As Match = Regex.Match(lsSql, "^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            If loTop.Success Then
                lsSql = loTop.Groups(1).Value & lsSql.Substring(loTop.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & loTop.Groups(2).Value
            End If
            Return lsSql
        End Function
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' Runs the command; the rows it returns, if any, become a table of the DataSet. A closed
        ''' connection is opened for the command and closed again, as ADO.NET adapters do. A column
        ''' that SQLite names "name:1" within a join is named "name", as Jet names it.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet) As Integer
            If SelectCommand.Connection Is Nothing Then Throw New InvalidOperationException("Fill: SelectCommand.Connection property has not been initialized.")
            Dim lbOpen As Boolean = SelectCommand.Connection.Sqlite Is Nothing
            If lbOpen Then SelectCommand.Connection.Open()
            Try
                Using loCommand As New SqliteCommand(SelectCommand.SqliteText(), SelectCommand.Connection.Sqlite)
                    For liNr As Integer = 0 To SelectCommand.Parameters.Count - 1
                        loCommand.Parameters.AddWithValue("@p" & liNr, SelectCommand.Parameters(liNr).Value)
                    Next
                    Using loAdapter As New SqliteDataAdapter(loCommand)
                        Fill = loAdapter.Fill(dataSet)
                    End Using
                End Using
            Finally
                If lbOpen Then SelectCommand.Connection.Close()
            End Try
            For Each loTable As DataTable In dataSet.Tables
                For Each loColumn As DataColumn In loTable.Columns
                    Dim lsNaam As String = Regex.Replace(loColumn.ColumnName, ":\d+$", "")
                    If Not loTable.Columns.Contains(lsNaam) Then loColumn.ColumnName = lsNaam
                Next
            Next
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The program makes one per adapter but never asks it for statements.</summary>
    Public Class OleDbCommandBuilder
        Public Sub New(ByVal adapter As OleDbDataAdapter)
        End Sub
    End Class
End Namespace
