<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiAccelerogamma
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
        Me.tBtn1 = New System.Windows.Forms.RadioButton()
        Me.tBtn2 = New System.Windows.Forms.RadioButton()
        Me.dtTxt = New System.Windows.Forms.TextBox()
        Me.dtlbl1 = New System.Windows.Forms.Label()
        Me.dtLbl2 = New System.Windows.Forms.Label()
        Me.righeLbl = New System.Windows.Forms.Label()
        Me.righeTxt = New System.Windows.Forms.TextBox()
        Me.nCarLbl = New System.Windows.Forms.Label()
        Me.nCarTxt = New System.Windows.Forms.TextBox()
        Me.MoltLbl = New System.Windows.Forms.Label()
        Me.MoltTxt = New System.Windows.Forms.TextBox()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.TitoloChk = New System.Windows.Forms.CheckBox()
        Me.TitLbl1 = New System.Windows.Forms.Label()
        Me.TitLbl2 = New System.Windows.Forms.Label()
        Me.RigaTitTxt = New System.Windows.Forms.TextBox()
        Me.IniTitTxt = New System.Windows.Forms.TextBox()
        Me.tBtn3 = New System.Windows.Forms.RadioButton()
        Me.RigaDtTxt = New System.Windows.Forms.TextBox()
        Me.RigaDtLbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'tBtn1
        '
        Me.tBtn1.AutoSize = True
        Me.tBtn1.Checked = True
        Me.tBtn1.Location = New System.Drawing.Point(20, 125)
        Me.tBtn1.Name = "tBtn1"
        Me.tBtn1.Size = New System.Drawing.Size(200, 17)
        Me.tBtn1.TabIndex = 3
        Me.tBtn1.TabStop = True
        Me.tBtn1.Text = "t (s) è letto dal file per ciascun campo"
        Me.tBtn1.UseVisualStyleBackColor = True
        '
        'tBtn2
        '
        Me.tBtn2.AutoSize = True
        Me.tBtn2.Location = New System.Drawing.Point(20, 150)
        Me.tBtn2.Name = "tBtn2"
        Me.tBtn2.Size = New System.Drawing.Size(167, 30)
        Me.tBtn2.TabIndex = 4
        Me.tBtn2.Text = "t è calcolato automaticamente" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con il passo dt qui indicato"
        Me.tBtn2.UseVisualStyleBackColor = True
        '
        'dtTxt
        '
        Me.dtTxt.Location = New System.Drawing.Point(289, 156)
        Me.dtTxt.Name = "dtTxt"
        Me.dtTxt.Size = New System.Drawing.Size(50, 20)
        Me.dtTxt.TabIndex = 6
        '
        'dtlbl1
        '
        Me.dtlbl1.AutoSize = True
        Me.dtlbl1.Location = New System.Drawing.Point(263, 159)
        Me.dtlbl1.Name = "dtlbl1"
        Me.dtlbl1.Size = New System.Drawing.Size(25, 13)
        Me.dtlbl1.TabIndex = 3
        Me.dtlbl1.Text = "dt ="
        '
        'dtLbl2
        '
        Me.dtLbl2.AutoSize = True
        Me.dtLbl2.Location = New System.Drawing.Point(347, 159)
        Me.dtLbl2.Name = "dtLbl2"
        Me.dtLbl2.Size = New System.Drawing.Size(12, 13)
        Me.dtLbl2.TabIndex = 4
        Me.dtLbl2.Text = "s"
        '
        'righeLbl
        '
        Me.righeLbl.AutoSize = True
        Me.righeLbl.Location = New System.Drawing.Point(20, 79)
        Me.righeLbl.Name = "righeLbl"
        Me.righeLbl.Size = New System.Drawing.Size(191, 26)
        Me.righeLbl.TabIndex = 3
        Me.righeLbl.Text = "numero di righe iniziali da saltare" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(se < 0 salta le righe che i" & _
    "niziano con *)"
        '
        'righeTxt
        '
        Me.righeTxt.Location = New System.Drawing.Point(289, 85)
        Me.righeTxt.Name = "righeTxt"
        Me.righeTxt.Size = New System.Drawing.Size(50, 20)
        Me.righeTxt.TabIndex = 2
        '
        'nCarLbl
        '
        Me.nCarLbl.AutoSize = True
        Me.nCarLbl.Location = New System.Drawing.Point(20, 239)
        Me.nCarLbl.Name = "nCarLbl"
        Me.nCarLbl.Size = New System.Drawing.Size(170, 13)
        Me.nCarLbl.TabIndex = 6
        Me.nCarLbl.Text = "numero di caratteri per ogni campo"
        '
        'nCarTxt
        '
        Me.nCarTxt.Location = New System.Drawing.Point(289, 236)
        Me.nCarTxt.Name = "nCarTxt"
        Me.nCarTxt.Size = New System.Drawing.Size(50, 20)
        Me.nCarTxt.TabIndex = 8
        '
        'MoltLbl
        '
        Me.MoltLbl.AutoSize = True
        Me.MoltLbl.Location = New System.Drawing.Point(20, 271)
        Me.MoltLbl.Name = "MoltLbl"
        Me.MoltLbl.Size = New System.Drawing.Size(222, 26)
        Me.MoltLbl.TabIndex = 8
        Me.MoltLbl.Text = "moltiplicatore delle accelerazion lette per" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ottenere m/s2 (se non indicato " & _
    "si considera 1)"
        '
        'MoltTxt
        '
        Me.MoltTxt.Location = New System.Drawing.Point(289, 277)
        Me.MoltTxt.Name = "MoltTxt"
        Me.MoltTxt.Size = New System.Drawing.Size(50, 20)
        Me.MoltTxt.TabIndex = 9
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(130, 326)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 10
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(270, 326)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 11
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'TitoloChk
        '
        Me.TitoloChk.AutoSize = True
        Me.TitoloChk.Location = New System.Drawing.Point(20, 20)
        Me.TitoloChk.Name = "TitoloChk"
        Me.TitoloChk.Size = New System.Drawing.Size(162, 30)
        Me.TitoloChk.TabIndex = 0
        Me.TitoloChk.Text = "Il file contiene riferimenti" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "al sito in cui è stato registrato"
        Me.TitoloChk.UseVisualStyleBackColor = True
        '
        'TitLbl1
        '
        Me.TitLbl1.AutoSize = True
        Me.TitLbl1.Location = New System.Drawing.Point(232, 23)
        Me.TitLbl1.Name = "TitLbl1"
        Me.TitLbl1.Size = New System.Drawing.Size(49, 13)
        Me.TitLbl1.TabIndex = 3
        Me.TitLbl1.Text = "nella riga"
        '
        'TitLbl2
        '
        Me.TitLbl2.AutoSize = True
        Me.TitLbl2.Location = New System.Drawing.Point(215, 51)
        Me.TitLbl2.Name = "TitLbl2"
        Me.TitLbl2.Size = New System.Drawing.Size(66, 13)
        Me.TitLbl2.TabIndex = 3
        Me.TitLbl2.Text = "dal carattere"
        '
        'RigaTitTxt
        '
        Me.RigaTitTxt.Location = New System.Drawing.Point(290, 20)
        Me.RigaTitTxt.Name = "RigaTitTxt"
        Me.RigaTitTxt.Size = New System.Drawing.Size(50, 20)
        Me.RigaTitTxt.TabIndex = 0
        '
        'IniTitTxt
        '
        Me.IniTitTxt.Location = New System.Drawing.Point(290, 48)
        Me.IniTitTxt.Name = "IniTitTxt"
        Me.IniTitTxt.Size = New System.Drawing.Size(50, 20)
        Me.IniTitTxt.TabIndex = 1
        '
        'tBtn3
        '
        Me.tBtn3.AutoSize = True
        Me.tBtn3.Location = New System.Drawing.Point(20, 189)
        Me.tBtn3.Name = "tBtn3"
        Me.tBtn3.Size = New System.Drawing.Size(167, 30)
        Me.tBtn3.TabIndex = 5
        Me.tBtn3.Text = "t è calcolato automaticamente" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "con il passo dt (s) letto nel fil" & _
    "e"
        Me.tBtn3.UseVisualStyleBackColor = True
        '
        'RigaDtTxt
        '
        Me.RigaDtTxt.Location = New System.Drawing.Point(289, 195)
        Me.RigaDtTxt.Name = "RigaDtTxt"
        Me.RigaDtTxt.Size = New System.Drawing.Size(50, 20)
        Me.RigaDtTxt.TabIndex = 7
        '
        'RigaDtLbl
        '
        Me.RigaDtLbl.AutoSize = True
        Me.RigaDtLbl.Location = New System.Drawing.Point(232, 198)
        Me.RigaDtLbl.Name = "RigaDtLbl"
        Me.RigaDtLbl.Size = New System.Drawing.Size(49, 13)
        Me.RigaDtLbl.TabIndex = 11
        Me.RigaDtLbl.Text = "nella riga"
        '
        'DatiAccelerogamma
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(384, 362)
        Me.Controls.Add(Me.RigaDtTxt)
        Me.Controls.Add(Me.RigaDtLbl)
        Me.Controls.Add(Me.tBtn3)
        Me.Controls.Add(Me.TitoloChk)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.MoltTxt)
        Me.Controls.Add(Me.MoltLbl)
        Me.Controls.Add(Me.nCarTxt)
        Me.Controls.Add(Me.nCarLbl)
        Me.Controls.Add(Me.IniTitTxt)
        Me.Controls.Add(Me.RigaTitTxt)
        Me.Controls.Add(Me.righeTxt)
        Me.Controls.Add(Me.dtLbl2)
        Me.Controls.Add(Me.TitLbl2)
        Me.Controls.Add(Me.TitLbl1)
        Me.Controls.Add(Me.righeLbl)
        Me.Controls.Add(Me.dtlbl1)
        Me.Controls.Add(Me.dtTxt)
        Me.Controls.Add(Me.tBtn2)
        Me.Controls.Add(Me.tBtn1)
        Me.Name = "DatiAccelerogamma"
        Me.Text = "Informazioni per lettura accelerogramma"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tBtn1 As System.Windows.Forms.RadioButton
    Friend WithEvents tBtn2 As System.Windows.Forms.RadioButton
    Friend WithEvents dtTxt As System.Windows.Forms.TextBox
    Friend WithEvents dtlbl1 As System.Windows.Forms.Label
    Friend WithEvents dtLbl2 As System.Windows.Forms.Label
    Friend WithEvents righeLbl As System.Windows.Forms.Label
    Friend WithEvents righeTxt As System.Windows.Forms.TextBox
    Friend WithEvents nCarLbl As System.Windows.Forms.Label
    Friend WithEvents nCarTxt As System.Windows.Forms.TextBox
    Friend WithEvents MoltLbl As System.Windows.Forms.Label
    Friend WithEvents MoltTxt As System.Windows.Forms.TextBox
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents TitoloChk As System.Windows.Forms.CheckBox
    Friend WithEvents TitLbl1 As System.Windows.Forms.Label
    Friend WithEvents TitLbl2 As System.Windows.Forms.Label
    Friend WithEvents RigaTitTxt As System.Windows.Forms.TextBox
    Friend WithEvents IniTitTxt As System.Windows.Forms.TextBox
    Friend WithEvents tBtn3 As System.Windows.Forms.RadioButton
    Friend WithEvents RigaDtTxt As System.Windows.Forms.TextBox
    Friend WithEvents RigaDtLbl As System.Windows.Forms.Label
End Class
