<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiPassoIntegr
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
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.dtMinLbl1 = New System.Windows.Forms.Label()
        Me.dtMinLbl3 = New System.Windows.Forms.Label()
        Me.dtMinLbll2 = New System.Windows.Forms.Label()
        Me.dtMinTxt = New System.Windows.Forms.TextBox()
        Me.IntestLbl = New System.Windows.Forms.Label()
        Me.RappTLbl1 = New System.Windows.Forms.Label()
        Me.RappTLbl2 = New System.Windows.Forms.Label()
        Me.RappTTxt = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(290, 143)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 3
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(150, 143)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 2
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'dtMinLbl1
        '
        Me.dtMinLbl1.AutoSize = True
        Me.dtMinLbl1.Location = New System.Drawing.Point(20, 90)
        Me.dtMinLbl1.Name = "dtMinLbl1"
        Me.dtMinLbl1.Size = New System.Drawing.Size(257, 26)
        Me.dtMinLbl1.TabIndex = 27
        Me.dtMinLbl1.Text = "un passo minimo, espresso in secondi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "          (si sug" & _
    "gerisce un valore non superiore a 0.005)"
        '
        'dtMinLbl3
        '
        Me.dtMinLbl3.AutoSize = True
        Me.dtMinLbl3.Location = New System.Drawing.Point(367, 90)
        Me.dtMinLbl3.Name = "dtMinLbl3"
        Me.dtMinLbl3.Size = New System.Drawing.Size(12, 13)
        Me.dtMinLbl3.TabIndex = 26
        Me.dtMinLbl3.Text = "s"
        '
        'dtMinLbll2
        '
        Me.dtMinLbll2.AutoSize = True
        Me.dtMinLbll2.Location = New System.Drawing.Point(283, 90)
        Me.dtMinLbll2.Name = "dtMinLbll2"
        Me.dtMinLbll2.Size = New System.Drawing.Size(25, 13)
        Me.dtMinLbll2.TabIndex = 25
        Me.dtMinLbll2.Text = "dt ="
        '
        'dtMinTxt
        '
        Me.dtMinTxt.Location = New System.Drawing.Point(310, 87)
        Me.dtMinTxt.Name = "dtMinTxt"
        Me.dtMinTxt.Size = New System.Drawing.Size(50, 20)
        Me.dtMinTxt.TabIndex = 1
        '
        'IntestLbl
        '
        Me.IntestLbl.AutoSize = True
        Me.IntestLbl.Location = New System.Drawing.Point(20, 20)
        Me.IntestLbl.Name = "IntestLbl"
        Me.IntestLbl.Size = New System.Drawing.Size(202, 13)
        Me.IntestLbl.TabIndex = 28
        Me.IntestLbl.Text = "Il programma deve usare il più piccolo tra:"
        '
        'RappTLbl1
        '
        Me.RappTLbl1.AutoSize = True
        Me.RappTLbl1.Location = New System.Drawing.Point(20, 50)
        Me.RappTLbl1.Name = "RappTLbl1"
        Me.RappTLbl1.Size = New System.Drawing.Size(242, 26)
        Me.RappTLbl1.TabIndex = 29
        Me.RappTLbl1.Text = "una frazione del periodo T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "          (si suggerisce un valore non i" & _
    "nferiore a 100)"
        '
        'RappTLbl2
        '
        Me.RappTLbl2.AutoSize = True
        Me.RappTLbl2.Location = New System.Drawing.Point(283, 50)
        Me.RappTLbl2.Name = "RappTLbl2"
        Me.RappTLbl2.Size = New System.Drawing.Size(22, 13)
        Me.RappTLbl2.TabIndex = 31
        Me.RappTLbl2.Text = "T /"
        '
        'RappTTxt
        '
        Me.RappTTxt.Location = New System.Drawing.Point(310, 47)
        Me.RappTTxt.Name = "RappTTxt"
        Me.RappTTxt.Size = New System.Drawing.Size(50, 20)
        Me.RappTTxt.TabIndex = 0
        '
        'DatiPassoIntegr
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(404, 181)
        Me.Controls.Add(Me.RappTLbl2)
        Me.Controls.Add(Me.RappTTxt)
        Me.Controls.Add(Me.RappTLbl1)
        Me.Controls.Add(Me.IntestLbl)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.dtMinLbl1)
        Me.Controls.Add(Me.dtMinLbl3)
        Me.Controls.Add(Me.dtMinLbll2)
        Me.Controls.Add(Me.dtMinTxt)
        Me.Name = "DatiPassoIntegr"
        Me.Text = "Passo di integrazione"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents dtMinLbl1 As System.Windows.Forms.Label
    Friend WithEvents dtMinLbl3 As System.Windows.Forms.Label
    Friend WithEvents dtMinLbll2 As System.Windows.Forms.Label
    Friend WithEvents dtMinTxt As System.Windows.Forms.TextBox
    Friend WithEvents IntestLbl As System.Windows.Forms.Label
    Friend WithEvents RappTLbl1 As System.Windows.Forms.Label
    Friend WithEvents RappTLbl2 As System.Windows.Forms.Label
    Friend WithEvents RappTTxt As System.Windows.Forms.TextBox
End Class
