''' <summary>
''' Asks what a repeater picked from the list is for, then opens DialogDrSet: 3 puts it in UR,
''' routed through the gateway; 4 makes it the access repeater (R1, R2, frequency, duplex).
''' </summary>
Public Class DialogSelectDr
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If RadioButtonSelectDrGateway.Checked = True Then
            FormMain.IntSelectDrMode = 3
        Else
            FormMain.IntSelectDrMode = 4
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
        DialogDrSet.ShowDialog()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
