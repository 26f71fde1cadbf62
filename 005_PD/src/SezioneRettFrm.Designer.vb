<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SezioneRettFrm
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
    'Non modificarla tramite l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Misura2Lbl = New System.Windows.Forms.Label()
        Me.Misura1Lbl = New System.Windows.Forms.Label()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.hTxt = New System.Windows.Forms.TextBox()
        Me.bTxt = New System.Windows.Forms.TextBox()
        Me.AltezzaLbl = New System.Windows.Forms.Label()
        Me.BaseLbl = New System.Windows.Forms.Label()
        Me.Misura3Lbl = New System.Windows.Forms.Label()
        Me.cTxt = New System.Windows.Forms.TextBox()
        Me.CopriferroLbl = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ViewBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Misura2Lbl
        '
        Me.Misura2Lbl.AutoSize = True
        Me.Misura2Lbl.Location = New System.Drawing.Point(261, 58)
        Me.Misura2Lbl.Name = "Misura2Lbl"
        Me.Misura2Lbl.Size = New System.Drawing.Size(21, 13)
        Me.Misura2Lbl.TabIndex = 29
        Me.Misura2Lbl.Text = "cm"
        '
        'Misura1Lbl
        '
        Me.Misura1Lbl.AutoSize = True
        Me.Misura1Lbl.Location = New System.Drawing.Point(261, 25)
        Me.Misura1Lbl.Name = "Misura1Lbl"
        Me.Misura1Lbl.Size = New System.Drawing.Size(21, 13)
        Me.Misura1Lbl.TabIndex = 28
        Me.Misura1Lbl.Text = "cm"
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(240, 135)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(75, 23)
        Me.EscBtn.TabIndex = 4
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(15, 135)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(75, 23)
        Me.OkBtn.TabIndex = 3
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'hTxt
        '
        Me.hTxt.Location = New System.Drawing.Point(210, 55)
        Me.hTxt.Name = "hTxt"
        Me.hTxt.Size = New System.Drawing.Size(45, 20)
        Me.hTxt.TabIndex = 1
        '
        'bTxt
        '
        Me.bTxt.Location = New System.Drawing.Point(210, 22)
        Me.bTxt.Name = "bTxt"
        Me.bTxt.Size = New System.Drawing.Size(45, 20)
        Me.bTxt.TabIndex = 0
        '
        'AltezzaLbl
        '
        Me.AltezzaLbl.AutoSize = True
        Me.AltezzaLbl.Location = New System.Drawing.Point(177, 58)
        Me.AltezzaLbl.Name = "AltezzaLbl"
        Me.AltezzaLbl.Size = New System.Drawing.Size(22, 13)
        Me.AltezzaLbl.TabIndex = 26
        Me.AltezzaLbl.Text = "h ="
        '
        'BaseLbl
        '
        Me.BaseLbl.AutoSize = True
        Me.BaseLbl.Location = New System.Drawing.Point(177, 25)
        Me.BaseLbl.Name = "BaseLbl"
        Me.BaseLbl.Size = New System.Drawing.Size(22, 13)
        Me.BaseLbl.TabIndex = 24
        Me.BaseLbl.Text = "b ="
        '
        'Misura3Lbl
        '
        Me.Misura3Lbl.AutoSize = True
        Me.Misura3Lbl.Location = New System.Drawing.Point(261, 91)
        Me.Misura3Lbl.Name = "Misura3Lbl"
        Me.Misura3Lbl.Size = New System.Drawing.Size(21, 13)
        Me.Misura3Lbl.TabIndex = 32
        Me.Misura3Lbl.Text = "cm"
        '
        'cTxt
        '
        Me.cTxt.Location = New System.Drawing.Point(210, 88)
        Me.cTxt.Name = "cTxt"
        Me.cTxt.Size = New System.Drawing.Size(45, 20)
        Me.cTxt.TabIndex = 2
        '
        'CopriferroLbl
        '
        Me.CopriferroLbl.AutoSize = True
        Me.CopriferroLbl.Location = New System.Drawing.Point(177, 91)
        Me.CopriferroLbl.Name = "CopriferroLbl"
        Me.CopriferroLbl.Size = New System.Drawing.Size(22, 13)
        Me.CopriferroLbl.TabIndex = 31
        Me.CopriferroLbl.Text = "c ="
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Altezza della sezione"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Base della sezione"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Copriferro di calcolo"
        '
        'ViewBtn
        '
        Me.ViewBtn.Enabled = False
        Me.ViewBtn.Location = New System.Drawing.Point(116, 135)
        Me.ViewBtn.Name = "ViewBtn"
        Me.ViewBtn.Size = New System.Drawing.Size(100, 23)
        Me.ViewBtn.TabIndex = 42
        Me.ViewBtn.Text = "Mostra sezione"
        Me.ViewBtn.UseVisualStyleBackColor = True
        '
        'SezioneRettFrm
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(334, 172)
        Me.Controls.Add(Me.ViewBtn)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Misura3Lbl)
        Me.Controls.Add(Me.cTxt)
        Me.Controls.Add(Me.CopriferroLbl)
        Me.Controls.Add(Me.Misura2Lbl)
        Me.Controls.Add(Me.Misura1Lbl)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.hTxt)
        Me.Controls.Add(Me.bTxt)
        Me.Controls.Add(Me.AltezzaLbl)
        Me.Controls.Add(Me.BaseLbl)
        Me.Name = "SezioneRettFrm"
        Me.Text = "Sezione rettangolare"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Misura2Lbl As System.Windows.Forms.Label
    Friend WithEvents Misura1Lbl As System.Windows.Forms.Label
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents hTxt As System.Windows.Forms.TextBox
    Friend WithEvents bTxt As System.Windows.Forms.TextBox
    Friend WithEvents AltezzaLbl As System.Windows.Forms.Label
    Friend WithEvents BaseLbl As System.Windows.Forms.Label
    Friend WithEvents Misura3Lbl As System.Windows.Forms.Label
    Friend WithEvents cTxt As System.Windows.Forms.TextBox
    Friend WithEvents CopriferroLbl As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ViewBtn As System.Windows.Forms.Button
End Class
