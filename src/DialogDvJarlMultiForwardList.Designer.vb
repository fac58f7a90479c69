<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogDvJarlMultiForwardList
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Select_Button = New System.Windows.Forms.Button()
        Me.Close_Button = New System.Windows.Forms.Button()
        Me.WebBrowserJarlMultiForwardList = New System.Windows.Forms.WebBrowser()
        Me.TimerJarlMultiForwardList = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridViewJarlMultiForwardList = New System.Windows.Forms.DataGridView()
        Me.ColumnNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnCallsign = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnRptName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnConnect = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnReceive = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnTransmit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DataGridViewJarlMultiForwardList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Select_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Close_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(392, 500)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Select_Button
        '
        Me.Select_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Select_Button.Location = New System.Drawing.Point(3, 3)
        Me.Select_Button.Name = "Select_Button"
        Me.Select_Button.Size = New System.Drawing.Size(67, 21)
        Me.Select_Button.TabIndex = 0
        Me.Select_Button.Text = "Select"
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
        'WebBrowserJarlMultiForwardList
        '
        Me.WebBrowserJarlMultiForwardList.Location = New System.Drawing.Point(12, 292)
        Me.WebBrowserJarlMultiForwardList.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserJarlMultiForwardList.Name = "WebBrowserJarlMultiForwardList"
        Me.WebBrowserJarlMultiForwardList.Size = New System.Drawing.Size(288, 87)
        Me.WebBrowserJarlMultiForwardList.TabIndex = 2
        Me.WebBrowserJarlMultiForwardList.Visible = False
        '
        'TimerJarlMultiForwardList
        '
        Me.TimerJarlMultiForwardList.Interval = 60000
        '
        'DataGridViewJarlMultiForwardList
        '
        Me.DataGridViewJarlMultiForwardList.AllowUserToAddRows = False
        Me.DataGridViewJarlMultiForwardList.AllowUserToDeleteRows = False
        Me.DataGridViewJarlMultiForwardList.AllowUserToResizeColumns = False
        Me.DataGridViewJarlMultiForwardList.AllowUserToResizeRows = False
        Me.DataGridViewJarlMultiForwardList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewJarlMultiForwardList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnNumber, Me.ColumnCallsign, Me.ColumnMod, Me.ColumnRptName, Me.ColumnConnect, Me.ColumnReceive, Me.ColumnTransmit})
        Me.DataGridViewJarlMultiForwardList.Location = New System.Drawing.Point(13, 12)
        Me.DataGridViewJarlMultiForwardList.MultiSelect = False
        Me.DataGridViewJarlMultiForwardList.Name = "DataGridViewJarlMultiForwardList"
        Me.DataGridViewJarlMultiForwardList.ReadOnly = True
        Me.DataGridViewJarlMultiForwardList.RowTemplate.Height = 21
        Me.DataGridViewJarlMultiForwardList.Size = New System.Drawing.Size(522, 482)
        Me.DataGridViewJarlMultiForwardList.TabIndex = 3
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
        'ColumnCallsign
        '
        Me.ColumnCallsign.Frozen = True
        Me.ColumnCallsign.HeaderText = "Callsign"
        Me.ColumnCallsign.MaxInputLength = 10
        Me.ColumnCallsign.Name = "ColumnCallsign"
        Me.ColumnCallsign.ReadOnly = True
        Me.ColumnCallsign.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnCallsign.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnCallsign.Width = 80
        '
        'ColumnMod
        '
        Me.ColumnMod.Frozen = True
        Me.ColumnMod.HeaderText = "Mod"
        Me.ColumnMod.MaxInputLength = 1
        Me.ColumnMod.Name = "ColumnMod"
        Me.ColumnMod.ReadOnly = True
        Me.ColumnMod.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnMod.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnMod.Width = 50
        '
        'ColumnRptName
        '
        Me.ColumnRptName.Frozen = True
        Me.ColumnRptName.HeaderText = "RptName"
        Me.ColumnRptName.MaxInputLength = 20
        Me.ColumnRptName.Name = "ColumnRptName"
        Me.ColumnRptName.ReadOnly = True
        Me.ColumnRptName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnRptName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnRptName.Width = 120
        '
        'ColumnConnect
        '
        Me.ColumnConnect.Frozen = True
        Me.ColumnConnect.HeaderText = "Connect"
        Me.ColumnConnect.MaxInputLength = 2
        Me.ColumnConnect.Name = "ColumnConnect"
        Me.ColumnConnect.ReadOnly = True
        Me.ColumnConnect.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnConnect.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnConnect.Width = 50
        '
        'ColumnReceive
        '
        Me.ColumnReceive.Frozen = True
        Me.ColumnReceive.HeaderText = "Receive"
        Me.ColumnReceive.MaxInputLength = 2
        Me.ColumnReceive.Name = "ColumnReceive"
        Me.ColumnReceive.ReadOnly = True
        Me.ColumnReceive.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnReceive.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnReceive.Width = 50
        '
        'ColumnTransmit
        '
        Me.ColumnTransmit.Frozen = True
        Me.ColumnTransmit.HeaderText = "Transmit"
        Me.ColumnTransmit.MaxInputLength = 2
        Me.ColumnTransmit.Name = "ColumnTransmit"
        Me.ColumnTransmit.ReadOnly = True
        Me.ColumnTransmit.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnTransmit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnTransmit.Width = 60
        '
        'DialogDvJarlMultiForwardList
        '
        Me.AcceptButton = Me.Select_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Close_Button
        Me.ClientSize = New System.Drawing.Size(550, 538)
        Me.Controls.Add(Me.DataGridViewJarlMultiForwardList)
        Me.Controls.Add(Me.WebBrowserJarlMultiForwardList)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogDvJarlMultiForwardList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Jarl Multi Forward List"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.DataGridViewJarlMultiForwardList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Select_Button As System.Windows.Forms.Button
    Friend WithEvents Close_Button As System.Windows.Forms.Button
    Friend WithEvents WebBrowserJarlMultiForwardList As System.Windows.Forms.WebBrowser
    Friend WithEvents TimerJarlMultiForwardList As System.Windows.Forms.Timer
    Friend WithEvents DataGridViewJarlMultiForwardList As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnCallsign As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnMod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnRptName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnConnect As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnReceive As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnTransmit As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
