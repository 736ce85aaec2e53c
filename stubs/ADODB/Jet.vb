' Stand-in for the ADODB COM library, running on SQLite: turns the program's Jet SQL into SQLite
' SQL and converts values between the Jet column types and what SQLite stores.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace ADODB
    Friend Module Jet
        ' Dates are stored as text in this form, so text comparison orders them as dates.
        Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        Private ReadOnly Opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        ''' <summary>
        ''' Rewrites the Jet-only syntax outside string literals and numbers the ? markers @p0, @p1, ...
        ''' in order. Count returns how many markers there were. An ALTER COLUMN (Jet only) gives "".
        ''' </summary>
        Friend Function Translate(Sql As String, ByRef Count As Integer) As String
            Count = 0
            If Regex.IsMatch(Sql, "^\s*alter\s+table\s+\S+\s+alter\s+column\b", Opts) Then Return ""
            Dim n As Integer = 0
            Dim Parts() As String = Regex.Split(Sql, "('(?:[^']|'')*')")
            For i As Integer = 0 To Parts.Length - 1 Step 2
                Dim s As String = Parts(i)
                s = Regex.Replace(s, "\bdelete\s+\*\s+from\b", "DELETE FROM", Opts)
                ' #2025/01/31#, #2025.01.31#, #2025-01-31# and # 2025/01/31# are all Jet date literals.
                s = Regex.Replace(s, "#\s*(\d{4})\s*[/.-]\s*(\d{1,2})\s*[/.-]\s*(\d{1,2})\s*#",
                                  Function(m) String.Format("'{0}-{1:00}-{2:00} 00:00:00'", m.Groups(1).Value, CInt(m.Groups(2).Value), CInt(m.Groups(3).Value)))
                s = Regex.Replace(s, "\bmonth\s*\(([^()]*)\)", "CAST(strftime('%m',$1) AS INTEGER)", Opts)
                ' Index is a keyword in SQLite: COA.Index becomes COA."Index".
                s = Regex.Replace(s, "\.index\b", ".""Index""", Opts)
                s = Regex.Replace(s, "\?", Function(m)
                                               n += 1
                                               Return "@p" & (n - 1)
                                           End Function)
                Parts(i) = s
            Next
            Count = n
            Return String.Concat(Parts)
        End Function

        ''' <summary>The .NET type that a declared column type stands for (Empty when there is none).</summary>
        Friend Function Kind(DeclaredType As String) As TypeCode
            Dim t As String = If(DeclaredType, "").ToUpperInvariant()
            If t.Contains("CHAR") OrElse t.Contains("TEXT") OrElse t.Contains("MEMO") OrElse t.Contains("CLOB") Then Return TypeCode.String
            If t.Contains("BOOL") Then Return TypeCode.Boolean
            If t.Contains("DATE") OrElse t.Contains("TIME") Then Return TypeCode.DateTime
            If t.Contains("CURRENCY") OrElse t.Contains("DEC") OrElse t.Contains("NUMERIC") Then Return TypeCode.Decimal
            If t.Contains("SMALLINT") Then Return TypeCode.Int16
            If t.Contains("INT") Then Return TypeCode.Int32
            If t.Contains("REAL") OrElse t.Contains("DOUB") OrElse t.Contains("FLOA") Then Return TypeCode.Double
            Return TypeCode.Empty
        End Function

        ''' <summary>
        ''' Converts a value written through Field.Value to the column's type, as ADO does: text from
        ''' text boxes is parsed with the current culture ("1,234.50", "31/01/2025 10:15:00").
        ''' Nothing and DBNull become NULL.
        ''' </summary>
        Friend Function Coerce(Value As Object, ColumnKind As TypeCode) As Object
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return DBNull.Value
            Select Case ColumnKind
                Case TypeCode.String : Return CStr(Value)
                Case TypeCode.Boolean : Return CBool(Value)
                Case TypeCode.Int16 : Return CShort(Value)
                Case TypeCode.Int32 : Return CInt(Value)
                Case TypeCode.Double : Return CDbl(Value)
                Case TypeCode.Decimal
                    If TypeOf Value Is String Then Return Math.Round(Decimal.Parse(CStr(Value), NumberStyles.Any, CultureInfo.CurrentCulture), 4)
                    Return Math.Round(CDec(Value), 4)
                Case TypeCode.DateTime
                    Dim d As Date = CDate(Value)
                    Return d.AddTicks(-(d.Ticks Mod TimeSpan.TicksPerSecond))
            End Select
            Return Value
        End Function

        ''' <summary>The form in which a value is bound for SQLite.</summary>
        Friend Function ToDb(Value As Object) As Object
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return DBNull.Value
            If TypeOf Value Is Date Then Return CDate(Value).ToString(DateFormat, CultureInfo.InvariantCulture)
            If TypeOf Value Is Boolean Then Return If(CBool(Value), 1, 0)
            If TypeOf Value Is Decimal Then Return CDbl(Value)
            Return Value
        End Function

        ''' <summary>
        ''' Types a value read from SQLite. Declared columns come typed from Mono.Data.Sqlite; CURRENCY
        ''' is rounded to 4 places. Expressions (Sum, Max, Count) have no declared type: reals become
        ''' Decimal, integers Integer, and stored dates (Max of a date column) Date.
        ''' </summary>
        Friend Function FromDb(Value As Object, Declared As Boolean) As Object
            If TypeOf Value Is Decimal Then Return Math.Round(CDec(Value), 4)
            If Declared Then Return Value
            If TypeOf Value Is Double Then Return Math.Round(CDec(Value), 4)
            If TypeOf Value Is Long AndAlso CLng(Value) >= Integer.MinValue AndAlso CLng(Value) <= Integer.MaxValue Then Return CInt(Value)
            If TypeOf Value Is String AndAlso Regex.IsMatch(CStr(Value), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$") Then
                Return Date.ParseExact(CStr(Value), DateFormat, CultureInfo.InvariantCulture)
            End If
            Return Value
        End Function
    End Module
End Namespace
