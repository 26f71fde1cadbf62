<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiNonLin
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.compBtn2 = New System.Windows.Forms.RadioButton()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.ParamLbl = New System.Windows.Forms.Label()
        Me.compLbl = New System.Windows.Forms.Label()
        Me.rLbl = New System.Windows.Forms.Label()
        Me.rTxt = New System.Windows.Forms.TextBox()
        Me.betaLbl = New System.Windows.Forms.Label()
        Me.betaTxt = New System.Windows.Forms.TextBox()
        Me.alfaLbl = New System.Windows.Forms.Label()
        Me.alfaTxt = New System.Windows.Forms.TextBox()
        Me.compBtn1 = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'compBtn2
        '
        Me.compBtn2.AutoSize = True
        Me.compBtn2.Location = New System.Drawing.Point(21, 71)
        Me.compBtn2.Name = "compBtn2"
        Me.compBtn2.Size = New System.Drawing.Size(140, 17)
        Me.compBtn2.TabIndex = 1
        Me.compBtn2.Text = "modello di Takeda-Otani"
        Me.compBtn2.UseVisualStyleBackColor = True
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(290, 143)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 6
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(150, 143)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 5
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'ParamLbl
        '
        Me.ParamLbl.AutoSize = True
        Me.ParamLbl.Location = New System.Drawing.Point(268, 20)
        Me.ParamLbl.Name = "ParamLbl"
        Me.ParamLbl.Size = New System.Drawing.Size(109, 13)
        Me.ParamLbl.TabIndex = 27
        Me.ParamLbl.Text = "parametri del modello:"
        '
        'compLbl
        '
        Me.compLbl.AutoSize = True
        Me.compLbl.Location = New System.Drawing.Point(20, 20)
        Me.compLbl.Name = "compLbl"
        Me.compLbl.Size = New System.Drawing.Size(201, 13)
        Me.compLbl.TabIndex = 29
        Me.compLbl.Text = "modello di comportamento dell'oscillatore:"
        '
        'rLbl
        '
        Me.rLbl.AutoSize = True
        Me.rLbl.Location = New System.Drawing.Point(245, 46)
        Me.rLbl.Name = "rLbl"
        Me.rLbl.Size = New System.Drawing.Size(60, 13)
        Me.rLbl.TabIndex = 22
        Me.rLbl.Text = "Kincr/Kel ="
        '
        'rTxt
        '
        Me.rTxt.Location = New System.Drawing.Point(308, 43)
        Me.rTxt.Name = "rTxt"
        Me.rTxt.Size = New System.Drawing.Size(50, 20)
        Me.rTxt.TabIndex = 2
        '
        'betaLbl
        '
        Me.betaLbl.AutoSize = True
        Me.betaLbl.Location = New System.Drawing.Point(271, 100)
        Me.betaLbl.Name = "betaLbl"
        Me.betaLbl.Size = New System.Drawing.Size(37, 13)
        Me.betaLbl.TabIndex = 19
        Me.betaLbl.Text = "beta ="
        '
        'betaTxt
        '
        Me.betaTxt.Location = New System.Drawing.Point(308, 97)
        Me.betaTxt.Name = "betaTxt"
        Me.betaTxt.Size = New System.Drawing.Size(50, 20)
        Me.betaTxt.TabIndex = 4
        '
        'alfaLbl
        '
        Me.alfaLbl.AutoSize = True
        Me.alfaLbl.Location = New System.Drawing.Point(271, 73)
        Me.alfaLbl.Name = "alfaLbl"
        Me.alfaLbl.Size = New System.Drawing.Size(33, 13)
        Me.alfaLbl.TabIndex = 20
        Me.alfaLbl.Text = "alfa ="
        '
        'alfaTxt
        '
        Me.alfaTxt.Location = New System.Drawing.Point(308, 70)
        Me.alfaTxt.Name = "alfaTxt"
        Me.alfaTxt.Size = New System.Drawing.Size(50, 20)
        Me.alfaTxt.TabIndex = 3
        '
        'compBtn1
        '
        Me.compBtn1.AutoSize = True
        Me.compBtn1.Checked = True
        Me.compBtn1.Location = New System.Drawing.Point(21, 46)
        Me.compBtn1.Name = "compBtn1"
        Me.compBtn1.Size = New System.Drawing.Size(145, 17)
        Me.compBtn1.TabIndex = 0
        Me.compBtn1.TabStop = True
        Me.compBtn1.Text = "elasto-plastico incrudente"
        Me.compBtn1.UseVisualStyleBackColor = True
        '
        'DatiNonLin
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(404, 181)
        Me.Controls.Add(Me.compBtn2)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.ParamLbl)
        Me.Controls.Add(Me.compLbl)
        Me.Controls.Add(Me.rLbl)
        Me.Controls.Add(Me.rTxt)
        Me.Controls.Add(Me.betaLbl)
        Me.Controls.Add(Me.betaTxt)
        Me.Controls.Add(Me.alfaLbl)
        Me.Controls.Add(Me.alfaTxt)
        Me.Controls.Add(Me.compBtn1)
        Me.Name = "DatiNonLin"
        Me.Text = "Dati per modello non lineare"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents compBtn2 As System.Windows.Forms.RadioButton
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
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
