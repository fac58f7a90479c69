<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogSelectDr
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RadioButtonSelectDrGateway = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSelectDrAccess = New System.Windows.Forms.RadioButton()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'RadioButtonSelectDrGateway
        '
        Me.RadioButtonSelectDrGateway.AutoSize = True
        Me.RadioButtonSelectDrGateway.Checked = True
        Me.RadioButtonSelectDrGateway.Location = New System.Drawing.Point(16, 14)
        Me.RadioButtonSelectDrGateway.Name = "RadioButtonSelectDrGateway"
        Me.RadioButtonSelectDrGateway.Size = New System.Drawing.Size(190, 16)
        Me.RadioButtonSelectDrGateway.TabIndex = 0
        Me.RadioButtonSelectDrGateway.TabStop = True
        Me.RadioButtonSelectDrGateway.Text = "UR: call a repeater via gateway"
        '
        'RadioButtonSelectDrAccess
        '
        Me.RadioButtonSelectDrAccess.AutoSize = True
        Me.RadioButtonSelectDrAccess.Location = New System.Drawing.Point(16, 40)
        Me.RadioButtonSelectDrAccess.Name = "RadioButtonSelectDrAccess"
        Me.RadioButtonSelectDrAccess.Size = New System.Drawing.Size(190, 16)
        Me.RadioButtonSelectDrAccess.TabIndex = 1
        Me.RadioButtonSelectDrAccess.Text = "R1/R2: set the access repeater"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(70, 72)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(143, 72)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        '
        'DialogSelectDr
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(222, 107)
        Me.Controls.Add(Me.RadioButtonSelectDrGateway)
        Me.Controls.Add(Me.RadioButtonSelectDrAccess)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogSelectDr"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Repeater For"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButtonSelectDrGateway As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSelectDrAccess As System.Windows.Forms.RadioButton
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
