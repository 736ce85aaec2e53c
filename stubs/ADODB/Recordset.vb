' Stand-in for the ADODB COM library, running on SQLite: Recordset, Fields and Field.
' All rows are loaded at Open, so RecordCount is the true count and no read lock is kept.
' A recordset opened on "select * from <table> ..." is updatable: its rows carry their SQLite rowid.
Imports System.Linq
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB
    Public Class Recordset
        Private Class Row
            Public Id As Long
            Public Values() As Object
        End Class

        Private Const NoCurrent As String = "Either BOF or EOF is True, or the current record has been deleted."
        Private Conn As Connection
        Private Table As String
        Private Names As New List(Of String)
        Private Kinds As New List(Of TypeCode)
        Private Rows As New List(Of Row)
        Private Pos As Integer
        Private IsOpen As Boolean
        Private Edit() As Object            ' values of the row being edited or added; Nothing when no edit is pending
        Private Adding As Boolean
        Private Changed As New List(Of Integer)
        Private Deleted As Boolean          ' the current row was deleted; it stays current until the next move

        ''' <summary>
        ''' Source is Jet SQL or a Command (then its CommandText and Parameters, and its ActiveConnection
        ''' unless a Connection is passed). Cursor and lock types make no difference here.
        ''' </summary>
        Public Sub Open(Source As Object, Optional ActiveConnection As Object = Nothing, Optional CursorType As Object = Nothing,
                        Optional LockType As Object = Nothing, Optional Options As Object = Nothing)
            If IsOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim Sql As String, Values As IList(Of Object) = New List(Of Object), n As Integer
            Dim Cmd As Command = TryCast(Source, Command)
            Conn = TryCast(ActiveConnection, Connection)
            If Cmd IsNot Nothing Then
                Sql = Cmd.CommandText
                Values = Cmd.Parameters.Values()
                If Conn Is Nothing Then Conn = Cmd.ActiveConnection
            Else
                Sql = CStr(Source)
            End If
            If Conn Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Sql = Jet.Translate(Sql, n)
            Dim m As Match = Regex.Match(Sql, "^\s*select\s+\*\s+from\s+(\w+)\s*((where|order)\b.*)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Table = If(m.Success, m.Groups(1).Value, Nothing)
            If Table IsNot Nothing Then Sql = Regex.Replace(Sql, "^\s*select\s+\*", "select rowid, *", RegexOptions.IgnoreCase)
            Names.Clear()
            Kinds.Clear()
            Rows.Clear()
            Using c As SqliteCommand = Conn.NewCommand(Sql, Values, n), r As SqliteDataReader = c.ExecuteReader()
                For i As Integer = If(Table Is Nothing, 0, 1) To r.FieldCount - 1
                    Names.Add(r.GetName(i))
                    Kinds.Add(Jet.Kind(r.GetDataTypeName(i)))
                Next
                While r.Read()
                    Rows.Add(ReadRow(r))
                End While
            End Using
            Pos = 0
            IsOpen = True
        End Sub

        Private Function ReadRow(r As SqliteDataReader) As Row
            Dim First As Integer = If(Table Is Nothing, 0, 1)
            Dim Result As New Row With {.Values = New Object(r.FieldCount - First - 1) {}}
            If First = 1 Then Result.Id = r.GetInt64(0)
            For i As Integer = First To r.FieldCount - 1
                Result.Values(i - First) = Jet.FromDb(r.GetValue(i), r.GetDataTypeName(i) <> "")
            Next
            Return Result
        End Function

        Public Sub Close()
            IsOpen = False
            Edit = Nothing
            Adding = False
            Deleted = False
            Changed.Clear()
            Rows.Clear()
            Names.Clear()
            Kinds.Clear()
            Conn = Nothing
        End Sub

        ''' <summary>1 (adStateOpen) while open, else 0.</summary>
        Public ReadOnly Property State As Integer
            Get
                Return If(IsOpen, 1, 0)
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return Rows.Count - If(Deleted, 1, 0)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Edit Is Nothing AndAlso Pos >= Rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return Edit Is Nothing AndAlso (Rows.Count = 0 OrElse Pos < 0)
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return New Field(Me, Ordinal(Index))
            End Get
        End Property

        Public Sub MoveFirst()
            Settle()
            If Rows.Count = 0 Then Throw New InvalidOperationException(NoCurrent)
            Pos = 0
        End Sub

        Public Sub MoveLast()
            Settle()
            If Rows.Count = 0 Then Throw New InvalidOperationException(NoCurrent)
            Pos = Rows.Count - 1
        End Sub

        Public Sub MoveNext()
            ' After a Delete the next row has already moved up into the current position.
            If Settle() Then Return
            If EOF Then Throw New InvalidOperationException(NoCurrent)
            Pos += 1
        End Sub

        Public Sub MovePrevious()
            Settle()
            If BOF Then Throw New InvalidOperationException(NoCurrent)
            Pos -= 1
        End Sub

        Public Sub AddNew()
            Settle()
            If Table Is Nothing Then Throw New InvalidOperationException("The recordset is not updatable.")
            Edit = Enumerable.Repeat(Of Object)(DBNull.Value, Names.Count).ToArray()
            Adding = True
        End Sub

        ''' <summary>Writes the pending edit or new row; with nothing pending it does nothing.</summary>
        Public Sub Update()
            If Edit Is Nothing Then Return
            Dim Cols As String() = Changed.Select(Function(c) """" & Names(c) & """").ToArray()
            Dim Values As List(Of Object) = Changed.Select(Function(c) Edit(c)).ToList()
            Dim Marks As String() = Enumerable.Range(0, Cols.Length).Select(Function(i) "@p" & i).ToArray()
            If Adding Then
                Conn.Exec(If(Cols.Length = 0, "INSERT INTO """ & Table & """ DEFAULT VALUES",
                    "INSERT INTO """ & Table & """ (" & String.Join(", ", Cols) & ") VALUES (" & String.Join(", ", Marks) & ")"), Values)
                ' The new row is read back (with its defaults) and becomes the current row.
                Using c As SqliteCommand = Conn.NewCommand("SELECT rowid, * FROM """ & Table & """ WHERE rowid = last_insert_rowid()"), r As SqliteDataReader = c.ExecuteReader()
                    r.Read()
                    Rows.Add(ReadRow(r))
                End Using
                Pos = Rows.Count - 1
            ElseIf Cols.Length > 0 Then
                Values.Add(Rows(Pos).Id)
                Conn.Exec("UPDATE """ & Table & """ SET " & String.Join(", ", Cols.Select(Function(c, i) c & " = " & Marks(i))) &
                          " WHERE rowid = @p" & Cols.Length, Values)
                Rows(Pos).Values = Edit
            End If
            Edit = Nothing
            Adding = False
            Changed.Clear()
        End Sub

        ''' <summary>Deletes the current row at once; it stays current (unreadable) until the next move.</summary>
        Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            Edit = Nothing
            Adding = False
            Changed.Clear()
            CheckCurrent()
            If Table Is Nothing Then Throw New InvalidOperationException("The recordset is not updatable.")
            Conn.Exec("DELETE FROM """ & Table & """ WHERE rowid = @p0", New Object() {Rows(Pos).Id})
            Deleted = True
        End Sub

        ''' <summary>A second recordset on the same rows, with its own position.</summary>
        Public Function Clone(Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified) As Recordset
            Return DirectCast(MemberwiseClone(), Recordset)
        End Function

        ' Before a move: saves a pending edit (as ADO does) and drops a deleted current row.
        ' Returns True when a deleted row was dropped.
        Private Function Settle() As Boolean
            If Edit IsNot Nothing Then Update()
            If Not Deleted Then Return False
            Rows.RemoveAt(Pos)
            Deleted = False
            Return True
        End Function

        Private Sub CheckCurrent()
            If Deleted OrElse Pos < 0 OrElse Pos >= Rows.Count Then Throw New InvalidOperationException(NoCurrent)
        End Sub

        Friend Function Ordinal(Index As Object) As Integer
            Dim i As Integer
            If TypeOf Index Is String Then
                i = Names.FindIndex(Function(n) String.Equals(n, CStr(Index), StringComparison.OrdinalIgnoreCase))
            Else
                i = CInt(Index)
            End If
            If i < 0 OrElse i >= Names.Count Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(Index))
            Return i
        End Function

        Friend Function GetValue(Col As Integer) As Object
            If Edit IsNot Nothing Then Return Edit(Col)
            CheckCurrent()
            Return Rows(Pos).Values(Col)
        End Function

        Friend Sub SetValue(Col As Integer, Value As Object)
            If Edit Is Nothing Then
                CheckCurrent()
                Edit = DirectCast(Rows(Pos).Values.Clone(), Object())
            End If
            Edit(Col) = Jet.Coerce(Value, Kinds(Col))
            If Not Changed.Contains(Col) Then Changed.Add(Col)
        End Sub
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

    Public Class Fields
        Private ReadOnly Rs As Recordset

        Friend Sub New(Rs As Recordset)
            Me.Rs = Rs
        End Sub

        ''' <summary>A field by name (case-insensitive) or ordinal.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return New Field(Rs, Rs.Ordinal(Index))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly Rs As Recordset
        Private ReadOnly Col As Integer

        Friend Sub New(Rs As Recordset, Col As Integer)
            Me.Rs = Rs
            Me.Col = Col
        End Sub

        Public Property Value As Object
            Get
                Return Rs.GetValue(Col)
            End Get
            Set(Value As Object)
                Rs.SetValue(Col, Value)
            End Set
        End Property
    End Class
End Namespace
