' Stand-in for the ADODB COM library, running on SQLite: Command, Parameters and Parameter.
' Parameters bind by position to the ? markers of CommandText.
Imports System.Linq

Namespace ADODB
    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String
        Public Property CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Public ReadOnly Property Parameters As New Parameters

        Public Function CreateParameter(Optional Name As String = "", Optional Type As DataTypeEnum = DataTypeEnum.adVarWChar,
                                        Optional Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                        Optional Size As Integer = 0, Optional Value As Object = Nothing) As Parameter
            Return New Parameter With {.Type = Type, .Value = Value}
        End Function

        ''' <summary>Runs CommandText (no rows returned) on ActiveConnection.</summary>
        Public Sub Execute()
            ActiveConnection.Run(CommandText, Parameters.Values())
        End Sub
    End Class

    Public Class Parameters
        Private ReadOnly Items As New List(Of Parameter)

        Public Sub Append(Item As Object)
            Items.Add(DirectCast(Item, Parameter))
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                Return Items(CInt(Index))
            End Get
        End Property

        Friend Function Values() As IList(Of Object)
            Return Items.Select(Function(p) p.Bound()).ToList()
        End Function
    End Class

    Public Class Parameter
        Friend Type As DataTypeEnum
        Public Property Value As Object

        ''' <summary>
        ''' The value to bind: adDate and Date values go in as stored dates (text parsed with the current
        ''' culture); adVarWChar values as text, as ADO converts them.
        ''' </summary>
        Friend Function Bound() As Object
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return DBNull.Value
            If Type = DataTypeEnum.adDate OrElse TypeOf Value Is Date Then Return Jet.Coerce(Value, TypeCode.DateTime)
            Return CStr(Value)
        End Function
    End Class
End Namespace
