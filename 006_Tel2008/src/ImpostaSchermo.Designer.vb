<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImpostaSchermo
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
        Me.LblScalaPx = New System.Windows.Forms.Label()
        Me.TxtScalaPx = New System.Windows.Forms.TextBox()
        Me.LblScalaPy = New System.Windows.Forms.Label()
        Me.TxtScalaPy = New System.Windows.Forms.TextBox()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblScalaPx
        '
        Me.LblScalaPx.AutoSize = True
        Me.LblScalaPx.Location = New System.Drawing.Point(20, 20)
        Me.LblScalaPx.Name = "LblScalaPx"
        Me.LblScalaPx.Size = New System.Drawing.Size(200, 13)
        Me.LblScalaPx.TabIndex = 4
        Me.LblScalaPx.Text = "scala schermo in orizzontale: 1 pixel (mm) ="
        '
        'TxtScalaPx
        '
        Me.TxtScalaPx.Location = New System.Drawing.Point(250, 17)
        Me.TxtScalaPx.Name = "TxtScalaPx"
        Me.TxtScalaPx.Size = New System.Drawing.Size(50, 20)
        Me.TxtScalaPx.TabIndex = 0
        '
        'LblScalaPy
        '
        Me.LblScalaPy.AutoSize = True
        Me.LblScalaPy.Location = New System.Drawing.Point(20, 50)
        Me.LblScalaPy.Name = "LblScalaPy"
        Me.LblScalaPy.Size = New System.Drawing.Size(200, 13)
        Me.LblScalaPy.TabIndex = 5
        Me.LblScalaPy.Text = "scala schermo in verticale: 1 pixel (mm) ="
        '
        'TxtScalaPy
        '
        Me.TxtScalaPy.Location = New System.Drawing.Point(250, 47)
        Me.TxtScalaPy.Name = "TxtScalaPy"
        Me.TxtScalaPy.Size = New System.Drawing.Size(50, 20)
        Me.TxtScalaPy.TabIndex = 1
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(90, 90)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 2
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(190, 90)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 3
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'ImpostaSchermo
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(330, 130)
        Me.Controls.Add(Me.LblScalaPx)
        Me.Controls.Add(Me.TxtScalaPx)
        Me.Controls.Add(Me.LblScalaPy)
        Me.Controls.Add(Me.TxtScalaPy)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.EscBtn)
        Me.Name = "ImpostaSchermo"
        Me.Text = "Impostazioni schermo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblScalaPx As System.Windows.Forms.Label
    Friend WithEvents TxtScalaPx As System.Windows.Forms.TextBox
    Friend WithEvents LblScalaPy As System.Windows.Forms.Label
    Friend WithEvents TxtScalaPy As System.Windows.Forms.TextBox
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents EscBtn As System.Windows.Forms.Button
End Class
