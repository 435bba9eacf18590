<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Calcurater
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Calcurater))
        Me.ErrorButton = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.ButtonPeriod = New System.Windows.Forms.Button
        Me.Button00 = New System.Windows.Forms.Button
        Me.Button0 = New System.Windows.Forms.Button
        Me.ButtonDiv = New System.Windows.Forms.Button
        Me.ButtonMulti = New System.Windows.Forms.Button
        Me.ButtonSub = New System.Windows.Forms.Button
        Me.ButtonAdd = New System.Windows.Forms.Button
        Me.ButtonCA = New System.Windows.Forms.Button
        Me.ButtonCE = New System.Windows.Forms.Button
        Me.ButtonShift = New System.Windows.Forms.Button
        Me.ButtonCS = New System.Windows.Forms.Button
        Me.ButtonEqual = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.VATButton = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBoxRound = New System.Windows.Forms.ComboBox
        Me.ComboBoxSubOrder = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ErrorButton
        '
        Me.ErrorButton.BackColor = System.Drawing.Color.LightGray
        Me.ErrorButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ErrorButton.ForeColor = System.Drawing.Color.LightGray
        Me.ErrorButton.Location = New System.Drawing.Point(14, 12)
        Me.ErrorButton.Name = "ErrorButton"
        Me.ErrorButton.Size = New System.Drawing.Size(33, 26)
        Me.ErrorButton.TabIndex = 23
        Me.ErrorButton.Text = "E"
        Me.ErrorButton.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextBox1.Location = New System.Drawing.Point(51, 12)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(136, 26)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button7.Location = New System.Drawing.Point(13, 80)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(45, 24)
        Me.Button7.TabIndex = 2
        Me.Button7.Text = "７"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button9.Location = New System.Drawing.Point(111, 80)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(45, 24)
        Me.Button9.TabIndex = 3
        Me.Button9.Text = "９"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button8.Location = New System.Drawing.Point(62, 80)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(45, 24)
        Me.Button8.TabIndex = 4
        Me.Button8.Text = "８"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button6.Location = New System.Drawing.Point(111, 110)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(45, 24)
        Me.Button6.TabIndex = 7
        Me.Button6.Text = "６"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button5.Location = New System.Drawing.Point(62, 110)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(45, 24)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "５"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button4.Location = New System.Drawing.Point(13, 110)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(45, 24)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "４"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New System.Drawing.Point(111, 140)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(45, 24)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "３"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.Location = New System.Drawing.Point(62, 140)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 24)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "２"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(13, 140)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 24)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "１"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'ButtonPeriod
        '
        Me.ButtonPeriod.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonPeriod.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonPeriod.Location = New System.Drawing.Point(111, 170)
        Me.ButtonPeriod.Name = "ButtonPeriod"
        Me.ButtonPeriod.Size = New System.Drawing.Size(45, 24)
        Me.ButtonPeriod.TabIndex = 13
        Me.ButtonPeriod.Text = " ．"
        Me.ButtonPeriod.UseVisualStyleBackColor = False
        '
        'Button00
        '
        Me.Button00.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button00.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button00.Location = New System.Drawing.Point(62, 170)
        Me.Button00.Name = "Button00"
        Me.Button00.Size = New System.Drawing.Size(45, 24)
        Me.Button00.TabIndex = 12
        Me.Button00.Text = "００"
        Me.Button00.UseVisualStyleBackColor = False
        '
        'Button0
        '
        Me.Button0.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button0.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button0.Location = New System.Drawing.Point(13, 170)
        Me.Button0.Name = "Button0"
        Me.Button0.Size = New System.Drawing.Size(45, 24)
        Me.Button0.TabIndex = 11
        Me.Button0.Text = "０"
        Me.Button0.UseVisualStyleBackColor = False
        '
        'ButtonDiv
        '
        Me.ButtonDiv.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonDiv.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDiv.Location = New System.Drawing.Point(162, 79)
        Me.ButtonDiv.Name = "ButtonDiv"
        Me.ButtonDiv.Size = New System.Drawing.Size(40, 24)
        Me.ButtonDiv.TabIndex = 14
        Me.ButtonDiv.Text = "÷"
        Me.ButtonDiv.UseVisualStyleBackColor = False
        '
        'ButtonMulti
        '
        Me.ButtonMulti.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonMulti.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonMulti.Location = New System.Drawing.Point(162, 109)
        Me.ButtonMulti.Name = "ButtonMulti"
        Me.ButtonMulti.Size = New System.Drawing.Size(40, 24)
        Me.ButtonMulti.TabIndex = 15
        Me.ButtonMulti.Text = "×"
        Me.ButtonMulti.UseVisualStyleBackColor = False
        '
        'ButtonSub
        '
        Me.ButtonSub.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonSub.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonSub.Location = New System.Drawing.Point(162, 140)
        Me.ButtonSub.Name = "ButtonSub"
        Me.ButtonSub.Size = New System.Drawing.Size(40, 24)
        Me.ButtonSub.TabIndex = 16
        Me.ButtonSub.Text = "－"
        Me.ButtonSub.UseVisualStyleBackColor = False
        '
        'ButtonAdd
        '
        Me.ButtonAdd.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonAdd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonAdd.Location = New System.Drawing.Point(162, 170)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(40, 24)
        Me.ButtonAdd.TabIndex = 17
        Me.ButtonAdd.Text = "＋"
        Me.ButtonAdd.UseVisualStyleBackColor = False
        '
        'ButtonCA
        '
        Me.ButtonCA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonCA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonCA.Location = New System.Drawing.Point(211, 79)
        Me.ButtonCA.Name = "ButtonCA"
        Me.ButtonCA.Size = New System.Drawing.Size(40, 24)
        Me.ButtonCA.TabIndex = 18
        Me.ButtonCA.Text = "Ｃ"
        Me.ButtonCA.UseVisualStyleBackColor = False
        '
        'ButtonCE
        '
        Me.ButtonCE.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonCE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonCE.Location = New System.Drawing.Point(211, 109)
        Me.ButtonCE.Name = "ButtonCE"
        Me.ButtonCE.Size = New System.Drawing.Size(40, 24)
        Me.ButtonCE.TabIndex = 19
        Me.ButtonCE.Text = "CE"
        Me.ButtonCE.UseVisualStyleBackColor = False
        '
        'ButtonShift
        '
        Me.ButtonShift.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonShift.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonShift.Location = New System.Drawing.Point(211, 140)
        Me.ButtonShift.Name = "ButtonShift"
        Me.ButtonShift.Size = New System.Drawing.Size(40, 24)
        Me.ButtonShift.TabIndex = 20
        Me.ButtonShift.Text = "⇒"
        Me.ButtonShift.UseVisualStyleBackColor = False
        '
        'ButtonCS
        '
        Me.ButtonCS.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonCS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonCS.Location = New System.Drawing.Point(211, 170)
        Me.ButtonCS.Name = "ButtonCS"
        Me.ButtonCS.Size = New System.Drawing.Size(40, 24)
        Me.ButtonCS.TabIndex = 21
        Me.ButtonCS.Text = "±"
        Me.ButtonCS.UseVisualStyleBackColor = False
        '
        'ButtonEqual
        '
        Me.ButtonEqual.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonEqual.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonEqual.Location = New System.Drawing.Point(13, 206)
        Me.ButtonEqual.Name = "ButtonEqual"
        Me.ButtonEqual.Size = New System.Drawing.Size(76, 22)
        Me.ButtonEqual.TabIndex = 22
        Me.ButtonEqual.Text = "＝"
        Me.ButtonEqual.UseVisualStyleBackColor = False
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonOK.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(111, 206)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(73, 22)
        Me.ButtonOK.TabIndex = 24
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(190, 206)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(61, 22)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'VATButton
        '
        Me.VATButton.BackColor = System.Drawing.Color.WhiteSmoke
        Me.VATButton.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VATButton.Location = New System.Drawing.Point(193, 10)
        Me.VATButton.Name = "VATButton"
        Me.VATButton.Size = New System.Drawing.Size(59, 30)
        Me.VATButton.TabIndex = 25
        Me.VATButton.Text = "税加算"
        Me.VATButton.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        '
        'ComboBoxRound
        '
        Me.ComboBoxRound.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRound.FormattingEnabled = True
        Me.ComboBoxRound.Location = New System.Drawing.Point(177, 44)
        Me.ComboBoxRound.Name = "ComboBoxRound"
        Me.ComboBoxRound.Size = New System.Drawing.Size(75, 21)
        Me.ComboBoxRound.TabIndex = 26
        '
        'ComboBoxSubOrder
        '
        Me.ComboBoxSubOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSubOrder.FormattingEnabled = True
        Me.ComboBoxSubOrder.Location = New System.Drawing.Point(77, 44)
        Me.ComboBoxSubOrder.Margin = New System.Windows.Forms.Padding(12, 3, 3, 3)
        Me.ComboBoxSubOrder.Name = "ComboBoxSubOrder"
        Me.ComboBoxSubOrder.Size = New System.Drawing.Size(35, 21)
        Me.ComboBoxSubOrder.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(14, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "小数の桁"
        '
        'Calcurater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Blue
        Me.ClientSize = New System.Drawing.Size(266, 241)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBoxSubOrder)
        Me.Controls.Add(Me.ComboBoxRound)
        Me.Controls.Add(Me.VATButton)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonEqual)
        Me.Controls.Add(Me.ButtonCS)
        Me.Controls.Add(Me.ButtonShift)
        Me.Controls.Add(Me.ButtonCE)
        Me.Controls.Add(Me.ButtonCA)
        Me.Controls.Add(Me.ButtonAdd)
        Me.Controls.Add(Me.ButtonSub)
        Me.Controls.Add(Me.ButtonMulti)
        Me.Controls.Add(Me.ButtonDiv)
        Me.Controls.Add(Me.ButtonPeriod)
        Me.Controls.Add(Me.Button00)
        Me.Controls.Add(Me.Button0)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ErrorButton)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Calcurater"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "電卓"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorButton As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ButtonPeriod As System.Windows.Forms.Button
    Friend WithEvents Button00 As System.Windows.Forms.Button
    Friend WithEvents Button0 As System.Windows.Forms.Button
    Friend WithEvents ButtonDiv As System.Windows.Forms.Button
    Friend WithEvents ButtonMulti As System.Windows.Forms.Button
    Friend WithEvents ButtonSub As System.Windows.Forms.Button
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonCA As System.Windows.Forms.Button
    Friend WithEvents ButtonCE As System.Windows.Forms.Button
    Friend WithEvents ButtonShift As System.Windows.Forms.Button
    Friend WithEvents ButtonCS As System.Windows.Forms.Button
    Friend WithEvents ButtonEqual As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents VATButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ComboBoxRound As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSubOrder As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
