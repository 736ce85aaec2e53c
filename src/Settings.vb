Imports ADODB

''' <summary>
''' The current user's options, kept in table Settings as one row per user and Name with the
''' value in TBoolean, TString, TInteger or TDecimal, and the values the pickers and entry forms
''' hand to each other during a session.
''' </summary>
Public Module Settings

    ' Persisted options. A user with no rows keeps these defaults.
    Public AutoRefresh As Boolean = True
    Public Enable3D As Boolean = False
    Public ShowAsCurr As Boolean = False
    Public ExcludeZeros As Boolean = True
    Public SaveInSIFolder As Boolean = False
    Public SIFolder As String = ""
    Public SaveInSOFolder As Boolean = False
    Public SOFolder As String = ""
    Public AutoOrderNo As Boolean = True
    Public AutoInvoiceNo As Boolean = True
    Public ShowInfo As Boolean = True
    Public StatusBar As Boolean = True
    Public ToolBar As Boolean = True
    Public VersionUpdate As Boolean = True
    ''' <summary>
    ''' Decimals and ExpandLevel are stored in TInteger, the text options in TString.
    ''' </summary>
    Public Decimals As Integer = 2
    Public ExpandLevel As Integer = 1
    Public ReportNumAlignment As String = "Right"
    Public ChartType As String = "Pie"
    ''' <summary>
    ''' Colours are kept as ARGB integers so they fit TInteger. For example, White.ToArgb is -1 (all
    ''' four bytes 255), and Color.FromArgb turns the number back into the colour.
    ''' </summary>
    Public Level1Color As Integer = Color.SteelBlue.ToArgb
    Public Level1FontColor As Integer = Color.White.ToArgb
    Public Level2Color As Integer = Color.LightSteelBlue.ToArgb
    Public Level2FontColor As Integer = Color.Black.ToArgb
    Public Level3Color As Integer = Color.Gainsboro.ToArgb
    Public Level3FontColor As Integer = Color.Black.ToArgb
    Public Level4Color As Integer = Color.White.ToArgb
    Public Level4FontColor As Integer = Color.Black.ToArgb
    Public PLCalcColor As Integer = Color.LightGray.ToArgb
    Public PLCalcFontColor As Integer = Color.Black.ToArgb

    ' Session values passed between the pickers and the forms that open them.
    Public SearchTxt As String = ""
    ''' <summary>
    ''' These session values are neither read by GetSettings nor written by SaveSettings. SearchTxt,
    ''' for one, is read once by the document list and then emptied.
    ''' </summary>
    Public FromAccSelection As Boolean
    Public ShowAccID As Boolean = True
    Public CreateNewfromAccSelect As Boolean
    Public NewfromAccSelect As Object
    Public FromForm As Object
    Public Back1 As String = ""
    Public Dir As String

    ''' <summary>
    ''' Loads the template user 'Default' rows, then the current user's rows over them, so an option
    ''' the user has no row for takes the template's value (or, without one, the default above).
    ''' </summary>
    Public Sub GetSettings()
        On Error Resume Next
        Dim CN As New Connection
        Dim RS As New Recordset

        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        ' The pass order matters: rows read later overwrite earlier ones, so the user's own rows
        ' win over 'Default'.
        For Each User In {"Default", Username & ""}
            ' A new Command is made for each pass because Parameters only appends. A reused
            ' command would still bind its first parameter, 'Default', to the single ? marker.
            Dim CMD As New Command
            CMD.ActiveConnection = CN
            CMD.CommandText = "select * from Settings where Settings.UserName = ?"
            CMD.Parameters.Append(CMD.CreateParameter("UserName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, User))
            RS.Open(CMD, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            Do While RS.RecordCount > 0 And RS.EOF = False
                ' All three value columns are read for every row, but only the one matching Name
                ' is used; TDecimal is never read. The assignments below convert from Object at
                ' run time, so a Null in the used column makes that assignment fail. On Error
                ' Resume Next then skips it and the earlier value stays.
                Dim B As Object = RS.Fields("TBoolean").Value, S As Object = RS.Fields("TString").Value, I As Object = RS.Fields("TInteger").Value
                ' LCase makes the match case-insensitive, so a row named "ShowInfo" sets ShowInfo.
                ' Names not listed are ignored.
                Select Case LCase(RS.Fields("Name").Value)
                    Case "autorefresh" : AutoRefresh = B
                    Case "enable3d" : Enable3D = B
                    Case "showascurr" : ShowAsCurr = B
                    Case "excludezeros" : ExcludeZeros = B
                    Case "saveinsifolder" : SaveInSIFolder = B
                    ' Appending "" turns a Null TString into an empty path.
                    Case "sifolder" : SIFolder = S & ""
                    Case "saveinsofolder" : SaveInSOFolder = B
                    Case "sofolder" : SOFolder = S & ""
                    Case "autoorderno" : AutoOrderNo = B
                    Case "autoinvoiceno" : AutoInvoiceNo = B
                    Case "showinfo" : ShowInfo = B
                    Case "statusbar" : StatusBar = B
                    Case "toolbar" : ToolBar = B
                    Case "versionupdate" : VersionUpdate = B
                    Case "decimals" : Decimals = I
                    Case "expandlevel" : ExpandLevel = I
                    Case "reportnumalignment" : ReportNumAlignment = S
                    Case "charttype" : ChartType = S
                    Case "level1color" : Level1Color = I
                    Case "level1fontcolor" : Level1FontColor = I
                    Case "level2color" : Level2Color = I
                    Case "level2fontcolor" : Level2FontColor = I
                    Case "level3color" : Level3Color = I
                    Case "level3fontcolor" : Level3FontColor = I
                    Case "level4color" : Level4Color = I
                    Case "level4fontcolor" : Level4FontColor = I
                    Case "plcalccolor" : PLCalcColor = I
                    Case "plcalcfontcolor" : PLCalcFontColor = I
                End Select
                RS.MoveNext()
            Loop
            ' Closing here lets the same Recordset be opened again for the next user's pass.
            RS.Close()
        Next
        CN.Close()
    End Sub

    ''' <summary>
    ''' Writes one option of a user: the row of that user and Name is updated, or added.
    ''' </summary>
    Public Sub SaveSettings(ByVal UserName As String, ByVal Name As String, ByVal TBoolean As Boolean, ByVal TString As String, ByVal TInteger As Integer, ByVal TDecimal As Decimal)
        On Error Resume Next
        Dim CN As New Connection
        Dim RS As New Recordset
        Dim CMD As New Command

        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        CMD.ActiveConnection = CN
        CMD.CommandText = "select * from Settings where Settings.UserName = ? and Settings.Name = ?"
        CMD.Parameters.Append(CMD.CreateParameter("UserName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, UserName & ""))
        CMD.Parameters.Append(CMD.CreateParameter("Name", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, Name & ""))
        RS.Open(CMD, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' With no row for this user and Name, one is added with both keys; otherwise the first row
        ' found is changed.
        If RS.RecordCount = 0 Then
            RS.AddNew()
            RS.Fields("UserName").Value = UserName & ""
            RS.Fields("Name").Value = Name
        End If
        ' All four value columns are written each time, so callers pass the value that matters and
        ' placeholders for the rest. For example, SaveSettings(Username, "ShowInfo", False, "", 0,
        ' 0) stores TBoolean False, an empty TString and zeros. GetSettings reads only the column
        ' that matches the Name.
        RS.Fields("TBoolean").Value = TBoolean
        RS.Fields("TString").Value = TString
        RS.Fields("TInteger").Value = TInteger
        RS.Fields("TDecimal").Value = TDecimal
        ' Update writes either the new row or the changed one.
        RS.Update()
        RS.Close()
        CN.Close()
    End Sub

End Module
