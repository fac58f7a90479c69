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
    Private Sub DialogDvRptRefMonitor_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.TimerDvRptRefMonitor.Enabled = False
        Return
    End Sub
    Private Sub DialogDvRptRefMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.WebBrowserDvRptRefMonitor.Navigate("http://log.d-star.info/usr/monitor.html")
        Return
    End Sub
End Class
