<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiSpettro
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Me.compBtn2 = New System.Windows.Forms.RadioButton()
        Me.DuttTxt = New System.Windows.Forms.TextBox()
        Me.DuttLbl = New System.Windows.Forms.Label()
        Me.smorzLbl1 = New System.Windows.Forms.Label()
        Me.smorzLbl2 = New System.Windows.Forms.Label()
        Me.smorzTxt = New System.Windows.Forms.TextBox()
        Me.smorzLbl3 = New System.Windows.Forms.Label()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.compBtn1 = New System.Windows.Forms.RadioButton()
        Me.ParamLbl = New System.Windows.Forms.Label()
        Me.compLbl = New System.Windows.Forms.Label()
        Me.rTxt = New System.Windows.Forms.TextBox()
        Me.betaTxt = New System.Windows.Forms.TextBox()
        Me.alfaTxt = New System.Windows.Forms.TextBox()
        Me.rLbl = New System.Windows.Forms.Label()
        Me.betaLbl = New System.Windows.Forms.Label()
        Me.alfaLbl = New System.Windows.Forms.Label()
        Me.smorzChk = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'compBtn2
        '
        Me.compBtn2.AutoSize = True
        Me.compBtn2.Location = New System.Drawing.Point(23, 156)
        Me.compBtn2.Name = "compBtn2"
        Me.compBtn2.Size = New System.Drawing.Size(140, 17)
        Me.compBtn2.TabIndex = 4
        Me.compBtn2.Text = "modello di Takeda-Otani"
        Me.compBtn2.UseVisualStyleBackColor = True
        '
        'DuttTxt
        '
        Me.DuttTxt.Location = New System.Drawing.Point(230, 72)
        Me.DuttTxt.Name = "DuttTxt"
        Me.DuttTxt.Size = New System.Drawing.Size(50, 20)
        Me.DuttTxt.TabIndex = 1
        '
        'DuttLbl
        '
        Me.DuttLbl.AutoSize = True
        Me.DuttLbl.Location = New System.Drawing.Point(20, 75)
        Me.DuttLbl.Name = "DuttLbl"
        Me.DuttLbl.Size = New System.Drawing.Size(42, 13)
        Me.DuttLbl.TabIndex = 35
        Me.DuttLbl.Text = "Duttilità"
        '
        'smorzLbl1
        '
        Me.smorzLbl1.AutoSize = True
        Me.smorzLbl1.Location = New System.Drawing.Point(20, 20)
        Me.smorzLbl1.Name = "smorzLbl1"
        Me.smorzLbl1.Size = New System.Drawing.Size(130, 13)
        Me.smorzLbl1.TabIndex = 41
        Me.smorzLbl1.Text = "Smorzamento percentuale"
        '
        'smorzLbl2
        '
        Me.smorzLbl2.AutoSize = True
        Me.smorzLbl2.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.smorzLbl2.Location = New System.Drawing.Point(203, 20)
        Me.smorzLbl2.Name = "smorzLbl2"
        Me.smorzLbl2.Size = New System.Drawing.Size(21, 13)
        Me.smorzLbl2.TabIndex = 44
        Me.smorzLbl2.Text = "x ="
        '
        'smorzTxt
        '
        Me.smorzTxt.Location = New System.Drawing.Point(230, 17)
        Me.smorzTxt.Name = "smorzTxt"
        Me.smorzTxt.Size = New System.Drawing.Size(50, 20)
        Me.smorzTxt.TabIndex = 0
        '
        'smorzLbl3
        '
        Me.smorzLbl3.AutoSize = True
        Me.smorzLbl3.Location = New System.Drawing.Point(297, 20)
        Me.smorzLbl3.Name = "smorzLbl3"
        Me.smorzLbl3.Size = New System.Drawing.Size(15, 13)
        Me.smorzLbl3.TabIndex = 48
        Me.smorzLbl3.Text = "%"
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(130, 215)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 3
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(270, 215)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 4
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'compBtn1
        '
        Me.compBtn1.AutoSize = True
        Me.compBtn1.Checked = True
        Me.compBtn1.Location = New System.Drawing.Point(23, 133)
        Me.compBtn1.Name = "compBtn1"
        Me.compBtn1.Size = New System.Drawing.Size(139, 17)
        Me.compBtn1.TabIndex = 0
        Me.compBtn1.TabStop = True
        Me.compBtn1.Text = "elast-plastico incrudente"
        Me.compBtn1.UseVisualStyleBackColor = True
        '
        'ParamLbl
        '
        Me.ParamLbl.AutoSize = True
        Me.ParamLbl.Location = New System.Drawing.Point(246, 107)
        Me.ParamLbl.Name = "ParamLbl"
        Me.ParamLbl.Size = New System.Drawing.Size(109, 13)
        Me.ParamLbl.TabIndex = 52
        Me.ParamLbl.Text = "parametri del modello:"
        '
        'compLbl
        '
        Me.compLbl.AutoSize = True
        Me.compLbl.Location = New System.Drawing.Point(20, 107)
        Me.compLbl.Name = "compLbl"
        Me.compLbl.Size = New System.Drawing.Size(201, 13)
        Me.compLbl.TabIndex = 53
        Me.compLbl.Text = "modello di comportamento dell'oscillatore:"
        '
        'rTxt
        '
        Me.rTxt.Location = New System.Drawing.Point(306, 130)
        Me.rTxt.Name = "rTxt"
        Me.rTxt.Size = New System.Drawing.Size(50, 20)
        Me.rTxt.TabIndex = 49
        '
        'betaTxt
        '
        Me.betaTxt.Location = New System.Drawing.Point(306, 184)
        Me.betaTxt.Name = "betaTxt"
        Me.betaTxt.Size = New System.Drawing.Size(50, 20)
        Me.betaTxt.TabIndex = 51
        '
        'alfaTxt
        '
        Me.alfaTxt.Location = New System.Drawing.Point(305, 155)
        Me.alfaTxt.Name = "alfaTxt"
        Me.alfaTxt.Size = New System.Drawing.Size(50, 20)
        Me.alfaTxt.TabIndex = 50
        '
        'rLbl
        '
        Me.rLbl.AutoSize = True
        Me.rLbl.Location = New System.Drawing.Point(240, 133)
        Me.rLbl.Name = "rLbl"
        Me.rLbl.Size = New System.Drawing.Size(60, 13)
        Me.rLbl.TabIndex = 56
        Me.rLbl.Text = "Kincr/Kel ="
        '
        'betaLbl
        '
        Me.betaLbl.AutoSize = True
        Me.betaLbl.Location = New System.Drawing.Point(266, 187)
        Me.betaLbl.Name = "betaLbl"
        Me.betaLbl.Size = New System.Drawing.Size(37, 13)
        Me.betaLbl.TabIndex = 55
        Me.betaLbl.Text = "beta ="
        '
        'alfaLbl
        '
        Me.alfaLbl.AutoSize = True
        Me.alfaLbl.Location = New System.Drawing.Point(266, 160)
        Me.alfaLbl.Name = "alfaLbl"
        Me.alfaLbl.Size = New System.Drawing.Size(33, 13)
        Me.alfaLbl.TabIndex = 54
        Me.alfaLbl.Text = "alfa ="
        '
        'smorzChk
        '
        Me.smorzChk.AutoSize = True
        Me.smorzChk.Location = New System.Drawing.Point(23, 43)
        Me.smorzChk.Name = "smorzChk"
        Me.smorzChk.Size = New System.Drawing.Size(335, 17)
        Me.smorzChk.TabIndex = 57
        Me.smorzChk.Text = "lo smorzamento è indipendente da eventuali variazioni di rigidezza"
        Me.smorzChk.UseVisualStyleBackColor = True
        '
        'DatiSpettro
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(384, 252)
        Me.Controls.Add(Me.smorzChk)
        Me.Controls.Add(Me.rLbl)
        Me.Controls.Add(Me.betaLbl)
        Me.Controls.Add(Me.alfaLbl)
        Me.Controls.Add(Me.ParamLbl)
        Me.Controls.Add(Me.compLbl)
        Me.Controls.Add(Me.rTxt)
        Me.Controls.Add(Me.betaTxt)
        Me.Controls.Add(Me.alfaTxt)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.smorzLbl3)
        Me.Controls.Add(Me.smorzTxt)
        Me.Controls.Add(Me.smorzLbl2)
        Me.Controls.Add(Me.smorzLbl1)
        Me.Controls.Add(Me.DuttLbl)
        Me.Controls.Add(Me.DuttTxt)
        Me.Controls.Add(Me.compBtn2)
        Me.Controls.Add(Me.compBtn1)
        Me.Name = "DatiSpettro"
        Me.Text = "Dati Spettro"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents compBtn2 As System.Windows.Forms.RadioButton
    Friend WithEvents DuttTxt As System.Windows.Forms.TextBox
    Friend WithEvents DuttLbl As System.Windows.Forms.Label
    Friend WithEvents smorzLbl1 As System.Windows.Forms.Label
    Friend WithEvents smorzLbl2 As System.Windows.Forms.Label
    Friend WithEvents smorzTxt As System.Windows.Forms.TextBox
    Friend WithEvents smorzLbl3 As System.Windows.Forms.Label
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents compBtn1 As System.Windows.Forms.RadioButton
    Friend WithEvents ParamLbl As System.Windows.Forms.Label
    Friend WithEvents compLbl As System.Windows.Forms.Label
    Friend WithEvents rTxt As System.Windows.Forms.TextBox
    Friend WithEvents betaTxt As System.Windows.Forms.TextBox
    Friend WithEvents alfaTxt As System.Windows.Forms.TextBox
    Friend WithEvents rLbl As System.Windows.Forms.Label
    Friend WithEvents betaLbl As System.Windows.Forms.Label
    Friend WithEvents alfaLbl As System.Windows.Forms.Label
    Friend WithEvents smorzChk As System.Windows.Forms.CheckBox
End Class
