Imports ADODB

''' <summary>
''' Modal list of the Transactions table, filtered by the typed text. Opened from JE_Frm or GE_Frm
''' it lists that form's entries and loads the chosen one into it; with no FromForm (main window,
''' home screen) it lists every type and opens the chosen entry in the form its type names.
''' </summary>
Public Class DocList_Frm

    Public FromForm, FiscalYear As String
    Private FormLoaded As Boolean

    Private Sub DocList_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Main_Frm's search hands over a Trans_ID that it did not find.
        Search_Txt.Text = SearchTxt & ""
        SearchTxt = ""
        FormLoaded = True
        PopulateList()
        Me.ActiveControl = DG_List
    End Sub

    Private Sub PopulateList()
        On Error Resume Next
        Dim CN As New Connection, RS As New Recordset
        Dim SQL As String, i As Integer
        Dim Values As New List(Of String) From {"%" & Search_Txt.Text & "%", "%" & Search_Txt.Text & "%"}

        SQL = "select * from Transactions where (Transactions.Trans_ID like ? or Transactions.Trans_Desc like ?)"
        Select Case FromForm
            Case "JE_Frm" : SQL = SQL & " and Transactions.Type = 'JE'"
            Case "GE_Frm" : SQL = SQL & " and Transactions.Type = 'GE'"
        End Select
        If FiscalYear <> "" Then
            SQL = SQL & " and Transactions.Fiscal_Year = ?"
            Values.Add(FiscalYear)
        End If
        SQL = SQL & " order by Transactions.Trans_Date, Transactions.Trans_ID"

        DG_List.Rows.Clear()
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        Control_Frm.OpenWithParams(RS, CN, SQL, Values.ToArray())
        For i = 0 To RS.RecordCount - 1
            DG_List.Rows.Add(RS("Trans_ID").Value, RS("Type").Value, RS("Trans_Date").Value, RS("Trans_Desc").Value, RS("Amount").Value, RS("Created_By").Value, _
                             RS("Fiscal_Year").Value, RS("Trans_No").Value)
            RS.MoveNext()
        Next
        RS.Close()
        CN.Close()
    End Sub

    Private Sub ChooseDocument()
        On Error Resume Next
        If DG_List.CurrentRow Is Nothing Then Exit Sub
        Dim DocType As String = DG_List.CurrentRow.Cells("Trans_Type").Value & ""
        Dim Fiscal_Year As String = DG_List.CurrentRow.Cells("Fiscal_Year").Value & ""
        Dim Trans_No As Integer = DG_List.CurrentRow.Cells("Trans_No").Value

        Me.Close()
        OpenEntry(DocType, Fiscal_Year, Trans_No)
    End Sub

    ''' <summary>
    ''' Shows the entry form that DocType (JE, GE, SI, SO, RC, CM) names, on that entry. A form in
    ''' EditMode is not reloaded; it is only brought forward if the user says so (as
    ''' CashBalance_Frm.JumpToDoc).
    ''' </summary>
    Public Shared Sub OpenEntry(ByVal DocType As String, ByVal Fiscal_Year As String, ByVal Trans_No As Integer)
        On Error Resume Next
        Dim F As Object, FY_Cbx As ComboBox, No_Txt As TextBox
        Select Case DocType
            Case "JE" : F = JE_Frm : FY_Cbx = JE_Frm.FiscalYear_Cbx : No_Txt = JE_Frm.TransNo_Txt
            Case "GE" : F = GE_Frm : FY_Cbx = GE_Frm.FiscalYear_Cbx : No_Txt = GE_Frm.TransNo_Txt
            Case "SI" : F = SI_Frm : FY_Cbx = SI_Frm.FiscalYear_Cbx : No_Txt = SI_Frm.TransNo_Txt
            Case "SO" : F = SO_Frm : FY_Cbx = SO_Frm.FiscalYear_Cbx : No_Txt = SO_Frm.TransNo_Txt
            Case "RC" : F = RC_Frm : FY_Cbx = RC_Frm.FiscalYear_Cbx : No_Txt = RC_Frm.TransNo_Txt
            Case "CM" : F = CM_Frm : FY_Cbx = CM_Frm.FiscalYear_Cbx : No_Txt = CM_Frm.TransNo_Txt
            Case Else : Exit Sub
        End Select

        If F.EditMode Then
            If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, F.Text) = MsgBoxResult.Yes Then
                F.MdiParent = Main_Frm
                F.Show()
                F.Focus()
            End If
            Exit Sub
        End If
        F.MdiParent = Main_Frm
        F.Show()
        F.Focus()
        FY_Cbx.Text = Fiscal_Year
        No_Txt.Text = Trans_No
        F.TransNo = Trans_No
        F.FindEntry()
    End Sub

    Private Sub DocList_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The closed list is reused by the next caller, which may set nothing.
        FormLoaded = False
        FromForm = ""
        FiscalYear = ""
        Search_Txt.Text = ""
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ChooseDocument()
            Return True
        ElseIf keyData = Keys.Escape Then
            Me.Close()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Search_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Search_Txt.TextChanged
        If FormLoaded Then PopulateList()
    End Sub

    Private Sub DG_List_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_List.CellDoubleClick
        If e.RowIndex >= 0 Then ChooseDocument()
    End Sub

    Private Sub Ok_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Btm.Click
        ChooseDocument()
    End Sub

    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        Me.Close()
    End Sub

End Class
