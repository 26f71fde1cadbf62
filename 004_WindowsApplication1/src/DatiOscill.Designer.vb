<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiOscill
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TLbl1 = New System.Windows.Forms.Label()
        Me.TLbl3 = New System.Windows.Forms.Label()
        Me.Tlbl2 = New System.Windows.Forms.Label()
        Me.TTxt = New System.Windows.Forms.TextBox()
        Me.smorzLbl1 = New System.Windows.Forms.Label()
        Me.smorzLbl3 = New System.Windows.Forms.Label()
        Me.smorzTxt = New System.Windows.Forms.TextBox()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.smorzLbl2 = New System.Windows.Forms.Label()
        Me.mLbl1 = New System.Windows.Forms.Label()
        Me.mLbl3 = New System.Windows.Forms.Label()
        Me.mLbl2 = New System.Windows.Forms.Label()
        Me.mTxt = New System.Windows.Forms.TextBox()
        Me.kLbl = New System.Windows.Forms.Label()
        Me.smorzChk = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'TLbl1
        '
        Me.TLbl1.AutoSize = True
        Me.TLbl1.Location = New System.Drawing.Point(20, 20)
        Me.TLbl1.Name = "TLbl1"
        Me.TLbl1.Size = New System.Drawing.Size(145, 13)
        Me.TLbl1.TabIndex = 13
        Me.TLbl1.Text = "periodo proprio dell'oscillatore"
        '
        'TLbl3
        '
        Me.TLbl3.AutoSize = True
        Me.TLbl3.Location = New System.Drawing.Point(367, 20)
        Me.TLbl3.Name = "TLbl3"
        Me.TLbl3.Size = New System.Drawing.Size(12, 13)
        Me.TLbl3.TabIndex = 12
        Me.TLbl3.Text = "s"
        '
        'Tlbl2
        '
        Me.Tlbl2.AutoSize = True
        Me.Tlbl2.Location = New System.Drawing.Point(283, 20)
        Me.Tlbl2.Name = "Tlbl2"
        Me.Tlbl2.Size = New System.Drawing.Size(23, 13)
        Me.Tlbl2.TabIndex = 11
        Me.Tlbl2.Text = "T ="
        '
        'TTxt
        '
        Me.TTxt.Location = New System.Drawing.Point(310, 17)
        Me.TTxt.Name = "TTxt"
        Me.TTxt.Size = New System.Drawing.Size(50, 20)
        Me.TTxt.TabIndex = 0
        '
        'smorzLbl1
        '
        Me.smorzLbl1.AutoSize = True
        Me.smorzLbl1.Location = New System.Drawing.Point(20, 100)
        Me.smorzLbl1.Name = "smorzLbl1"
        Me.smorzLbl1.Size = New System.Drawing.Size(128, 13)
        Me.smorzLbl1.TabIndex = 17
        Me.smorzLbl1.Text = "smorzamento percentuale"
        '
        'smorzLbl3
        '
        Me.smorzLbl3.AutoSize = True
        Me.smorzLbl3.Location = New System.Drawing.Point(367, 100)
        Me.smorzLbl3.Name = "smorzLbl3"
        Me.smorzLbl3.Size = New System.Drawing.Size(15, 13)
        Me.smorzLbl3.TabIndex = 16
        Me.smorzLbl3.Text = "%"
        '
        'smorzTxt
        '
        Me.smorzTxt.Location = New System.Drawing.Point(310, 97)
        Me.smorzTxt.Name = "smorzTxt"
        Me.smorzTxt.Size = New System.Drawing.Size(50, 20)
        Me.smorzTxt.TabIndex = 2
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(290, 154)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 13
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(150, 154)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 12
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'smorzLbl2
        '
        Me.smorzLbl2.AutoSize = True
        Me.smorzLbl2.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.smorzLbl2.Location = New System.Drawing.Point(283, 100)
        Me.smorzLbl2.Name = "smorzLbl2"
        Me.smorzLbl2.Size = New System.Drawing.Size(21, 13)
        Me.smorzLbl2.TabIndex = 24
        Me.smorzLbl2.Text = "x ="
        '
        'mLbl1
        '
        Me.mLbl1.AutoSize = True
        Me.mLbl1.Location = New System.Drawing.Point(20, 50)
        Me.mLbl1.Name = "mLbl1"
        Me.mLbl1.Size = New System.Drawing.Size(105, 13)
        Me.mLbl1.TabIndex = 29
        Me.mLbl1.Text = "massa dell'oscillatore"
        '
        'mLbl3
        '
        Me.mLbl3.AutoSize = True
        Me.mLbl3.Location = New System.Drawing.Point(367, 50)
        Me.mLbl3.Name = "mLbl3"
        Me.mLbl3.Size = New System.Drawing.Size(10, 13)
        Me.mLbl3.TabIndex = 28
        Me.mLbl3.Text = "t"
        '
        'mLbl2
        '
        Me.mLbl2.AutoSize = True
        Me.mLbl2.Location = New System.Drawing.Point(283, 50)
        Me.mLbl2.Name = "mLbl2"
        Me.mLbl2.Size = New System.Drawing.Size(24, 13)
        Me.mLbl2.TabIndex = 27
        Me.mLbl2.Text = "m ="
        '
        'mTxt
        '
        Me.mTxt.Location = New System.Drawing.Point(310, 47)
        Me.mTxt.Name = "mTxt"
        Me.mTxt.Size = New System.Drawing.Size(50, 20)
        Me.mTxt.TabIndex = 1
        '
        'kLbl
        '
        Me.kLbl.AutoSize = True
        Me.kLbl.Location = New System.Drawing.Point(20, 70)
        Me.kLbl.Name = "kLbl"
        Me.kLbl.Size = New System.Drawing.Size(284, 13)
        Me.kLbl.TabIndex = 29
        Me.kLbl.Text = "Nota: la rigidezza è calcolata autoamaticamente da T ed m"
        '
        'smorzChk
        '
        Me.smorzChk.AutoSize = True
        Me.smorzChk.Location = New System.Drawing.Point(23, 120)
        Me.smorzChk.Name = "smorzChk"
        Me.smorzChk.Size = New System.Drawing.Size(335, 17)
        Me.smorzChk.TabIndex = 3
        Me.smorzChk.Text = "lo smorzamento è indipendente da eventuali variazioni di rigidezza"
        Me.smorzChk.UseVisualStyleBackColor = True
        '
        'DatiOscill
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(404, 192)
        Me.Controls.Add(Me.smorzChk)
        Me.Controls.Add(Me.kLbl)
        Me.Controls.Add(Me.mLbl1)
        Me.Controls.Add(Me.mLbl3)
        Me.Controls.Add(Me.mLbl2)
        Me.Controls.Add(Me.mTxt)
        Me.Controls.Add(Me.smorzLbl2)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.smorzLbl1)
        Me.Controls.Add(Me.smorzLbl3)
        Me.Controls.Add(Me.smorzTxt)
        Me.Controls.Add(Me.TLbl1)
        Me.Controls.Add(Me.TLbl3)
        Me.Controls.Add(Me.Tlbl2)
        Me.Controls.Add(Me.TTxt)
        Me.Name = "DatiOscill"
        Me.Text = "Dati dell'oscillatore"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TLbl1 As System.Windows.Forms.Label
    Friend WithEvents TLbl3 As System.Windows.Forms.Label
    Friend WithEvents Tlbl2 As System.Windows.Forms.Label
    Friend WithEvents TTxt As System.Windows.Forms.TextBox
    Friend WithEvents smorzLbl1 As System.Windows.Forms.Label
    Friend WithEvents smorzLbl3 As System.Windows.Forms.Label
    Friend WithEvents smorzTxt As System.Windows.Forms.TextBox
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents smorzLbl2 As System.Windows.Forms.Label
    Friend WithEvents mLbl1 As System.Windows.Forms.Label
    Friend WithEvents mLbl3 As System.Windows.Forms.Label
    Friend WithEvents mLbl2 As System.Windows.Forms.Label
    Friend WithEvents mTxt As System.Windows.Forms.TextBox
    Friend WithEvents kLbl As System.Windows.Forms.Label
    Friend WithEvents smorzChk As System.Windows.Forms.CheckBox
End Class
