''' <summary>
''' Lets the user pick a callsign from a received-list grid and send it to the main form.
''' Double-clicking a cell and pressing Select run the same steps. Each reads the second column of
''' the current row, copies it into FormMain's destination call box, fills the gateway box from
''' FormMain's stored option, blanks the name label, and hides the dialog. The clear button empties
''' the grid.
''' </summary>
Public Class DialogDvRxList
    Private Sub DataGridViewDvRxList_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDvRxList.CellContentDoubleClick
        Dim strCaller As String

        Try
            ' Any failure reading the cell, such as having no current row, is caught and the
            ' handler quits without changing anything.
            strCaller = DataGridViewDvRxList.CurrentRow.Cells(1).Value
        Catch ex As Exception
            Exit Sub
        End Try

        ' An empty cell leaves the main form untouched and the dialog open.
        If strCaller <> "" Then
            FormMain.TextBoxDvUrCall.Text = strCaller
            FormMain.TextBoxDvGatewayR2.Text = FormMain.StrOptionDvGatewayCall
            FormMain.LabelDvUrCallName.Text = ""
            Me.Visible = False
        End If
    End Sub

    Private Sub DialogDvRxList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub DataGridViewDvRxList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDvRxList.CellContentClick

    End Sub

    Private Sub Close_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close_Button.Click
        Me.Visible = False
    End Sub

    Private Sub Select_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Select_Button.Click
        Dim strCaller As String

        Try
            strCaller = DataGridViewDvRxList.CurrentRow.Cells(1).Value
        Catch ex As Exception
            Exit Sub
        End Try

        If strCaller <> "" Then
            FormMain.TextBoxDvUrCall.Text = strCaller
            FormMain.TextBoxDvGatewayR2.Text = FormMain.StrOptionDvGatewayCall
            FormMain.LabelDvUrCallName.Text = ""
            Me.Visible = False
        End If
    End Sub

    Private Sub ButtonClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClearList.Click

        If DataGridViewDvRxList.Rows.Count > 0 Then
            For i As Integer = 0 To DataGridViewDvRxList.Rows.Count - 1
                ' Index 0 is removed on every pass because the rows shift up after each removal.
                ' With 3 rows, row 0 is removed three times and the grid ends empty.
                DataGridViewDvRxList.Rows.RemoveAt(0)
            Next
        End If

    End Sub
End Class
