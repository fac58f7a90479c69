<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogDvChat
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
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonAdd = New System.Windows.Forms.Button()
        Me.ComboBoxMsgSelector = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ButtonMsgSend = New System.Windows.Forms.Button()
        Me.RichTextBoxReceiveChat = New System.Windows.Forms.RichTextBox()
        Me.TextBoxSendChat = New System.Windows.Forms.TextBox()
        Me.TimerSignalTxOff = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonClose, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(591, 380)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(76, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(67, 21)
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonDelete)
        Me.GroupBox1.Controls.Add(Me.ButtonAdd)
        Me.GroupBox1.Controls.Add(Me.ComboBoxMsgSelector)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(722, 82)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Message Selector"
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(466, 31)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(86, 32)
        Me.ButtonDelete.TabIndex = 3
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Location = New System.Drawing.Point(365, 31)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(75, 32)
        Me.ButtonAdd.TabIndex = 2
        Me.ButtonAdd.Text = "Add"
        Me.ButtonAdd.UseVisualStyleBackColor = True
        '
        'ComboBoxMsgSelector
        '
        Me.ComboBoxMsgSelector.FormattingEnabled = True
        Me.ComboBoxMsgSelector.Location = New System.Drawing.Point(19, 31)
        Me.ComboBoxMsgSelector.MaxLength = 19
        Me.ComboBoxMsgSelector.Name = "ComboBoxMsgSelector"
        Me.ComboBoxMsgSelector.Size = New System.Drawing.Size(322, 32)
        Me.ComboBoxMsgSelector.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ButtonMsgSend)
        Me.GroupBox2.Controls.Add(Me.RichTextBoxReceiveChat)
        Me.GroupBox2.Controls.Add(Me.TextBoxSendChat)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 115)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(722, 259)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Chat Message"
        '
        'ButtonMsgSend
        '
        Me.ButtonMsgSend.Enabled = False
        Me.ButtonMsgSend.Location = New System.Drawing.Point(406, 26)
        Me.ButtonMsgSend.Name = "ButtonMsgSend"
        Me.ButtonMsgSend.Size = New System.Drawing.Size(95, 34)
        Me.ButtonMsgSend.TabIndex = 2
        Me.ButtonMsgSend.Text = "Send"
        Me.ButtonMsgSend.UseVisualStyleBackColor = True
        '
        'RichTextBoxReceiveChat
        '
        Me.RichTextBoxReceiveChat.Location = New System.Drawing.Point(19, 68)
        Me.RichTextBoxReceiveChat.Name = "RichTextBoxReceiveChat"
        Me.RichTextBoxReceiveChat.Size = New System.Drawing.Size(685, 177)
        Me.RichTextBoxReceiveChat.TabIndex = 1
        Me.RichTextBoxReceiveChat.Text = ""
        '
        'TextBoxSendChat
        '
        Me.TextBoxSendChat.Location = New System.Drawing.Point(19, 29)
        Me.TextBoxSendChat.MaxLength = 19
        Me.TextBoxSendChat.Name = "TextBoxSendChat"
        Me.TextBoxSendChat.Size = New System.Drawing.Size(322, 31)
        Me.TextBoxSendChat.TabIndex = 0
        '
        'TimerSignalTxOff
        '
        Me.TimerSignalTxOff.Interval = 1000
        '
        'DialogDvChat
        '
        Me.AcceptButton = Me.ButtonMsgSend
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 418)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogDvChat"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DvChat"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxMsgSelector As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxSendChat As System.Windows.Forms.TextBox
    Friend WithEvents RichTextBoxReceiveChat As System.Windows.Forms.RichTextBox
    Friend WithEvents ButtonMsgSend As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents TimerSignalTxOff As System.Windows.Forms.Timer
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
End Class
