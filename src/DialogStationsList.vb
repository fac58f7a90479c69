' Shows a grid of stations that is read from StationsList.csv in the startup folder, Shift_JIS
' encoded, when the dialog loads, and written back to the same file when it closes. Choosing a row
' with OK or a double-click copies its first two cells into the main form's UR call box and name
' label. It then resets the main form's R1 and R2 boxes from its stored access and gateway calls
' and calls SetDup. Saving runs on FormClosing, so every way of closing, Cancel included, keeps
' edits and context-menu deletions.
Imports Microsoft.VisualBasic.FileIO

Public Class DialogStationsList
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' A blank first cell means there is no station to copy, so the main form is left alone
            ' and the dialog still closes with OK below. If there is no current row, the exception
            ' is caught and Exit Sub keeps the dialog open.
            If DataGridViewStationsList.CurrentRow.Cells(0).Value <> "" Then
                My.Forms.FormMain.TextBoxDvUrCall.Text = CStr(DataGridViewStationsList.CurrentRow.Cells(0).Value)
                My.Forms.FormMain.LabelDvUrCallName.Text = CStr(DataGridViewStationsList.CurrentRow.Cells(1).Value)
                Me.Close()
                ' Close does not end this method, so these assignments and SetDup still run on the
                ' main form after the close request.
                My.Forms.FormMain.TextBoxDvAccessR1.Text = My.Forms.FormMain.StrOptionDvAccessCall
                My.Forms.FormMain.TextBoxDvGatewayR2.Text = My.Forms.FormMain.StrOptionDvGatewayCall
                My.Forms.FormMain.SetDup()
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        ' Reached both after a copy and when the first cell was blank.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DataGridViewStationsList_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewStationsList.CellContentDoubleClick
        Try
            ' Same steps as the OK button, but DialogResult is not set here and any exception is
            ' swallowed, leaving the dialog open.
            If DataGridViewStationsList.CurrentRow.Cells(0).Value <> "" Then
                My.Forms.FormMain.TextBoxDvUrCall.Text = CStr(DataGridViewStationsList.CurrentRow.Cells(0).Value)
                My.Forms.FormMain.LabelDvUrCallName.Text = CStr(DataGridViewStationsList.CurrentRow.Cells(1).Value)
                Me.Close()
                My.Forms.FormMain.TextBoxDvAccessR1.Text = My.Forms.FormMain.StrOptionDvAccessCall
                My.Forms.FormMain.TextBoxDvGatewayR2.Text = My.Forms.FormMain.StrOptionDvGatewayCall
                My.Forms.FormMain.SetDup()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridViewStationsList_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewStationsList.CellEndEdit

    End Sub

    Private Sub DataGridViewStationsList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewStationsList.CellContentClick

    End Sub

    Private Sub DataGridViewStationsList_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewStationsList.CellDoubleClick

    End Sub

    Private Sub DialogPersonalStationsList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    Private Sub DialogStationsList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

    End Sub

    Private Sub DialogPersonalStationsList_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' False overwrites the file, so each close rewrites the whole list from the grid. The
        ' encoding is the one Load reads with.
        Using sw As New System.IO.StreamWriter( _
            Application.StartupPath & "\StationsList.csv", False, _
            System.Text.Encoding.GetEncoding("shift_jis"))

            Dim intRowCount As Integer
            intRowCount = DataGridViewStationsList.Rows.Count
            ' The placeholder row for new entries is counted in Rows but holds no data. With 3
            ' stations and the placeholder, Count is 4 and rows 0 to 2 are written.
            If DataGridViewStationsList.AllowUserToAddRows = True Then
                intRowCount -= 1
            End If

            'すべての行データを書き込む
            Dim line As String()
            Dim sCSV As String
            Dim LineWork As List(Of String)
            For intRow As Integer = 0 To intRowCount - 1
                LineWork = New List(Of String)
                For intCol As Integer = 0 To DataGridViewStationsList.Columns.Count - 1
                    ' Empty cells are written as blank fields, so a row with no station and memo
                    ' "x" reloads with "x" as the memo. Values are quoted, inner quotes doubled, so
                    ' the parser in Load keeps a comma inside a memo in its field.
                    If DataGridViewStationsList.Item(intCol, intRow).Value <> Nothing Then
                        ' Each value goes through ToString, so any non-string cell value is saved
                        ' as its text form.
                        LineWork.Add("""" & DataGridViewStationsList.Item(intCol, intRow).Value.ToString().Replace("""", """""") & """")
                    Else
                        LineWork.Add("")
                    End If
                Next

                line = LineWork.ToArray
                ' Trailing blank fields are left off, so an empty row is saved as an empty line,
                ' which Load skips.
                sCSV = String.Join(",", line).TrimEnd(","c)
                sw.WriteLine(sCSV)
            Next
        End Using
    End Sub

    Private Sub DialogPersonalStationsList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '全行追加するまでループ

        Using CsvParser As New FileIO.TextFieldParser( _
            Application.StartupPath & "\StationsList.csv", _
            System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim line As String()

            '区切り文字の設定
            CsvParser.TextFieldType = FieldType.Delimited

            '区切り文字の設定
            CsvParser.SetDelimiters(","c)

            '行とフィールドを解析
            Me.DataGridViewStationsList.Rows.Clear()
            While CsvParser.EndOfData = False
                ' ReadFields splits on commas but keeps quoted fields whole and removes the
                ' doubled quotes that the writer adds.
                line = CsvParser.ReadFields

                ' Fields fill columns from the left. A line with only one field leaves the name
                ' column empty.
                Me.DataGridViewStationsList.Rows.Add(line)
            End While
        End Using
    End Sub

    Private Sub ToolStripMenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDelete.Click
        For Each row As DataGridViewRow In Me.DataGridViewStationsList.SelectedRows
            '行が新規行ではない場合のみ削除
            If Not row.IsNewRow Then
                ' The grid's uncommitted new row cannot be removed, which is why the check above
                ' skips it.
                Me.DataGridViewStationsList.Rows.Remove(row)
            End If
        Next
    End Sub

    Private Sub ContextMenuStripStationsList_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripStationsList.Opening

    End Sub
End Class
