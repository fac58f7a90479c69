' Shows a repeater list read from a web page in a grid, and lets the user copy a chosen entry into
' the main form's call-sign fields. Load navigates the embedded browser only while
' FormMain.BlPastMin is False. DocumentCompleted then parses each table row into seven grid
' values, sets that flag and starts the timer. The shared flag makes closing hide the form
' instead, so the parsed grid survives reopening. The timer's tick count later clears the flag so
' the next Load fetches the page again.
Imports System.Drawing.Drawing2D
Public Class DialogDvJarlMultiForwardList

    Private Sub PvMakeJarlMultiForwardList()
        Dim intI As Integer
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim colWebRows As HtmlElementCollection
        Dim strTmp As String
        Dim strRptNum As String
        Dim strCallSign As String
        Dim strMod As String
        Dim strRptName As String
        Dim strConnect As String
        Dim strTransmit As String
        Dim strReceive As String
        Dim intPercent As Integer
        Dim strSave As String

        ' Every TR element is read, and its cells are then cut out of the row's inner HTML by
        ' string search rather than through the DOM.
        colWebRows = WebBrowserJarlMultiForwardList.Document.GetElementsByTagName("TR")

        strTmp = ""
        DataGridViewJarlMultiForwardList.Rows.Clear()
        intStart = 0
        ' The caption is saved because the loop overwrites it with a progress bar, and it is
        ' restored after the loop.
        strSave = Me.Text
        For intI = 0 To colWebRows.Count - 1
            If (InStr(colWebRows(intI).OuterHtml, "TD") > 0) Then
                ' Any exception from a malformed row is swallowed and only that row is dropped,
                ' for example a negative length reaching Mid$ when a closing tag comes too early.
                Try
                    strTmp = colWebRows(intI).InnerHtml
                    ' Index 0 is skipped, so the first TR never becomes a grid row.
                    If (intI > 0) Then
                        intStart = InStr(Trim(strTmp), "<TD align=right>")
                        intEnd = InStr(Trim(strTmp), "</TD>")
                        ' Start 17 is one past the 16-character "<TD align=right>". For "<TD
                        ' align=right>123</TD>", intEnd is 20 and Mid$ takes 3 characters, "123".
                        ' The remainder then starts just after "</TD>".
                        strRptNum = Mid$(Trim(strTmp), 17, (intEnd - 17))
                        strTmp = Mid$(Trim(strTmp), (intEnd + 5))
                        intStart = InStr(Trim(strTmp), "<TD>")
                        intEnd = InStr(Trim(strTmp), "</TD>")
                        ' Start 7 is two characters beyond the position right after "<TD>", and
                        ' the later start 20 likewise skips two characters beyond "<TD
                        ' align=center>". Each remainder is therefore expected to hold two
                        ' characters before its tag.
                        strCallSign = Mid$(Trim(strTmp), 7, (intEnd - 7))
                        strTmp = Mid$(Trim(strTmp), (intEnd + 5))
                        intStart = InStr(Trim(strTmp), "<TD align=center>")
                        intEnd = InStr(Trim(strTmp), "</TD>")
                        strMod = Mid$(Trim(strTmp), 20, (intEnd - 20))
                        strTmp = Mid$(Trim(strTmp), (intEnd + 5))
                        intStart = InStr(Trim(strTmp), "<TD>")
                        intEnd = InStr(Trim(strTmp), "</TD>")
                        strRptName = Mid$(Trim(strTmp), 7, (intEnd - 7))
                        strTmp = Mid$(Trim(strTmp), (intEnd + 5))
                        intStart = InStr(Trim(strTmp), "<TD align=center>")
                        intEnd = InStr(Trim(strTmp), "</TD>")
                        strConnect = Mid$(Trim(strTmp), 20, (intEnd - 20))
                        strTmp = Mid$(Trim(strTmp), (intEnd + 5))
                        intStart = InStr(Trim(strTmp), "<TD align=center>")
                        intEnd = InStr(Trim(strTmp), "</TD>")
                        ' The sixth cell becomes the receive value and the seventh, if present,
                        ' the transmit value. They are passed to the grid in connect, receive,
                        ' transmit order.
                        strReceive = Mid$(Trim(strTmp), 20, (intEnd - 20))
                        strTmp = Mid$(Trim(strTmp), (intEnd + 5))
                        intStart = InStr(Trim(strTmp), "<TD align=center>")
                        ' Without a seventh cell, strTransmit is empty for this row.
                        If (intStart > 0) Then
                            intEnd = InStr(Trim(strTmp), "</TD>")
                            strTransmit = Mid$(Trim(strTmp), 20, (intEnd - 20))
                        Else
                            strTransmit = vbNullString
                        End If
                        ' Only rows with a nonempty number reach the grid and update the progress
                        ' caption.
                        If (strRptNum <> vbNullString) Then
                            DataGridViewJarlMultiForwardList.Rows.Add(strRptNum, strCallSign, strMod, strRptName, strConnect, strReceive, strTransmit)
                            ' Progress is the row index over the total TR count. For example, row
                            ' 50 of 200 gives 25, which shows eight stars. The stars shrink as the
                            ' work advances, and "Completed" appears only above 90. A value of 0
                            ' matches no branch and leaves the caption unchanged.
                            intPercent = CInt((intI / (colWebRows.Count) * 100))

                            If ((intPercent > 0) And (intPercent <= 10)) Then
                                Me.Text = "Please Wait**********"
                            ElseIf ((intPercent > 10) And (intPercent <= 20)) Then
                                Me.Text = "Please Wait*********"
                            ElseIf ((intPercent > 20) And (intPercent <= 30)) Then
                                Me.Text = "Please Wait********"
                            ElseIf ((intPercent > 30) And (intPercent <= 40)) Then
                                Me.Text = "Please Wait*******"
                            ElseIf ((intPercent > 40) And (intPercent <= 50)) Then
                                Me.Text = "Please Wait******"
                            ElseIf ((intPercent > 50) And (intPercent <= 60)) Then
                                Me.Text = "Please Wait*****"
                            ElseIf ((intPercent > 60) And (intPercent <= 70)) Then
                                Me.Text = "Please Wait****"
                            ElseIf ((intPercent > 70) And (intPercent <= 80)) Then
                                Me.Text = "Please Wait***"
                            ElseIf ((intPercent > 80) And (intPercent <= 90)) Then
                                Me.Text = "Please Wait**"
                            ElseIf ((intPercent > 90) And (intPercent <= 100)) Then
                                Me.Text = "Completed"
                            End If
                        End If
                    End If
                Catch
                End Try
            End If
        Next intI
        Me.Text = strSave
        ' The flag stops Load from navigating again and makes FormClosing hide the form, so the
        ' filled grid is kept. The timer lets the list load again after 30 minutes.
        FormMain.BlPastMin = True
        TimerJarlMultiForwardList.Enabled = True
    End Sub
    Private Sub WebBrowserJarlMultiForwardList_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowserJarlMultiForwardList.DocumentCompleted
        Call PvMakeJarlMultiForwardList()
    End Sub

    Private Sub DialogDvJarlMultiForwardList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    Private Sub DialogDvJarlMultiForwardList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While the flag is set, the close is cancelled and the form is only hidden; otherwise the
        ' close goes ahead normally.
        If (FormMain.BlPastMin) Then
            e.Cancel = True
            Me.Visible = False
        ElseIf (FormMain.BlPastMin = False) Then


        End If
    End Sub

    Private Sub DialogDvJarlMultiForwardList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If (FormMain.BlPastMin = False) Then
            ' While the flag is set there is no navigation, so reopening shows the grid already
            ' filled. A completed navigation starts the parse through DocumentCompleted.
            WebBrowserJarlMultiForwardList.Navigate("http://repeater-list.example/html/mrpt.php")
        End If
    End Sub

    Private Sub DataGridViewJarlMultiForwardList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewJarlMultiForwardList.CellContentClick

    End Sub

    Private Sub TimerJarlMultiForwardList_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerJarlMultiForwardList.Tick
        ' Static keeps the count across ticks. It is never reset, so once it reaches 30, every
        ' later tick sets the flag back to False, even after a reload has set it True.
        Static intElapsedMinutes As Integer
        If (intElapsedMinutes = 30) Then
            FormMain.BlPastMin = False
        ElseIf (intElapsedMinutes < 30) Then
            FormMain.BlPastMin = True
            intElapsedMinutes += 1
        End If
    End Sub

    Private Sub DataGridViewJarlMultiForwardList_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridViewJarlMultiForwardList.MouseDoubleClick
        Dim strSelectCall As String
        Dim ex As Exception

        Try
            ' A five-character call sign gets a space before the module value. With a
            ' one-character module, "AB1CD" and "A" give "AB1CD AL", the same eight-character
            ' length that a six-character call sign reaches without padding.
            If (Len(DataGridViewJarlMultiForwardList.CurrentRow.Cells(1).Value) = 5) Then
                strSelectCall = DataGridViewJarlMultiForwardList.CurrentRow.Cells(1).Value & " " & DataGridViewJarlMultiForwardList.CurrentRow.Cells(2).Value & "L"
            Else
                strSelectCall = DataGridViewJarlMultiForwardList.CurrentRow.Cells(1).Value & DataGridViewJarlMultiForwardList.CurrentRow.Cells(2).Value & "L"
            End If
            ' The fourth cell, the repeater name, goes to the main form's label, and the built
            ' call text goes to its UR call box.
            FormMain.LabelDvUrCallName.Text = DataGridViewJarlMultiForwardList.CurrentRow.Cells(3).Value
            FormMain.TextBoxDvUrCall.Text = strSelectCall
        Catch ex
            Exit Sub
        End Try
    End Sub

    Private Sub Close_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close_Button.Click
        ' Hiding instead of closing keeps the form and its grid, and does not raise FormClosing.
        Me.Visible = False
    End Sub

    Private Sub Select_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Select_Button.Click
        Dim strSelectCall As String
        Dim ex As Exception
        ' The logic matches the double-click handler, so any change to the call-sign format must
        ' be made in both.
        Try
            If (Len(DataGridViewJarlMultiForwardList.CurrentRow.Cells(1).Value) = 5) Then
                strSelectCall = DataGridViewJarlMultiForwardList.CurrentRow.Cells(1).Value & " " & DataGridViewJarlMultiForwardList.CurrentRow.Cells(2).Value & "L"
            Else
                strSelectCall = DataGridViewJarlMultiForwardList.CurrentRow.Cells(1).Value & DataGridViewJarlMultiForwardList.CurrentRow.Cells(2).Value & "L"
            End If
            FormMain.LabelDvUrCallName.Text = DataGridViewJarlMultiForwardList.CurrentRow.Cells(3).Value
            FormMain.TextBoxDvUrCall.Text = strSelectCall
        Catch ex
            Exit Sub
        End Try
    End Sub

    Private Sub DialogDvJarlMultiForwardList_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub
End Class
