' Stand-in for the ADODB COM library, running on SQLite: Connection. Each ADODB Connection has its
' own SQLite connection on the file named by the Jet connection string.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB
    Public Class Connection
        Private Db As SqliteConnection
        Private InTrans As Boolean

        ''' <summary>A Jet connection string; only Data Source is used (the password is ignored).</summary>
        Public Property ConnectionString As String

        ''' <summary>1 (adStateOpen) while open, else 0.</summary>
        Public ReadOnly Property State As Integer
            Get
                Return If(Db Is Nothing, 0, 1)
            End Get
        End Property

        Public Sub Open()
            If Db IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim Source As String = Regex.Match(If(ConnectionString, ""), "data source\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            ' WAL lets other connections read the committed rows while this one writes. A statement
            ' that finds the file locked by another writer retries for up to 10 s (Default Timeout).
            Dim c As New SqliteConnection("Data Source=" & FilePath(Source) & ";FailIfMissing=True;Journal Mode=WAL;Default Timeout=10")
            c.Open()
            Db = c
        End Sub

        Public Sub Close()
            If InTrans Then RollbackTrans()
            If Db IsNot Nothing Then Db.Close()
            Db = Nothing
        End Sub

        Public Sub BeginTrans()
            Exec("BEGIN")
            InTrans = True
        End Sub

        Public Sub CommitTrans()
            Exec("COMMIT")
            InTrans = False
        End Sub

        ''' <summary>Without a pending transaction this does nothing (error handlers call it anyway).</summary>
        Public Sub RollbackTrans()
            If Not InTrans Then Return
            InTrans = False
            Exec("ROLLBACK")
        End Sub

        ''' <summary>
        ''' Runs Jet SQL. Jet's "Select * INTO T In ''[MS Access;...;DATABASE=path] FROM S" copies
        ''' table S, with its declared columns, into a new table T in the database file at path.
        ''' </summary>
        Public Sub Execute(CommandText As String)
            Dim m As Match = Regex.Match(CommandText, "^\s*select\s+\*\s+into\s+(\w+)\s+in\s+''\s*\[[^\]]*?database=([^\];]*)[^\]]*\]\s*from\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then
                Run(CommandText, New List(Of Object))
                Return
            End If
            Dim Create As String
            Using c As SqliteCommand = NewCommand("select sql from sqlite_master where type = 'table' and name = @p0 collate nocase", New Object() {m.Groups(3).Value})
                Create = CStr(c.ExecuteScalar())
            End Using
            Create = Regex.Replace(Create, "^\s*create\s+table\s+(""[^""]+""|\w+)", "CREATE TABLE copyto.""" & m.Groups(1).Value & """", RegexOptions.IgnoreCase)
            Exec("ATTACH DATABASE @p0 AS copyto", New Object() {FilePath(m.Groups(2).Value)})
            Try
                Exec(Create)
                Exec("INSERT INTO copyto.""" & m.Groups(1).Value & """ SELECT * FROM """ & m.Groups(3).Value & """")
            Finally
                Exec("DETACH DATABASE copyto")
            End Try
        End Sub

        ''' <summary>Translates and runs Jet SQL that returns no rows, binding Values to its ? markers.</summary>
        Friend Sub Run(Sql As String, Values As IList(Of Object))
            Dim n As Integer
            Sql = Jet.Translate(Sql, n)
            If Sql <> "" Then Exec(Sql, Values, n)
        End Sub

        Friend Sub Exec(Sql As String, Optional Values As IList(Of Object) = Nothing, Optional Count As Integer = -1)
            Using c As SqliteCommand = NewCommand(Sql, Values, Count)
                c.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>A command on this connection with the first Count of Values bound to @p0, @p1, ...</summary>
        Friend Function NewCommand(Sql As String, Optional Values As IList(Of Object) = Nothing, Optional Count As Integer = -1) As SqliteCommand
            If Db Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Dim Cmd As SqliteCommand = Db.CreateCommand()
            Cmd.CommandText = Sql
            If Values IsNot Nothing Then
                If Count < 0 Then Count = Values.Count
                For i As Integer = 0 To Count - 1
                    Cmd.Parameters.Add(New SqliteParameter("@p" & i, Jet.ToDb(Values(i))))
                Next
            End If
            Return Cmd
        End Function

        ' "C:\x\ETARDB\\ELLEVIO.mdb" style paths: backslashes become "/" and doubled separators one.
        Private Shared Function FilePath(Source As String) As String
            Return Regex.Replace(Source.Trim().Replace("\"c, "/"c), "/{2,}", "/")
        End Function
    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class
End Namespace
