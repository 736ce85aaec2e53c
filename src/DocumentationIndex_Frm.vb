''' <summary>
''' Shows a help index in a tree view and opens the chosen topic. The tree is built from the
''' Help_Index table, with 'Main' rows as parent categories and 'Sub' rows of the same Category as
''' their children. A keyword search replaces the tree with a flat list of matching subcategories,
''' and clearing the search text or pressing Reset rebuilds the full tree. GoTo, or a double-click
''' on a node, looks up the selected node's text as a Category or Subcategory and starts URL plus
''' that row's URL field. Each handler opens and closes its own ADODB connection.
''' </summary>
Public Class DocumentationIndex_Frm
    Public Sub PopulateTitles()
        On Error Resume Next

        ' The tree is cleared before rebuilding, so repeated calls from Load, TextChanged and
        ' Reset never duplicate nodes.
        TV_H.Nodes.Clear()

        Dim Conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim Sqlstatement, NextSqlStatement As String
        Dim Conn1 As New ADODB.Connection
        Dim rs1 As New ADODB.Recordset

        Sqlstatement = "select * from Help_Index where Type = 'Main' order by LineOrder"

        Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PFFolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        Conn.Open()
        ' Cursor type 3 (static) lets RecordCount report the real row count, which the check below
        ' relies on.
        rs.Open(Sqlstatement, Conn, 3, 3)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            Do While Not rs.EOF

                TV_H.Nodes.Add(rs.Fields.Item("Category").Value, rs.Fields.Item("Category").Value, 0, 0)

                ' New nodes are appended, so Count - 1 is the index of the category just added;
                ' its subcategories are attached to it below.
                Dim I As Integer = TV_H.Nodes.Count - 1

                ' Single quotes in the category are doubled so the name stays inside the SQL
                ' string literal, and concatenating with "" turns a null Category into an empty
                ' string.
                NextSqlStatement = "select * from Help_Index where Category ='" & Replace(rs.Fields.Item("Category").Value & "", "'", "''") & "' and Type ='Sub' order by LineOrder"

                ' Conn1 and rs1 are reused for every category, so they must be closed at the end
                ' of each pass before the next Open.
                Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PFFolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                Conn1.Open()
                rs1.Open(NextSqlStatement, Conn1, 3, 3)

                If rs1.RecordCount > 0 Then
                    rs1.MoveFirst()
                    Do While Not rs1.EOF

                        TV_H.Nodes.Item(I).Nodes.Add(rs1.Fields.Item("Subcategory").Value, rs1.Fields.Item("Subcategory").Value, 0, 0)

                        rs1.MoveNext()
                    Loop
                End If

                rs1.Close()
                Conn1.Close()

                rs.MoveNext()
            Loop
        End If

        rs.Close()
        Conn.Close()

        TV_H.ExpandAll()
        ' When no 'Main' rows exist, Item(0) fails and On Error Resume Next skips the call.
        TV_H.Nodes.Item(0).EnsureVisible()

    End Sub

    Private Sub HelpIndex_Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Escape Then Me.Close()

    End Sub

    Private Sub HelpIndex_Frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        On Error Resume Next

        PopulateTitles()

    End Sub

    Private Sub TV_H_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TV_H.AfterSelect
        On Error Resume Next

        If TV_H.Nodes.Count > 0 And TV_H.SelectedNode.Text <> "" Then
            GoToItem_Lbl.Text = TV_H.SelectedNode.Text
        Else
            GoToItem_Lbl.Text = ""
        End If

    End Sub

    Private Sub Search_Txt_KeyDown(sender As Object, e As KeyEventArgs) Handles Search_Txt.KeyDown

        On Error GoTo errh

        Dim Sqlstatement As String
        Dim Conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset

        If e.KeyCode = Keys.Enter Then

            TV_H.Nodes.Clear()
            GoToItem_Lbl.Text = ""

            ' The keyword is wrapped in % wildcards, so any row whose keywords contain the text
            ' matches, e.g. "print" matches "reprint settings".
            Sqlstatement = "select * from Help_Index where keywords like '%" & Replace(Search_Txt.Text, "'", "''") & "%'"
            Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PFFolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            Conn.Open()
            rs.Open(Sqlstatement, Conn, 3, 3)

            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                Do While Not rs.EOF

                    ' Results are top-level nodes named by Subcategory, with no parent categories.
                    TV_H.Nodes.Add(rs.Fields.Item("Subcategory").Value, rs.Fields.Item("Subcategory").Value)

                    rs.MoveNext()
                Loop
            Else

                ' The placeholder node's text is "No records found!", and GoTo would query that
                ' text like any other node.
                TV_H.Nodes.Add("No results", "No records found!")

            End If

            rs.Close()
            Conn.Close()

        End If

        ' Down arrow moves focus from the search box into the tree so the results can be browsed
        ' with the keyboard.
        If e.KeyCode = Keys.Down Then

            If TV_H.Nodes.Count > 0 Then
                TV_H.Select()
            End If

            TV_H.Focus()

        End If

        Exit Sub
errh:
        ' After the check, a false DBConnected disposes the form; otherwise the user just sees a
        ' message and can retry.
        DBCheckCommunicated()
        If Not DBConnected Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If

    End Sub

    Private Sub Search_Btm_Click(sender As Object, e As EventArgs) Handles Search_Btm.Click

        On Error GoTo errh

        Dim Sqlstatement As String
        Dim Conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset

        ' An empty box does nothing here; the full tree is rebuilt by TextChanged instead.
        If Search_Txt.Text = "" Then Exit Sub

        TV_H.Nodes.Clear()
        GoToItem_Lbl.Text = ""

        Sqlstatement = "select * from Help_Index where keywords like '%" & Replace(Search_Txt.Text, "'", "''") & "%'"
        Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PFFolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        Conn.Open()
        rs.Open(Sqlstatement, Conn, 3, 3)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            Do While Not rs.EOF

                TV_H.Nodes.Add(rs.Fields.Item("Subcategory").Value, rs.Fields.Item("Subcategory").Value)

                rs.MoveNext()
            Loop
        Else
            TV_H.Nodes.Add("No results", "No records found!")
        End If

        rs.Close()
        Conn.Close()

        Exit Sub
errh:
        DBCheckCommunicated()
        If Not DBConnected Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If

    End Sub

    Private Sub Search_Txt_TextChanged(sender As Object, e As EventArgs) Handles Search_Txt.TextChanged
        On Error Resume Next

        ' Only clearing the text to empty reloads the full index; typing other text waits for
        ' Enter or the Search button.
        If Search_Txt.Text = "" Then

            TV_H.Nodes.Clear()
            GoToItem_Lbl.Text = ""

            PopulateTitles()
        End If

    End Sub

    Private Sub GoTo_Btm_Click(sender As Object, e As EventArgs) Handles GoTo_Btm.Click

        On Error Resume Next

        If TV_H.Nodes.Count > 0 And TV_H.SelectedNode IsNot Nothing Then

            Dim Sqlstatement As String
            Dim Conn As New ADODB.Connection
            Dim rs As New ADODB.Recordset

            ' Matching on either column lets both category nodes and subcategory nodes resolve;
            ' only the first returned row is used.
            Sqlstatement = "select * from Help_Index where Category ='" & Replace(TV_H.SelectedNode.Text, "'", "''") & "' or Subcategory ='" & Replace(TV_H.SelectedNode.Text, "'", "''") & "'"
            Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PFFolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            Conn.Open()
            rs.Open(Sqlstatement, Conn, 3, 3)

            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                If Not IsDBNull(rs.Fields.Item("URL").Value) Then
                    If rs.Fields.Item("URL").Value <> "" Then
                        ' The row's URL field is appended to URL, and the result is passed to
                        ' Process.Start.
                        Process.Start(URL & rs.Fields.Item("URL").Value)
                    End If
                End If
            End If

            rs.Close()
            Conn.Close()

        Else
            MsgBox("Please select one of the topic in the screen below then press the GoTo button!", MsgBoxStyle.Critical, "Help Index")
        End If
    End Sub

    Private Sub Close_Btm_Click(sender As Object, e As EventArgs) Handles Close_Btm.Click

        Me.Close()

    End Sub

    Private Sub Reset_Btm_Click(sender As Object, e As EventArgs) Handles Reset_Btm.Click
        If Search_Txt.Text <> "" Then
            ' Setting the text to empty raises TextChanged, which rebuilds the tree, so
            ' PopulateTitles is called directly only when the box is already empty.
            Search_Txt.Text = ""
        Else
            PopulateTitles()
        End If
        GoToItem_Lbl.Text = ""

    End Sub

    Private Sub Search_Txt_Click(sender As Object, e As EventArgs) Handles Search_Txt.Click

    End Sub

    Private Sub TV_H_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TV_H.MouseDoubleClick

        ' Double-click reuses the GoTo button's lookup through PerformClick.
        GoTo_Btm.PerformClick()

    End Sub
End Class
