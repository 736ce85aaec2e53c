' Keeps the Desc combo-box column of the DG_Entry grid able to hold any description. Typed text
' that is not yet in the column's list is added to it during cell validation. PopulateServiceDesc
' fills that list with the distinct ITEM_DESC values from SO_details in the Jet database at
' GlobalSubs.FolderPath plus DBFileName. Grid data errors go to a handler that does nothing, so
' the grid shows no error dialog of its own.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    Private Sub DG_Entry_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DG_Entry.Validating

    End Sub

    Private Sub DG_Entry_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DG_Entry.CellValidating
        If e.ColumnIndex = Desc.Index Then
            ' A combo cell rejects a value missing from its list, so new text is added before the
            ' edit is committed.
            If (Not Desc.Items.Contains(e.FormattedValue)) Then
                Desc.Items.Add(e.FormattedValue)
                ' Add appends, so the last item is the one just added, and the cell is bound to
                ' that list entry.
                DG_Entry.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Desc.Items(Desc.Items.Count - 1)
            End If
        End If
    End Sub

    Private Sub DG_Entry_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DG_Entry.DataError
        On Error Resume Next
    End Sub

    Public Sub PopulateServiceDesc()
        ' Any failure here, such as the database not opening, is reported and can leave the list
        ' empty or partial.
        On Error GoTo PopulateError
        Dim connectDB11 As New ADODB.Connection
        Dim rs11 As New ADODB.Recordset
        Dim sql As String
        ' Clearing first keeps repeated calls from piling up entries.
        Desc.Items.Clear()
        sql = "select distinct ITEM_DESC from SO_details"
        connectDB11.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=<database-password>"
        connectDB11.Open()
        rs11.Open(sql, connectDB11, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' With zero rows the loop is skipped and the list stays empty.
        If rs11.RecordCount > 0 Then
            rs11.MoveFirst()
            For i As Integer = 0 To rs11.RecordCount - 1
                Desc.Items.Add(rs11.Fields("Item_Desc").Value)
                rs11.MoveNext()
            Next
        End If
        rs11.Close()
        connectDB11.Close()

        sql = "select distinct ITEM_DESC from SO_details"

        connectDB11.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=<database-password>"
        connectDB11.Open()
        rs11.Open(sql, connectDB11, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs11.RecordCount > 0 Then
            rs11.MoveFirst()
            For i As Integer = 0 To rs11.RecordCount - 1
                ' This second pass skips any value the first pass already added, so no description
                ' appears twice.
                If Not Desc.Items.Contains(rs11.Fields("Item_Desc").Value) Then
                    Desc.Items.Add(rs11.Fields("Item_Desc").Value)
                End If
                rs11.MoveNext()
            Next
        End If
        rs11.Close()
        connectDB11.Close()
        Exit Sub

PopulateError:
        MsgBox("Could not load descriptions: " & Err.Description, MsgBoxStyle.OkOnly, Me.Text)
        ' Resume Next keeps a failing Close from re-entering this handler.
        On Error Resume Next
        If rs11.State <> ObjectStateEnum.adStateClosed Then rs11.Close()
        If connectDB11.State <> ObjectStateEnum.adStateClosed Then connectDB11.Close()
    End Sub


End Class
