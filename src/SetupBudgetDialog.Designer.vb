<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetupBudgetDialog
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
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetupBudgetDialog))
Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
Me.OK_Button = New System.Windows.Forms.Button()
Me.Cancel_Button = New System.Windows.Forms.Button()
Me.PictureBox1 = New System.Windows.Forms.PictureBox()
Me.VScrollBar = New System.Windows.Forms.VScrollBar()
Me.Panel1 = New System.Windows.Forms.Panel()
Me.Setup = New System.Windows.Forms.Button()
Me.IDText = New System.Windows.Forms.TextBox()
Me.Label4 = New System.Windows.Forms.Label()
Me.Edit = New System.Windows.Forms.Button()
Me.Cancel = New System.Windows.Forms.Button()
Me.PaymentButton = New System.Windows.Forms.RadioButton()
Me.IncomeButton = New System.Windows.Forms.RadioButton()
Me.BudgetText = New System.Windows.Forms.TextBox()
Me.Label2 = New System.Windows.Forms.Label()
Me.CodeText = New System.Windows.Forms.TextBox()
Me.Label1 = New System.Windows.Forms.Label()
Me.Panel2 = New System.Windows.Forms.Panel()
Me.EndButton = New System.Windows.Forms.Button()
Me.DownButton = New System.Windows.Forms.Button()
Me.UpButton = New System.Windows.Forms.Button()
Me.DeleteButton = New System.Windows.Forms.Button()
Me.Label3 = New System.Windows.Forms.Label()
Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
Me.TableLayoutPanel1.SuspendLayout()
CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
Me.Panel1.SuspendLayout()
Me.Panel2.SuspendLayout()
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
Me.TableLayoutPanel1.Location = New System.Drawing.Point(339, 442)
Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
Me.TableLayoutPanel1.RowCount = 1
Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
Me.TableLayoutPanel1.Size = New System.Drawing.Size(199, 32)
Me.TableLayoutPanel1.TabIndex = 0
'
'OK_Button
'
Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
Me.OK_Button.Location = New System.Drawing.Point(10, 3)
Me.OK_Button.Name = "OK_Button"
Me.OK_Button.Size = New System.Drawing.Size(78, 25)
Me.OK_Button.TabIndex = 1
Me.OK_Button.Text = "OK"
'
'Cancel_Button
'
Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.Cancel_Button.Location = New System.Drawing.Point(110, 3)
Me.Cancel_Button.Name = "Cancel_Button"
Me.Cancel_Button.Size = New System.Drawing.Size(78, 25)
Me.Cancel_Button.TabIndex = 0
Me.Cancel_Button.Text = "キャンセル"
'
'PictureBox1
'
Me.PictureBox1.Location = New System.Drawing.Point(30, 22)
Me.PictureBox1.Name = "PictureBox1"
Me.PictureBox1.Size = New System.Drawing.Size(486, 307)
Me.PictureBox1.TabIndex = 1
Me.PictureBox1.TabStop = False
'
'VScrollBar
'
Me.VScrollBar.LargeChange = 1
Me.VScrollBar.Location = New System.Drawing.Point(519, 22)
Me.VScrollBar.Name = "VScrollBar"
Me.VScrollBar.Size = New System.Drawing.Size(19, 307)
Me.VScrollBar.TabIndex = 14
'
'Panel1
'
Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
Me.Panel1.Controls.Add(Me.Setup)
Me.Panel1.Controls.Add(Me.IDText)
Me.Panel1.Controls.Add(Me.Label4)
Me.Panel1.Controls.Add(Me.Edit)
Me.Panel1.Controls.Add(Me.Cancel)
Me.Panel1.Controls.Add(Me.PaymentButton)
Me.Panel1.Controls.Add(Me.IncomeButton)
Me.Panel1.Controls.Add(Me.BudgetText)
Me.Panel1.Controls.Add(Me.Label2)
Me.Panel1.Controls.Add(Me.CodeText)
Me.Panel1.Controls.Add(Me.Label1)
Me.Panel1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.Panel1.Location = New System.Drawing.Point(30, 335)
Me.Panel1.Name = "Panel1"
Me.Panel1.Size = New System.Drawing.Size(477, 76)
Me.Panel1.TabIndex = 3
'
'Setup
'
Me.Setup.Location = New System.Drawing.Point(390, 41)
Me.Setup.Name = "Setup"
Me.Setup.Size = New System.Drawing.Size(65, 24)
Me.Setup.TabIndex = 6
Me.Setup.Text = "新規"
Me.Setup.UseVisualStyleBackColor = True
'
'IDText
'
Me.IDText.BackColor = System.Drawing.Color.White
Me.IDText.ForeColor = System.Drawing.Color.Blue
Me.IDText.Location = New System.Drawing.Point(30, 10)
Me.IDText.Name = "IDText"
Me.IDText.ReadOnly = True
Me.IDText.Size = New System.Drawing.Size(27, 20)
Me.IDText.TabIndex = 11
Me.IDText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
'
'Label4
'
Me.Label4.AutoSize = True
Me.Label4.Location = New System.Drawing.Point(9, 13)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(21, 13)
Me.Label4.TabIndex = 8
Me.Label4.Text = "ＩＤ"
'
'Edit
'
Me.Edit.Location = New System.Drawing.Point(318, 41)
Me.Edit.Name = "Edit"
Me.Edit.Size = New System.Drawing.Size(65, 24)
Me.Edit.TabIndex = 7
Me.Edit.Text = "設定"
Me.Edit.UseVisualStyleBackColor = True
'
'Cancel
'
Me.Cancel.Location = New System.Drawing.Point(247, 41)
Me.Cancel.Name = "Cancel"
Me.Cancel.Size = New System.Drawing.Size(65, 24)
Me.Cancel.TabIndex = 8
Me.Cancel.Text = "中止"
Me.Cancel.UseVisualStyleBackColor = True
'
'PaymentButton
'
Me.PaymentButton.AutoSize = True
Me.PaymentButton.Location = New System.Drawing.Point(133, 45)
Me.PaymentButton.Name = "PaymentButton"
Me.PaymentButton.Size = New System.Drawing.Size(51, 17)
Me.PaymentButton.TabIndex = 9
Me.PaymentButton.TabStop = True
Me.PaymentButton.Text = "支出"
Me.PaymentButton.UseVisualStyleBackColor = True
'
'IncomeButton
'
Me.IncomeButton.AutoSize = True
Me.IncomeButton.Location = New System.Drawing.Point(66, 45)
Me.IncomeButton.Name = "IncomeButton"
Me.IncomeButton.Size = New System.Drawing.Size(51, 17)
Me.IncomeButton.TabIndex = 10
Me.IncomeButton.TabStop = True
Me.IncomeButton.Text = "収入"
Me.IncomeButton.UseVisualStyleBackColor = True
'
'BudgetText
'
Me.BudgetText.ImeMode = System.Windows.Forms.ImeMode.Off
Me.BudgetText.Location = New System.Drawing.Point(360, 10)
Me.BudgetText.MaxLength = 10
Me.BudgetText.Name = "BudgetText"
Me.BudgetText.Size = New System.Drawing.Size(95, 20)
Me.BudgetText.TabIndex = 13
Me.BudgetText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
'
'Label2
'
Me.Label2.AutoSize = True
Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.Label2.Location = New System.Drawing.Point(295, 13)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(59, 13)
Me.Label2.TabIndex = 2
Me.Label2.Text = "予算金額"
'
'CodeText
'
Me.CodeText.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.CodeText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
Me.CodeText.Location = New System.Drawing.Point(135, 10)
Me.CodeText.MaxLength = 12
Me.CodeText.Name = "CodeText"
Me.CodeText.Size = New System.Drawing.Size(141, 20)
Me.CodeText.TabIndex = 12
'
'Label1
'
Me.Label1.AutoSize = True
Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.Label1.Location = New System.Drawing.Point(71, 13)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(59, 13)
Me.Label1.TabIndex = 0
Me.Label1.Text = "科目名称"
'
'Panel2
'
Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
Me.Panel2.Controls.Add(Me.EndButton)
Me.Panel2.Controls.Add(Me.DownButton)
Me.Panel2.Controls.Add(Me.UpButton)
Me.Panel2.Controls.Add(Me.DeleteButton)
Me.Panel2.Controls.Add(Me.Label3)
Me.Panel2.Location = New System.Drawing.Point(30, 420)
Me.Panel2.Name = "Panel2"
Me.Panel2.Size = New System.Drawing.Size(257, 51)
Me.Panel2.TabIndex = 4
'
'EndButton
'
Me.EndButton.Location = New System.Drawing.Point(195, 22)
Me.EndButton.Name = "EndButton"
Me.EndButton.Size = New System.Drawing.Size(45, 25)
Me.EndButton.TabIndex = 2
Me.EndButton.Text = "終了"
Me.EndButton.UseVisualStyleBackColor = True
'
'DownButton
'
Me.DownButton.Location = New System.Drawing.Point(133, 22)
Me.DownButton.Name = "DownButton"
Me.DownButton.Size = New System.Drawing.Size(45, 25)
Me.DownButton.TabIndex = 3
Me.DownButton.Tag = ""
Me.DownButton.Text = "▼"
Me.DownButton.UseVisualStyleBackColor = True
'
'UpButton
'
Me.UpButton.Location = New System.Drawing.Point(72, 22)
Me.UpButton.Name = "UpButton"
Me.UpButton.Size = New System.Drawing.Size(45, 25)
Me.UpButton.TabIndex = 4
Me.UpButton.Text = "▲"
Me.UpButton.UseVisualStyleBackColor = True
'
'DeleteButton
'
Me.DeleteButton.Location = New System.Drawing.Point(10, 22)
Me.DeleteButton.Name = "DeleteButton"
Me.DeleteButton.Size = New System.Drawing.Size(45, 25)
Me.DeleteButton.TabIndex = 5
Me.DeleteButton.Text = "削除"
Me.DeleteButton.UseVisualStyleBackColor = True
'
'Label3
'
Me.Label3.AutoSize = True
Me.Label3.Location = New System.Drawing.Point(103, 0)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(57, 13)
Me.Label3.TabIndex = 0
Me.Label3.Text = "行の操作"
'
'Timer1
'
'
'SetupBudgetDialog
'
Me.AcceptButton = Me.OK_Button
Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.Color.White
Me.ClientSize = New System.Drawing.Size(560, 482)
Me.Controls.Add(Me.Panel2)
Me.Controls.Add(Me.Panel1)
Me.Controls.Add(Me.VScrollBar)
Me.Controls.Add(Me.PictureBox1)
Me.Controls.Add(Me.TableLayoutPanel1)
Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "SetupBudgetDialog"
Me.ShowInTaskbar = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "予算設定"
Me.TableLayoutPanel1.ResumeLayout(False)
CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
Me.Panel1.ResumeLayout(False)
Me.Panel1.PerformLayout()
Me.Panel2.ResumeLayout(False)
Me.Panel2.PerformLayout()
Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents VScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CodeText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PaymentButton As System.Windows.Forms.RadioButton
    Friend WithEvents IncomeButton As System.Windows.Forms.RadioButton
    Friend WithEvents BudgetText As System.Windows.Forms.TextBox
    Friend WithEvents Edit As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents DownButton As System.Windows.Forms.Button
    Friend WithEvents UpButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents IDText As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Setup As System.Windows.Forms.Button

End Class
