<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrincipale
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
        Me.SezioneBtn = New System.Windows.Forms.Button()
        Me.ArmatureBtn = New System.Windows.Forms.Button()
        Me.CalcolaBtn = New System.Windows.Forms.Button()
        Me.SalvaBtn = New System.Windows.Forms.Button()
        Me.VerificaBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'SezioneBtn
        '
        Me.SezioneBtn.Location = New System.Drawing.Point(15, 15)
        Me.SezioneBtn.Name = "SezioneBtn"
        Me.SezioneBtn.Size = New System.Drawing.Size(150, 23)
        Me.SezioneBtn.TabIndex = 0
        Me.SezioneBtn.Text = "Sezione"
        Me.SezioneBtn.UseVisualStyleBackColor = True
        '
        'ArmatureBtn
        '
        Me.ArmatureBtn.Location = New System.Drawing.Point(15, 50)
        Me.ArmatureBtn.Name = "ArmatureBtn"
        Me.ArmatureBtn.Size = New System.Drawing.Size(150, 23)
        Me.ArmatureBtn.TabIndex = 1
        Me.ArmatureBtn.Text = "Armature"
        Me.ArmatureBtn.UseVisualStyleBackColor = True
        '
        'CalcolaBtn
        '
        Me.CalcolaBtn.Location = New System.Drawing.Point(15, 85)
        Me.CalcolaBtn.Name = "CalcolaBtn"
        Me.CalcolaBtn.Size = New System.Drawing.Size(150, 23)
        Me.CalcolaBtn.TabIndex = 2
        Me.CalcolaBtn.Text = "Calcola dominio"
        Me.CalcolaBtn.UseVisualStyleBackColor = True
        '
        'SalvaBtn
        '
        Me.SalvaBtn.Location = New System.Drawing.Point(15, 120)
        Me.SalvaBtn.Name = "SalvaBtn"
        Me.SalvaBtn.Size = New System.Drawing.Size(150, 23)
        Me.SalvaBtn.TabIndex = 3
        Me.SalvaBtn.Text = "Salva domini"
        Me.SalvaBtn.UseVisualStyleBackColor = True
        '
        'VerificaBtn
        '
        Me.VerificaBtn.Location = New System.Drawing.Point(15, 155)
        Me.VerificaBtn.Name = "VerificaBtn"
        Me.VerificaBtn.Size = New System.Drawing.Size(150, 23)
        Me.VerificaBtn.TabIndex = 4
        Me.VerificaBtn.Text = "Verifica punto"
        Me.VerificaBtn.UseVisualStyleBackColor = True
        '
        'FormPrincipale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(180, 200)
        Me.Controls.Add(Me.VerificaBtn)
        Me.Controls.Add(Me.SalvaBtn)
        Me.Controls.Add(Me.CalcolaBtn)
        Me.Controls.Add(Me.ArmatureBtn)
        Me.Controls.Add(Me.SezioneBtn)
        Me.Name = "FormPrincipale"
        Me.Text = "PD"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SezioneBtn As System.Windows.Forms.Button
    Friend WithEvents ArmatureBtn As System.Windows.Forms.Button
    Friend WithEvents CalcolaBtn As System.Windows.Forms.Button
    Friend WithEvents SalvaBtn As System.Windows.Forms.Button
    Friend WithEvents VerificaBtn As System.Windows.Forms.Button
End Class
