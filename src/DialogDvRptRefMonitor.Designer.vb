<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogDvRptRefMonitor
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.OK_Button = New System.Windows.Forms.Button()
		Me.Cancel_Button = New System.Windows.Forms.Button()
		Me.WebBrowserDvRptRefMonitor = New System.Windows.Forms.WebBrowser()
		Me.DataGridViewDvRptRefMonitor = New System.Windows.Forms.DataGridView()
		Me.TimerDvRptRefMonitor = New System.Windows.Forms.Timer(Me.components)
		Me.ColumnNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.ColumnStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.ColumnRpt1Call = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.ColumnRpt1Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.ColumnUserCall = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.ColumnDateTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.TableLayoutPanel1.SuspendLayout()
		CType(Me.DataGridViewDvRptRefMonitor, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(596, 500)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 1
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
		Me.TableLayoutPanel1.TabIndex = 0
		'
		'OK_Button
		'
		Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.OK_Button.Location = New System.Drawing.Point(3, 3)
		Me.OK_Button.Name = "OK_Button"
		Me.OK_Button.Size = New System.Drawing.Size(67, 21)
		Me.OK_Button.TabIndex = 0
		Me.OK_Button.Text = "OK"
		'
		'Cancel_Button
		'
		Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
		Me.Cancel_Button.Name = "Cancel_Button"
		Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
		Me.Cancel_Button.TabIndex = 1
		Me.Cancel_Button.Text = "キャンセル"
		'
		'WebBrowserDvRptRefMonitor
		'
		Me.WebBrowserDvRptRefMonitor.Location = New System.Drawing.Point(304, 298)
		Me.WebBrowserDvRptRefMonitor.MinimumSize = New System.Drawing.Size(20, 20)
		Me.WebBrowserDvRptRefMonitor.Name = "WebBrowserDvRptRefMonitor"
		Me.WebBrowserDvRptRefMonitor.Size = New System.Drawing.Size(97, 42)
		Me.WebBrowserDvRptRefMonitor.TabIndex = 1
		'
		'DataGridViewDvRptRefMonitor
		'
		Me.DataGridViewDvRptRefMonitor.AllowUserToAddRows = False
		Me.DataGridViewDvRptRefMonitor.AllowUserToDeleteRows = False
		Me.DataGridViewDvRptRefMonitor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.DataGridViewDvRptRefMonitor.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnNumber, Me.ColumnStatus, Me.ColumnRpt1Call, Me.ColumnRpt1Name, Me.ColumnUserCall, Me.ColumnDateTime})
		Me.DataGridViewDvRptRefMonitor.Location = New System.Drawing.Point(12, 12)
		Me.DataGridViewDvRptRefMonitor.MultiSelect = False
		Me.DataGridViewDvRptRefMonitor.Name = "DataGridViewDvRptRefMonitor"
		Me.DataGridViewDvRptRefMonitor.ReadOnly = True
		Me.DataGridViewDvRptRefMonitor.RowTemplate.Height = 21
		Me.DataGridViewDvRptRefMonitor.Size = New System.Drawing.Size(727, 482)
		Me.DataGridViewDvRptRefMonitor.TabIndex = 4
		'
		'TimerDvRptRefMonitor
		'
		Me.TimerDvRptRefMonitor.Interval = 1000
		'
		'ColumnNumber
		'
		Me.ColumnNumber.Frozen = True
		Me.ColumnNumber.HeaderText = "Number"
		Me.ColumnNumber.MaxInputLength = 3
		Me.ColumnNumber.Name = "ColumnNumber"
		Me.ColumnNumber.ReadOnly = True
		Me.ColumnNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.ColumnNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.ColumnNumber.Width = 50
		'
		'ColumnStatus
		'
		Me.ColumnStatus.Frozen = True
		Me.ColumnStatus.HeaderText = "Status"
		Me.ColumnStatus.Name = "ColumnStatus"
		Me.ColumnStatus.ReadOnly = True
		'
		'ColumnRpt1Call
		'
		Me.ColumnRpt1Call.Frozen = True
		Me.ColumnRpt1Call.HeaderText = "Rpt1Call"
		Me.ColumnRpt1Call.MaxInputLength = 10
		Me.ColumnRpt1Call.Name = "ColumnRpt1Call"
		Me.ColumnRpt1Call.ReadOnly = True
		Me.ColumnRpt1Call.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.ColumnRpt1Call.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.ColumnRpt1Call.Width = 80
		'
		'ColumnRpt1Name
		'
		Me.ColumnRpt1Name.Frozen = True
		Me.ColumnRpt1Name.HeaderText = "Rpt1Name"
		Me.ColumnRpt1Name.MaxInputLength = 1
		Me.ColumnRpt1Name.Name = "ColumnRpt1Name"
		Me.ColumnRpt1Name.ReadOnly = True
		Me.ColumnRpt1Name.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.ColumnRpt1Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.ColumnRpt1Name.Width = 120
		'
		'ColumnUserCall
		'
		Me.ColumnUserCall.Frozen = True
		Me.ColumnUserCall.HeaderText = "UserCall"
		Me.ColumnUserCall.MaxInputLength = 2
		Me.ColumnUserCall.Name = "ColumnUserCall"
		Me.ColumnUserCall.ReadOnly = True
		Me.ColumnUserCall.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.ColumnUserCall.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'ColumnDateTime
		'
		Me.ColumnDateTime.Frozen = True
		Me.ColumnDateTime.HeaderText = "DateTime"
		Me.ColumnDateTime.MaxInputLength = 20
		Me.ColumnDateTime.Name = "ColumnDateTime"
		Me.ColumnDateTime.ReadOnly = True
		Me.ColumnDateTime.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.ColumnDateTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.ColumnDateTime.Width = 140
		'
		'DialogDvRptRefMonitor
		'
		Me.AcceptButton = Me.OK_Button
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.Cancel_Button
		Me.ClientSize = New System.Drawing.Size(754, 538)
		Me.Controls.Add(Me.DataGridViewDvRptRefMonitor)
		Me.Controls.Add(Me.WebBrowserDvRptRefMonitor)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "DialogDvRptRefMonitor"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "DialogDvRptRefMonitor"
		Me.TableLayoutPanel1.ResumeLayout(False)
		CType(Me.DataGridViewDvRptRefMonitor, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents WebBrowserDvRptRefMonitor As System.Windows.Forms.WebBrowser
    Friend WithEvents DataGridViewDvRptRefMonitor As System.Windows.Forms.DataGridView
    Friend WithEvents TimerDvRptRefMonitor As System.Windows.Forms.Timer
    Friend WithEvents ColumnNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnRpt1Call As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnRpt1Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnUserCall As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnDateTime As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
