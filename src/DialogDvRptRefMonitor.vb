Option Explicit On
Option Strict On

'----------------------------------------
'GARREFEN
'DV RPT Ref モニター
'----------------------------------------
Public Class DialogDvRptRefMonitor
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Index 2 is ColumnRpt1Call in designer order, so reordering the columns changes the sort
        ' key. OK has no DialogResult and does not close the dialog.
        Me.DataGridViewDvRptRefMonitor.Sort(Me.DataGridViewDvRptRefMonitor.Columns(2), System.ComponentModel.ListSortDirection.Descending)
        Return
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.TimerDvRptRefMonitor.Enabled = False
        Return
    End Sub
    Private Sub WebBrowserDvRptRefMonitor_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowserDvRptRefMonitor.DocumentCompleted
        ' The timer starts only once the page has loaded. DocumentCompleted may fire more than
        ' once, which only re-enables it.
        Me.TimerDvRptRefMonitor.Enabled = True
        Return
    End Sub
    ''' <summary>
    ''' Refills the grid from the loaded page: one grid row per table row that has TD cells, with
    ''' the cell texts going into the columns by position. Without a Document (no page yet, or no
    ''' browser engine) it does nothing.
    ''' </summary>
    Private Sub TimerDvRptRefMonitor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDvRptRefMonitor.Tick
        Dim intI As Integer
        Dim intJ As Integer
        Dim colWebRows As HtmlElementCollection
        Dim colWebCells As HtmlElementCollection
        Dim strValues() As String
        ' The refill puts the rows in page order, so the sort that OK chose is noted before the
        ' rows are cleared and applied again after the refill.
        Dim blSortedByOk As Boolean = (Me.DataGridViewDvRptRefMonitor.SortedColumn Is Me.DataGridViewDvRptRefMonitor.Columns(2))

        If (Me.WebBrowserDvRptRefMonitor.Document Is Nothing) Then
            Return
        End If
        colWebRows = Me.WebBrowserDvRptRefMonitor.Document.GetElementsByTagName("TR")

        Me.DataGridViewDvRptRefMonitor.Rows.Clear()
        For intI = 0 To colWebRows.Count - 1
            colWebCells = colWebRows(intI).GetElementsByTagName("TD")
            ' Header rows made of TH cells have no TD and add no grid row.
            If (colWebCells.Count > 0) Then
                ReDim strValues(colWebCells.Count - 1)
                For intJ = 0 To colWebCells.Count - 1
                    strValues(intJ) = colWebCells(intJ).InnerText
                Next intJ
                ' Values beyond the sixth column are dropped by Rows.Add.
                Me.DataGridViewDvRptRefMonitor.Rows.Add(strValues)
            End If
        Next intI
        If (blSortedByOk) Then
            Me.DataGridViewDvRptRefMonitor.Sort(Me.DataGridViewDvRptRefMonitor.Columns(2), System.ComponentModel.ListSortDirection.Descending)
        End If
        Return
    End Sub
    Private Sub DialogDvRptRefMonitor_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.TimerDvRptRefMonitor.Enabled = False
        Return
    End Sub
    Private Sub DialogDvRptRefMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.WebBrowserDvRptRefMonitor.Navigate("http://log.d-star.info/usr/monitor.html")
        Return
    End Sub
End Class
