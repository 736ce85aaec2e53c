' Fills the Desc drop-down column of the DG_Entry grid with item descriptions and keeps it in step
' with what users type. PopulateServiceDesc reads distinct descriptions from SI_details and then
' SO_details, reusing one connection and recordset that are reopened for each query. The
' cell-validating handler adds any newly typed value in that column to the same list.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    Public Sub PopulateServiceDesc()
        'Add Desc items from SI_details and SO_details
        On Error GoTo PopulateError
        Dim CN As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim ssql As String

        ' Clearing first lets repeated calls rebuild the list instead of appending duplicates.
        Desc.Items.Clear()
        ssql = "select distinct ITEM_DESC from SI_details"
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN.Open()
        rs.Open(ssql, CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' The static cursor makes RecordCount known up front, so the loop runs exactly that many
        ' times.
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            For I = 0 To rs.RecordCount - 1
                Desc.Items.Add(rs.Fields("Item_Desc").Value)
                rs.MoveNext()
            Next
        End If
        rs.Close()
        CN.Close()

        ssql = "select distinct ITEM_DESC from SO_details"
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN.Open()
        rs.Open(ssql, CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            For I = 0 To rs.RecordCount - 1
                ' A description found in both tables is listed only once.
                If Not Desc.Items.Contains(rs.Fields("Item_Desc").Value) Then
                    Desc.Items.Add(rs.Fields("Item_Desc").Value)
                End If
                rs.MoveNext()
            Next
        End If
        rs.Close()
        CN.Close()
        Exit Sub

PopulateError:
        MsgBox("Could not load descriptions: " & Err.Description, MsgBoxStyle.OkOnly, Me.Text)
        ' Errors during cleanup are ignored, and only objects left open are closed, since the
        ' failure may come before or after either Open.
        On Error Resume Next
        If rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()
        If CN.State <> ObjectStateEnum.adStateClosed Then CN.Close()

    End Sub

    ' Add a newly typed description to the description list
    Private Sub DG_Entry_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DG_Entry.CellValidating

        If e.ColumnIndex = Desc.Index Then
            If Not Desc.Items.Contains(e.FormattedValue) Then
                Desc.Items.Add(e.FormattedValue)
                ' Sets the cell to the entry just added, the last item, so the cell value matches
                ' an entry in Desc's list.
                DG_Entry.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Desc.Items.Item(Desc.Items.Count - 1)
            End If
        End If
    End Sub

End Class
