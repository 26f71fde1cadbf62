<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImpostazCalcolo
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ChkDefEst = New System.Windows.Forms.CheckBox()
        Me.ChkDefTag = New System.Windows.Forms.CheckBox()
        Me.ChkSistInt = New System.Windows.Forms.CheckBox()
        Me.ChkCalcRig = New System.Windows.Forms.CheckBox()
        Me.ChkSovrCQC = New System.Windows.Forms.CheckBox()
        Me.LblOutMod = New System.Windows.Forms.Label()
        Me.TxtOutMod = New System.Windows.Forms.TextBox()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ChkDefEst
        '
        Me.ChkDefEst.AutoSize = True
        Me.ChkDefEst.Location = New System.Drawing.Point(20, 20)
        Me.ChkDefEst.Name = "ChkDefEst"
        Me.ChkDefEst.Size = New System.Drawing.Size(380, 17)
        Me.ChkDefEst.TabIndex = 0
        Me.ChkDefEst.Text = "deformabilità estensionale dei pilastri dei telai a maglie rettangolari"
        Me.ChkDefEst.UseVisualStyleBackColor = True
        '
        'ChkDefTag
        '
        Me.ChkDefTag.AutoSize = True
        Me.ChkDefTag.Location = New System.Drawing.Point(20, 45)
        Me.ChkDefTag.Name = "ChkDefTag"
        Me.ChkDefTag.Size = New System.Drawing.Size(380, 17)
        Me.ChkDefTag.TabIndex = 1
        Me.ChkDefTag.Text = "deformabilità a taglio delle aste"
        Me.ChkDefTag.UseVisualStyleBackColor = True
        '
        'ChkSistInt
        '
        Me.ChkSistInt.AutoSize = True
        Me.ChkSistInt.Location = New System.Drawing.Point(20, 70)
        Me.ChkSistInt.Name = "ChkSistInt"
        Me.ChkSistInt.Size = New System.Drawing.Size(380, 17)
        Me.ChkSistInt.TabIndex = 2
        Me.ChkSistInt.Text = "sistema internazionale (altrimenti sistema tecnico)"
        Me.ChkSistInt.UseVisualStyleBackColor = True
        '
        'ChkCalcRig
        '
        Me.ChkCalcRig.AutoSize = True
        Me.ChkCalcRig.Location = New System.Drawing.Point(20, 95)
        Me.ChkCalcRig.Name = "ChkCalcRig"
        Me.ChkCalcRig.Size = New System.Drawing.Size(380, 17)
        Me.ChkCalcRig.TabIndex = 3
        Me.ChkCalcRig.Text = "calcolo e stampa delle rigidezze laterali dei telai"
        Me.ChkCalcRig.UseVisualStyleBackColor = True
        '
        'ChkSovrCQC
        '
        Me.ChkSovrCQC.AutoSize = True
        Me.ChkSovrCQC.Location = New System.Drawing.Point(20, 120)
        Me.ChkSovrCQC.Name = "ChkSovrCQC"
        Me.ChkSovrCQC.Size = New System.Drawing.Size(380, 17)
        Me.ChkSovrCQC.TabIndex = 4
        Me.ChkSovrCQC.Text = "sovrapposizione modale CQC (altrimenti SRSS)"
        Me.ChkSovrCQC.UseVisualStyleBackColor = True
        '
        'LblOutMod
        '
        Me.LblOutMod.AutoSize = True
        Me.LblOutMod.Location = New System.Drawing.Point(20, 148)
        Me.LblOutMod.Name = "LblOutMod"
        Me.LblOutMod.Size = New System.Drawing.Size(300, 13)
        Me.LblOutMod.TabIndex = 8
        Me.LblOutMod.Text = "analisi modale: massa partecipante minima dei modi da stampare"
        '
        'TxtOutMod
        '
        Me.TxtOutMod.Location = New System.Drawing.Point(340, 145)
        Me.TxtOutMod.Name = "TxtOutMod"
        Me.TxtOutMod.Size = New System.Drawing.Size(50, 20)
        Me.TxtOutMod.TabIndex = 5
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(120, 185)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 6
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(230, 185)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 7
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'FormImpostazCalcolo
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(420, 225)
        Me.Controls.Add(Me.ChkDefEst)
        Me.Controls.Add(Me.ChkDefTag)
        Me.Controls.Add(Me.ChkSistInt)
        Me.Controls.Add(Me.ChkCalcRig)
        Me.Controls.Add(Me.ChkSovrCQC)
        Me.Controls.Add(Me.LblOutMod)
        Me.Controls.Add(Me.TxtOutMod)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.EscBtn)
        Me.Name = "FormImpostazCalcolo"
        Me.Text = "Impostazioni di calcolo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkDefEst As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDefTag As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSistInt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCalcRig As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSovrCQC As System.Windows.Forms.CheckBox
    Friend WithEvents LblOutMod As System.Windows.Forms.Label
    Friend WithEvents TxtOutMod As System.Windows.Forms.TextBox
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents EscBtn As System.Windows.Forms.Button
End Class
