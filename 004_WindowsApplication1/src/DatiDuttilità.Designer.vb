<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiDuttilità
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DuttLbl = New System.Windows.Forms.Label()
        Me.DuttTxt = New System.Windows.Forms.TextBox()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.NL_Grp = New System.Windows.Forms.GroupBox()
        Me.compBtn2 = New System.Windows.Forms.RadioButton()
        Me.ParamLbl = New System.Windows.Forms.Label()
        Me.compLbl = New System.Windows.Forms.Label()
        Me.rLbl = New System.Windows.Forms.Label()
        Me.rTxt = New System.Windows.Forms.TextBox()
        Me.betaLbl = New System.Windows.Forms.Label()
        Me.betaTxt = New System.Windows.Forms.TextBox()
        Me.alfaLbl = New System.Windows.Forms.Label()
        Me.alfaTxt = New System.Windows.Forms.TextBox()
        Me.compBtn1 = New System.Windows.Forms.RadioButton()
        Me.NL_Grp.SuspendLayout()
        Me.SuspendLayout()
        '
        'DuttLbl
        '
        Me.DuttLbl.AutoSize = True
        Me.DuttLbl.Location = New System.Drawing.Point(20, 20)
        Me.DuttLbl.Name = "DuttLbl"
        Me.DuttLbl.Size = New System.Drawing.Size(207, 13)
        Me.DuttLbl.TabIndex = 37
        Me.DuttLbl.Text = "Duttilità da usare nel determinare lo spettro"
        '
        'DuttTxt
        '
        Me.DuttTxt.Location = New System.Drawing.Point(315, 17)
        Me.DuttTxt.Name = "DuttTxt"
        Me.DuttTxt.Size = New System.Drawing.Size(50, 20)
        Me.DuttTxt.TabIndex = 0
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(290, 204)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 2
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(150, 204)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 1
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'NL_Grp
        '
        Me.NL_Grp.Controls.Add(Me.compBtn2)
        Me.NL_Grp.Controls.Add(Me.ParamLbl)
        Me.NL_Grp.Controls.Add(Me.compLbl)
        Me.NL_Grp.Controls.Add(Me.rLbl)
        Me.NL_Grp.Controls.Add(Me.rTxt)
        Me.NL_Grp.Controls.Add(Me.betaLbl)
        Me.NL_Grp.Controls.Add(Me.betaTxt)
        Me.NL_Grp.Controls.Add(Me.alfaLbl)
        Me.NL_Grp.Controls.Add(Me.alfaTxt)
        Me.NL_Grp.Controls.Add(Me.compBtn1)
        Me.NL_Grp.Location = New System.Drawing.Point(21, 63)
        Me.NL_Grp.Name = "NL_Grp"
        Me.NL_Grp.Size = New System.Drawing.Size(363, 133)
        Me.NL_Grp.TabIndex = 41
        Me.NL_Grp.TabStop = False
        Me.NL_Grp.Text = "parametri del modello non lineare da modificare in Impostazioni"
        '
        'compBtn2
        '
        Me.compBtn2.AutoSize = True
        Me.compBtn2.Enabled = False
        Me.compBtn2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.compBtn2.Location = New System.Drawing.Point(7, 79)
        Me.compBtn2.Name = "compBtn2"
        Me.compBtn2.Size = New System.Drawing.Size(140, 17)
        Me.compBtn2.TabIndex = 31
        Me.compBtn2.Text = "modello di Takeda-Otani"
        Me.compBtn2.UseVisualStyleBackColor = True
        '
        'ParamLbl
        '
        Me.ParamLbl.AutoSize = True
        Me.ParamLbl.Enabled = False
        Me.ParamLbl.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ParamLbl.Location = New System.Drawing.Point(254, 28)
        Me.ParamLbl.Name = "ParamLbl"
        Me.ParamLbl.Size = New System.Drawing.Size(109, 13)
        Me.ParamLbl.TabIndex = 38
        Me.ParamLbl.Text = "parametri del modello:"
        '
        'compLbl
        '
        Me.compLbl.AutoSize = True
        Me.compLbl.Enabled = False
        Me.compLbl.ForeColor = System.Drawing.SystemColors.GrayText
        Me.compLbl.Location = New System.Drawing.Point(6, 28)
        Me.compLbl.Name = "compLbl"
        Me.compLbl.Size = New System.Drawing.Size(201, 13)
        Me.compLbl.TabIndex = 39
        Me.compLbl.Text = "modello di comportamento dell'oscillatore:"
        '
        'rLbl
        '
        Me.rLbl.AutoSize = True
        Me.rLbl.Enabled = False
        Me.rLbl.ForeColor = System.Drawing.SystemColors.GrayText
        Me.rLbl.Location = New System.Drawing.Point(231, 54)
        Me.rLbl.Name = "rLbl"
        Me.rLbl.Size = New System.Drawing.Size(60, 13)
        Me.rLbl.TabIndex = 35
        Me.rLbl.Text = "Kincr/Kel ="
        '
        'rTxt
        '
        Me.rTxt.Enabled = False
        Me.rTxt.ForeColor = System.Drawing.SystemColors.GrayText
        Me.rTxt.Location = New System.Drawing.Point(294, 51)
        Me.rTxt.Name = "rTxt"
        Me.rTxt.Size = New System.Drawing.Size(50, 20)
        Me.rTxt.TabIndex = 34
        '
        'betaLbl
        '
        Me.betaLbl.AutoSize = True
        Me.betaLbl.Enabled = False
        Me.betaLbl.ForeColor = System.Drawing.SystemColors.GrayText
        Me.betaLbl.Location = New System.Drawing.Point(257, 108)
        Me.betaLbl.Name = "betaLbl"
        Me.betaLbl.Size = New System.Drawing.Size(37, 13)
        Me.betaLbl.TabIndex = 32
        Me.betaLbl.Text = "beta ="
        '
        'betaTxt
        '
        Me.betaTxt.Enabled = False
        Me.betaTxt.ForeColor = System.Drawing.SystemColors.GrayText
        Me.betaTxt.Location = New System.Drawing.Point(294, 105)
        Me.betaTxt.Name = "betaTxt"
        Me.betaTxt.Size = New System.Drawing.Size(50, 20)
        Me.betaTxt.TabIndex = 37
        '
        'alfaLbl
        '
        Me.alfaLbl.AutoSize = True
        Me.alfaLbl.Enabled = False
        Me.alfaLbl.ForeColor = System.Drawing.SystemColors.GrayText
        Me.alfaLbl.Location = New System.Drawing.Point(257, 81)
        Me.alfaLbl.Name = "alfaLbl"
        Me.alfaLbl.Size = New System.Drawing.Size(33, 13)
        Me.alfaLbl.TabIndex = 33
        Me.alfaLbl.Text = "alfa ="
        '
        'alfaTxt
        '
        Me.alfaTxt.Enabled = False
        Me.alfaTxt.ForeColor = System.Drawing.SystemColors.GrayText
        Me.alfaTxt.Location = New System.Drawing.Point(294, 78)
        Me.alfaTxt.Name = "alfaTxt"
        Me.alfaTxt.Size = New System.Drawing.Size(50, 20)
        Me.alfaTxt.TabIndex = 36
        '
        'compBtn1
        '
        Me.compBtn1.AutoSize = True
        Me.compBtn1.Checked = True
        Me.compBtn1.Enabled = False
        Me.compBtn1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.compBtn1.Location = New System.Drawing.Point(7, 54)
        Me.compBtn1.Name = "compBtn1"
        Me.compBtn1.Size = New System.Drawing.Size(145, 17)
        Me.compBtn1.TabIndex = 30
        Me.compBtn1.TabStop = True
        Me.compBtn1.Text = "elasto-plastico incrudente"
        Me.compBtn1.UseVisualStyleBackColor = True
        '
        'DatiDuttilità
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(404, 242)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.NL_Grp)
        Me.Controls.Add(Me.DuttLbl)
        Me.Controls.Add(Me.DuttTxt)
        Me.Name = "DatiDuttilità"
        Me.Text = "Duttilità"
        Me.NL_Grp.ResumeLayout(False)
        Me.NL_Grp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DuttLbl As System.Windows.Forms.Label
    Friend WithEvents DuttTxt As System.Windows.Forms.TextBox
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents NL_Grp As System.Windows.Forms.GroupBox
    Friend WithEvents compBtn2 As System.Windows.Forms.RadioButton
    Friend WithEvents ParamLbl As System.Windows.Forms.Label
    Friend WithEvents compLbl As System.Windows.Forms.Label
    Friend WithEvents rLbl As System.Windows.Forms.Label
    Friend WithEvents rTxt As System.Windows.Forms.TextBox
    Friend WithEvents betaLbl As System.Windows.Forms.Label
    Friend WithEvents betaTxt As System.Windows.Forms.TextBox
    Friend WithEvents alfaLbl As System.Windows.Forms.Label
    Friend WithEvents alfaTxt As System.Windows.Forms.TextBox
    Friend WithEvents compBtn1 As System.Windows.Forms.RadioButton
End Class
