<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiSpoLim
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
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.SpoLbl1 = New System.Windows.Forms.Label()
        Me.SpoTxt = New System.Windows.Forms.TextBox()
        Me.SpoLbl2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(250, 96)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 2
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(110, 96)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 1
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'SpoLbl1
        '
        Me.SpoLbl1.AutoSize = True
        Me.SpoLbl1.Location = New System.Drawing.Point(30, 29)
        Me.SpoLbl1.Name = "SpoLbl1"
        Me.SpoLbl1.Size = New System.Drawing.Size(151, 13)
        Me.SpoLbl1.TabIndex = 41
        Me.SpoLbl1.Text = "Valore dello spostamento limite"
        '
        'SpoTxt
        '
        Me.SpoTxt.Location = New System.Drawing.Point(270, 26)
        Me.SpoTxt.Name = "SpoTxt"
        Me.SpoTxt.Size = New System.Drawing.Size(50, 20)
        Me.SpoTxt.TabIndex = 0
        '
        'SpoLbl2
        '
        Me.SpoLbl2.AutoSize = True
        Me.SpoLbl2.Location = New System.Drawing.Point(326, 29)
        Me.SpoLbl2.Name = "SpoLbl2"
        Me.SpoLbl2.Size = New System.Drawing.Size(15, 13)
        Me.SpoLbl2.TabIndex = 42
        Me.SpoLbl2.Text = "m"
        '
        'DatiSpoLim
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(354, 132)
        Me.Controls.Add(Me.SpoLbl2)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.SpoLbl1)
        Me.Controls.Add(Me.SpoTxt)
        Me.Name = "DatiSpoLim"
        Me.Text = "Spostamento limite, per curva di fragilità"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents SpoLbl1 As System.Windows.Forms.Label
    Friend WithEvents SpoTxt As System.Windows.Forms.TextBox
    Friend WithEvents SpoLbl2 As System.Windows.Forms.Label
End Class
