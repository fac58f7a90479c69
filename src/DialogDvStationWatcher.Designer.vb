<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogDvStationWatcher
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Close_Button = New System.Windows.Forms.Button()
        Me.ButtonSelect = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxDvStationMonitor = New System.Windows.Forms.CheckBox()
        Me.ButtonAddDvStationMonitor = New System.Windows.Forms.Button()
        Me.TextBoxDvStationWatcher = New System.Windows.Forms.TextBox()
        Me.WebBrowserDvStationMonitor = New System.Windows.Forms.WebBrowser()
        Me.TimerDvStationMonitorInterval = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDvStationMonitor = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridViewDvStationWatcher = New System.Windows.Forms.DataGridView()
        Me.ColumnDelete = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColumnOnOff = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnHit = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ColumnMyCall = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnUrCall = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnR1Call = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnR2Call = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDateTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonDvStationWatcherOff = New System.Windows.Forms.RadioButton()
        Me.RadioButtonDvStationWatcherOn = New System.Windows.Forms.RadioButton()
        Me.TimerBlink = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonClearAllStations = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridViewDvStationWatcher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Close_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonSelect, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(593, 361)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Close_Button
        '
        Me.Close_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Close_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close_Button.Location = New System.Drawing.Point(76, 3)
        Me.Close_Button.Name = "Close_Button"
        Me.Close_Button.Size = New System.Drawing.Size(67, 21)
        Me.Close_Button.TabIndex = 1
        Me.Close_Button.Text = "Close"
        '
        'ButtonSelect
        '
        Me.ButtonSelect.Location = New System.Drawing.Point(3, 3)
        Me.ButtonSelect.Name = "ButtonSelect"
        Me.ButtonSelect.Size = New System.Drawing.Size(67, 21)
        Me.ButtonSelect.TabIndex = 2
        Me.ButtonSelect.Text = "Select"
        Me.ButtonSelect.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.WebBrowserDvStationMonitor)
        Me.Panel3.Location = New System.Drawing.Point(175, 12)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(464, 85)
        Me.Panel3.TabIndex = 33
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxDvStationMonitor)
        Me.GroupBox2.Controls.Add(Me.ButtonAddDvStationMonitor)
        Me.GroupBox2.Controls.Add(Me.TextBoxDvStationWatcher)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(355, 70)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Target Station"
        '
        'CheckBoxDvStationMonitor
        '
        Me.CheckBoxDvStationMonitor.AutoSize = True
        Me.CheckBoxDvStationMonitor.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxDvStationMonitor.Location = New System.Drawing.Point(22, 48)
        Me.CheckBoxDvStationMonitor.Name = "CheckBoxDvStationMonitor"
        Me.CheckBoxDvStationMonitor.Size = New System.Drawing.Size(204, 15)
        Me.CheckBoxDvStationMonitor.TabIndex = 7
        Me.CheckBoxDvStationMonitor.Text = "DV Station Watcher All ON/OFF"
        Me.CheckBoxDvStationMonitor.UseVisualStyleBackColor = True
        '
        'ButtonAddDvStationMonitor
        '
        Me.ButtonAddDvStationMonitor.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonAddDvStationMonitor.Location = New System.Drawing.Point(251, 16)
        Me.ButtonAddDvStationMonitor.Name = "ButtonAddDvStationMonitor"
        Me.ButtonAddDvStationMonitor.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAddDvStationMonitor.TabIndex = 6
        Me.ButtonAddDvStationMonitor.Text = "Add"
        Me.ButtonAddDvStationMonitor.UseVisualStyleBackColor = True
        '
        'TextBoxDvStationWatcher
        '
        Me.TextBoxDvStationWatcher.Location = New System.Drawing.Point(22, 15)
        Me.TextBoxDvStationWatcher.Name = "TextBoxDvStationWatcher"
        Me.TextBoxDvStationWatcher.Size = New System.Drawing.Size(187, 19)
        Me.TextBoxDvStationWatcher.TabIndex = 5
        '
        'WebBrowserDvStationMonitor
        '
        Me.WebBrowserDvStationMonitor.Location = New System.Drawing.Point(382, 30)
        Me.WebBrowserDvStationMonitor.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserDvStationMonitor.Name = "WebBrowserDvStationMonitor"
        Me.WebBrowserDvStationMonitor.Size = New System.Drawing.Size(65, 32)
        Me.WebBrowserDvStationMonitor.TabIndex = 2
        Me.WebBrowserDvStationMonitor.Visible = False
        '
        'TimerDvStationMonitorInterval
        '
        Me.TimerDvStationMonitorInterval.Interval = 5000
        '
        'TimerDvStationMonitor
        '
        Me.TimerDvStationMonitor.Interval = 5000
        '
        'DataGridViewDvStationWatcher
        '
        Me.DataGridViewDvStationWatcher.AllowUserToAddRows = False
        Me.DataGridViewDvStationWatcher.AllowUserToDeleteRows = False
        Me.DataGridViewDvStationWatcher.AllowUserToResizeColumns = False
        Me.DataGridViewDvStationWatcher.AllowUserToResizeRows = False
        Me.DataGridViewDvStationWatcher.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewDvStationWatcher.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnDelete, Me.ColumnOnOff, Me.ColumnHit, Me.ColumnMyCall, Me.ColumnUrCall, Me.ColumnR1Call, Me.ColumnR2Call, Me.ColumnDateTime})
        Me.DataGridViewDvStationWatcher.Location = New System.Drawing.Point(12, 117)
        Me.DataGridViewDvStationWatcher.MultiSelect = False
        Me.DataGridViewDvStationWatcher.Name = "DataGridViewDvStationWatcher"
        Me.DataGridViewDvStationWatcher.RowTemplate.Height = 21
        Me.DataGridViewDvStationWatcher.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridViewDvStationWatcher.Size = New System.Drawing.Size(734, 232)
        Me.DataGridViewDvStationWatcher.TabIndex = 34
        '
        'ColumnDelete
        '
        Me.ColumnDelete.Frozen = True
        Me.ColumnDelete.HeaderText = "Delete"
        Me.ColumnDelete.Name = "ColumnDelete"
        Me.ColumnDelete.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnDelete.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnDelete.Text = "Delete"
        Me.ColumnDelete.Width = 60
        '
        'ColumnOnOff
        '
        Me.ColumnOnOff.Frozen = True
        Me.ColumnOnOff.HeaderText = "On/Off"
        Me.ColumnOnOff.Name = "ColumnOnOff"
        Me.ColumnOnOff.ReadOnly = True
        Me.ColumnOnOff.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnOnOff.Width = 50
        '
        'ColumnHit
        '
        Me.ColumnHit.Frozen = True
        Me.ColumnHit.HeaderText = "HIT!"
        Me.ColumnHit.Name = "ColumnHit"
        Me.ColumnHit.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnHit.ToolTipText = "HIT!"
        Me.ColumnHit.Width = 60
        '
        'ColumnMyCall
        '
        Me.ColumnMyCall.Frozen = True
        Me.ColumnMyCall.HeaderText = "My Call"
        Me.ColumnMyCall.Name = "ColumnMyCall"
        Me.ColumnMyCall.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnMyCall.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnUrCall
        '
        Me.ColumnUrCall.Frozen = True
        Me.ColumnUrCall.HeaderText = "Ur Call"
        Me.ColumnUrCall.Name = "ColumnUrCall"
        Me.ColumnUrCall.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnUrCall.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnR1Call
        '
        Me.ColumnR1Call.Frozen = True
        Me.ColumnR1Call.HeaderText = "RPT1 Call"
        Me.ColumnR1Call.Name = "ColumnR1Call"
        Me.ColumnR1Call.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnR1Call.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnR2Call
        '
        Me.ColumnR2Call.Frozen = True
        Me.ColumnR2Call.HeaderText = "RPT2 Call"
        Me.ColumnR2Call.Name = "ColumnR2Call"
        Me.ColumnR2Call.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnR2Call.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnDateTime
        '
        Me.ColumnDateTime.Frozen = True
        Me.ColumnDateTime.HeaderText = "DateTime"
        Me.ColumnDateTime.Name = "ColumnDateTime"
        Me.ColumnDateTime.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnDateTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnDateTime.Width = 120
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonDvStationWatcherOff)
        Me.GroupBox1.Controls.Add(Me.RadioButtonDvStationWatcherOn)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(126, 70)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "DV Station Watcher"
        '
        'RadioButtonDvStationWatcherOff
        '
        Me.RadioButtonDvStationWatcherOff.AutoSize = True
        Me.RadioButtonDvStationWatcherOff.Checked = True
        Me.RadioButtonDvStationWatcherOff.Location = New System.Drawing.Point(69, 30)
        Me.RadioButtonDvStationWatcherOff.Name = "RadioButtonDvStationWatcherOff"
        Me.RadioButtonDvStationWatcherOff.Size = New System.Drawing.Size(39, 16)
        Me.RadioButtonDvStationWatcherOff.TabIndex = 1
        Me.RadioButtonDvStationWatcherOff.TabStop = True
        Me.RadioButtonDvStationWatcherOff.Text = "Off"
        Me.RadioButtonDvStationWatcherOff.UseVisualStyleBackColor = True
        '
        'RadioButtonDvStationWatcherOn
        '
        Me.RadioButtonDvStationWatcherOn.AutoSize = True
        Me.RadioButtonDvStationWatcherOn.Location = New System.Drawing.Point(15, 30)
        Me.RadioButtonDvStationWatcherOn.Name = "RadioButtonDvStationWatcherOn"
        Me.RadioButtonDvStationWatcherOn.Size = New System.Drawing.Size(37, 16)
        Me.RadioButtonDvStationWatcherOn.TabIndex = 0
        Me.RadioButtonDvStationWatcherOn.TabStop = True
        Me.RadioButtonDvStationWatcherOn.Text = "On"
        Me.RadioButtonDvStationWatcherOn.UseVisualStyleBackColor = True
        '
        'TimerBlink
        '
        Me.TimerBlink.Interval = 1
        '
        'ButtonClearAllStations
        '
        Me.ButtonClearAllStations.Location = New System.Drawing.Point(44, 89)
        Me.ButtonClearAllStations.Name = "ButtonClearAllStations"
        Me.ButtonClearAllStations.Size = New System.Drawing.Size(77, 24)
        Me.ButtonClearAllStations.TabIndex = 36
        Me.ButtonClearAllStations.Text = "Clear All"
        Me.ButtonClearAllStations.UseVisualStyleBackColor = True
        '
        'DialogDvStationWatcher
        '
        Me.AcceptButton = Me.ButtonAddDvStationMonitor
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Close_Button
        Me.ClientSize = New System.Drawing.Size(760, 398)
        Me.Controls.Add(Me.ButtonClearAllStations)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DataGridViewDvStationWatcher)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogDvStationWatcher"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DV Station Watcher"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridViewDvStationWatcher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Close_Button As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents WebBrowserDvStationMonitor As System.Windows.Forms.WebBrowser
    Friend WithEvents TimerDvStationMonitorInterval As System.Windows.Forms.Timer
    Friend WithEvents TimerDvStationMonitor As System.Windows.Forms.Timer
    Friend WithEvents DataGridViewDvStationWatcher As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonDvStationWatcherOff As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDvStationWatcherOn As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxDvStationWatcher As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAddDvStationMonitor As System.Windows.Forms.Button
    Friend WithEvents CheckBoxDvStationMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnDelete As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColumnOnOff As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnHit As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ColumnMyCall As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnUrCall As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnR1Call As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnR2Call As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnDateTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimerBlink As System.Windows.Forms.Timer
    Friend WithEvents ButtonClearAllStations As System.Windows.Forms.Button
    Friend WithEvents ButtonSelect As System.Windows.Forms.Button
End Class
