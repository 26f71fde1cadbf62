<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatiPeriodo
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
        Me.AutoBtn2 = New System.Windows.Forms.RadioButton()
        Me.AutoLbl = New System.Windows.Forms.Label()
        Me.AutoBtn1 = New System.Windows.Forms.RadioButton()
        Me.TmaxLbl0 = New System.Windows.Forms.Label()
        Me.TmaxLbl2 = New System.Windows.Forms.Label()
        Me.TmaxLbl1 = New System.Windows.Forms.Label()
        Me.TmaxTxt = New System.Windows.Forms.TextBox()
        Me.AutoBtn3 = New System.Windows.Forms.RadioButton()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.TsepLbl1 = New System.Windows.Forms.Label()
        Me.TsepLbl2 = New System.Windows.Forms.Label()
        Me.TsepLbl3 = New System.Windows.Forms.Label()
        Me.Tsep1Txt = New System.Windows.Forms.TextBox()
        Me.dTLbl2 = New System.Windows.Forms.Label()
        Me.dTLbl1 = New System.Windows.Forms.Label()
        Me.dT1Txt = New System.Windows.Forms.TextBox()
        Me.dTLbl4 = New System.Windows.Forms.Label()
        Me.dTLbl3 = New System.Windows.Forms.Label()
        Me.dT2Txt = New System.Windows.Forms.TextBox()
        Me.TsepLbl6 = New System.Windows.Forms.Label()
        Me.Tsep2Txt = New System.Windows.Forms.TextBox()
        Me.TsepLbl5 = New System.Windows.Forms.Label()
        Me.TsepLbl4 = New System.Windows.Forms.Label()
        Me.dTLbl6 = New System.Windows.Forms.Label()
        Me.dTLbl5 = New System.Windows.Forms.Label()
        Me.dT3Txt = New System.Windows.Forms.TextBox()
        Me.TsepLbl9 = New System.Windows.Forms.Label()
        Me.Tsep3Txt = New System.Windows.Forms.TextBox()
        Me.TsepLbl8 = New System.Windows.Forms.Label()
        Me.TsepLbl7 = New System.Windows.Forms.Label()
        Me.dTLbl8 = New System.Windows.Forms.Label()
        Me.dTLbl7 = New System.Windows.Forms.Label()
        Me.dT4Txt = New System.Windows.Forms.TextBox()
        Me.TsepLbl12 = New System.Windows.Forms.Label()
        Me.TsepLbl11 = New System.Windows.Forms.Label()
        Me.TsepLbl10 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'AutoBtn2
        '
        Me.AutoBtn2.AutoSize = True
        Me.AutoBtn2.Location = New System.Drawing.Point(21, 103)
        Me.AutoBtn2.Name = "AutoBtn2"
        Me.AutoBtn2.Size = New System.Drawing.Size(195, 17)
        Me.AutoBtn2.TabIndex = 2
        Me.AutoBtn2.Text = "in maniera automatica, con più punti"
        Me.AutoBtn2.UseVisualStyleBackColor = True
        '
        'AutoLbl
        '
        Me.AutoLbl.AutoSize = True
        Me.AutoLbl.Location = New System.Drawing.Point(20, 52)
        Me.AutoLbl.Name = "AutoLbl"
        Me.AutoLbl.Size = New System.Drawing.Size(95, 13)
        Me.AutoLbl.TabIndex = 32
        Me.AutoLbl.Text = "determina i periodi:"
        '
        'AutoBtn1
        '
        Me.AutoBtn1.AutoSize = True
        Me.AutoBtn1.Checked = True
        Me.AutoBtn1.Location = New System.Drawing.Point(21, 78)
        Me.AutoBtn1.Name = "AutoBtn1"
        Me.AutoBtn1.Size = New System.Drawing.Size(207, 17)
        Me.AutoBtn1.TabIndex = 1
        Me.AutoBtn1.TabStop = True
        Me.AutoBtn1.Text = "in maniera automatica, con meno punti"
        Me.AutoBtn1.UseVisualStyleBackColor = True
        '
        'TmaxLbl0
        '
        Me.TmaxLbl0.AutoSize = True
        Me.TmaxLbl0.Location = New System.Drawing.Point(20, 20)
        Me.TmaxLbl0.Name = "TmaxLbl0"
        Me.TmaxLbl0.Size = New System.Drawing.Size(134, 13)
        Me.TmaxLbl0.TabIndex = 33
        Me.TmaxLbl0.Text = "valore massimo del periodo"
        '
        'TmaxLbl2
        '
        Me.TmaxLbl2.AutoSize = True
        Me.TmaxLbl2.Location = New System.Drawing.Point(367, 20)
        Me.TmaxLbl2.Name = "TmaxLbl2"
        Me.TmaxLbl2.Size = New System.Drawing.Size(12, 13)
        Me.TmaxLbl2.TabIndex = 36
        Me.TmaxLbl2.Text = "s"
        '
        'TmaxLbl1
        '
        Me.TmaxLbl1.AutoSize = True
        Me.TmaxLbl1.Location = New System.Drawing.Point(260, 20)
        Me.TmaxLbl1.Name = "TmaxLbl1"
        Me.TmaxLbl1.Size = New System.Drawing.Size(42, 13)
        Me.TmaxLbl1.TabIndex = 35
        Me.TmaxLbl1.Text = "Tmax ="
        '
        'TmaxTxt
        '
        Me.TmaxTxt.Location = New System.Drawing.Point(310, 17)
        Me.TmaxTxt.Name = "TmaxTxt"
        Me.TmaxTxt.Size = New System.Drawing.Size(50, 20)
        Me.TmaxTxt.TabIndex = 0
        '
        'AutoBtn3
        '
        Me.AutoBtn3.AutoSize = True
        Me.AutoBtn3.Location = New System.Drawing.Point(21, 128)
        Me.AutoBtn3.Name = "AutoBtn3"
        Me.AutoBtn3.Size = New System.Drawing.Size(161, 17)
        Me.AutoBtn3.TabIndex = 3
        Me.AutoBtn3.Text = "in maniera definita dall'utente"
        Me.AutoBtn3.UseVisualStyleBackColor = True
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(290, 294)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 12
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(150, 294)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 11
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'TsepLbl1
        '
        Me.TsepLbl1.AutoSize = True
        Me.TsepLbl1.Location = New System.Drawing.Point(20, 165)
        Me.TsepLbl1.Name = "TsepLbl1"
        Me.TsepLbl1.Size = New System.Drawing.Size(47, 13)
        Me.TsepLbl1.TabIndex = 40
        Me.TsepLbl1.Text = "da T = 0"
        '
        'TsepLbl2
        '
        Me.TsepLbl2.AutoSize = True
        Me.TsepLbl2.Location = New System.Drawing.Point(100, 165)
        Me.TsepLbl2.Name = "TsepLbl2"
        Me.TsepLbl2.Size = New System.Drawing.Size(32, 13)
        Me.TsepLbl2.TabIndex = 41
        Me.TsepLbl2.Text = "a T ="
        '
        'TsepLbl3
        '
        Me.TsepLbl3.AutoSize = True
        Me.TsepLbl3.Location = New System.Drawing.Point(195, 165)
        Me.TsepLbl3.Name = "TsepLbl3"
        Me.TsepLbl3.Size = New System.Drawing.Size(12, 13)
        Me.TsepLbl3.TabIndex = 43
        Me.TsepLbl3.Text = "s"
        '
        'Tsep1Txt
        '
        Me.Tsep1Txt.Location = New System.Drawing.Point(138, 162)
        Me.Tsep1Txt.Name = "Tsep1Txt"
        Me.Tsep1Txt.Size = New System.Drawing.Size(50, 20)
        Me.Tsep1Txt.TabIndex = 4
        '
        'dTLbl2
        '
        Me.dTLbl2.AutoSize = True
        Me.dTLbl2.Location = New System.Drawing.Point(367, 165)
        Me.dTLbl2.Name = "dTLbl2"
        Me.dTLbl2.Size = New System.Drawing.Size(12, 13)
        Me.dTLbl2.TabIndex = 46
        Me.dTLbl2.Text = "s"
        '
        'dTLbl1
        '
        Me.dTLbl1.AutoSize = True
        Me.dTLbl1.Location = New System.Drawing.Point(242, 165)
        Me.dTLbl1.Name = "dTLbl1"
        Me.dTLbl1.Size = New System.Drawing.Size(60, 13)
        Me.dTLbl1.TabIndex = 45
        Me.dTLbl1.Text = "passo dT ="
        '
        'dT1Txt
        '
        Me.dT1Txt.Location = New System.Drawing.Point(310, 162)
        Me.dT1Txt.Name = "dT1Txt"
        Me.dT1Txt.Size = New System.Drawing.Size(50, 20)
        Me.dT1Txt.TabIndex = 5
        '
        'dTLbl4
        '
        Me.dTLbl4.AutoSize = True
        Me.dTLbl4.Location = New System.Drawing.Point(367, 195)
        Me.dTLbl4.Name = "dTLbl4"
        Me.dTLbl4.Size = New System.Drawing.Size(12, 13)
        Me.dTLbl4.TabIndex = 53
        Me.dTLbl4.Text = "s"
        '
        'dTLbl3
        '
        Me.dTLbl3.AutoSize = True
        Me.dTLbl3.Location = New System.Drawing.Point(242, 195)
        Me.dTLbl3.Name = "dTLbl3"
        Me.dTLbl3.Size = New System.Drawing.Size(60, 13)
        Me.dTLbl3.TabIndex = 52
        Me.dTLbl3.Text = "passo dT ="
        '
        'dT2Txt
        '
        Me.dT2Txt.Location = New System.Drawing.Point(310, 192)
        Me.dT2Txt.Name = "dT2Txt"
        Me.dT2Txt.Size = New System.Drawing.Size(50, 20)
        Me.dT2Txt.TabIndex = 7
        '
        'TsepLbl6
        '
        Me.TsepLbl6.AutoSize = True
        Me.TsepLbl6.Location = New System.Drawing.Point(195, 195)
        Me.TsepLbl6.Name = "TsepLbl6"
        Me.TsepLbl6.Size = New System.Drawing.Size(12, 13)
        Me.TsepLbl6.TabIndex = 50
        Me.TsepLbl6.Text = "s"
        '
        'Tsep2Txt
        '
        Me.Tsep2Txt.Location = New System.Drawing.Point(138, 192)
        Me.Tsep2Txt.Name = "Tsep2Txt"
        Me.Tsep2Txt.Size = New System.Drawing.Size(50, 20)
        Me.Tsep2Txt.TabIndex = 6
        '
        'TsepLbl5
        '
        Me.TsepLbl5.AutoSize = True
        Me.TsepLbl5.Location = New System.Drawing.Point(100, 195)
        Me.TsepLbl5.Name = "TsepLbl5"
        Me.TsepLbl5.Size = New System.Drawing.Size(32, 13)
        Me.TsepLbl5.TabIndex = 48
        Me.TsepLbl5.Text = "a T ="
        '
        'TsepLbl4
        '
        Me.TsepLbl4.AutoSize = True
        Me.TsepLbl4.Location = New System.Drawing.Point(20, 195)
        Me.TsepLbl4.Name = "TsepLbl4"
        Me.TsepLbl4.Size = New System.Drawing.Size(47, 13)
        Me.TsepLbl4.TabIndex = 47
        Me.TsepLbl4.Text = "da T = 0"
        '
        'dTLbl6
        '
        Me.dTLbl6.AutoSize = True
        Me.dTLbl6.Location = New System.Drawing.Point(367, 225)
        Me.dTLbl6.Name = "dTLbl6"
        Me.dTLbl6.Size = New System.Drawing.Size(12, 13)
        Me.dTLbl6.TabIndex = 60
        Me.dTLbl6.Text = "s"
        '
        'dTLbl5
        '
        Me.dTLbl5.AutoSize = True
        Me.dTLbl5.Location = New System.Drawing.Point(242, 225)
        Me.dTLbl5.Name = "dTLbl5"
        Me.dTLbl5.Size = New System.Drawing.Size(60, 13)
        Me.dTLbl5.TabIndex = 59
        Me.dTLbl5.Text = "passo dT ="
        '
        'dT3Txt
        '
        Me.dT3Txt.Location = New System.Drawing.Point(310, 222)
        Me.dT3Txt.Name = "dT3Txt"
        Me.dT3Txt.Size = New System.Drawing.Size(50, 20)
        Me.dT3Txt.TabIndex = 9
        '
        'TsepLbl9
        '
        Me.TsepLbl9.AutoSize = True
        Me.TsepLbl9.Location = New System.Drawing.Point(195, 225)
        Me.TsepLbl9.Name = "TsepLbl9"
        Me.TsepLbl9.Size = New System.Drawing.Size(12, 13)
        Me.TsepLbl9.TabIndex = 57
        Me.TsepLbl9.Text = "s"
        '
        'Tsep3Txt
        '
        Me.Tsep3Txt.Location = New System.Drawing.Point(138, 222)
        Me.Tsep3Txt.Name = "Tsep3Txt"
        Me.Tsep3Txt.Size = New System.Drawing.Size(50, 20)
        Me.Tsep3Txt.TabIndex = 8
        '
        'TsepLbl8
        '
        Me.TsepLbl8.AutoSize = True
        Me.TsepLbl8.Location = New System.Drawing.Point(100, 225)
        Me.TsepLbl8.Name = "TsepLbl8"
        Me.TsepLbl8.Size = New System.Drawing.Size(32, 13)
        Me.TsepLbl8.TabIndex = 55
        Me.TsepLbl8.Text = "a T ="
        '
        'TsepLbl7
        '
        Me.TsepLbl7.AutoSize = True
        Me.TsepLbl7.Location = New System.Drawing.Point(20, 225)
        Me.TsepLbl7.Name = "TsepLbl7"
        Me.TsepLbl7.Size = New System.Drawing.Size(47, 13)
        Me.TsepLbl7.TabIndex = 54
        Me.TsepLbl7.Text = "da T = 0"
        '
        'dTLbl8
        '
        Me.dTLbl8.AutoSize = True
        Me.dTLbl8.Location = New System.Drawing.Point(367, 255)
        Me.dTLbl8.Name = "dTLbl8"
        Me.dTLbl8.Size = New System.Drawing.Size(12, 13)
        Me.dTLbl8.TabIndex = 67
        Me.dTLbl8.Text = "s"
        '
        'dTLbl7
        '
        Me.dTLbl7.AutoSize = True
        Me.dTLbl7.Location = New System.Drawing.Point(242, 255)
        Me.dTLbl7.Name = "dTLbl7"
        Me.dTLbl7.Size = New System.Drawing.Size(60, 13)
        Me.dTLbl7.TabIndex = 66
        Me.dTLbl7.Text = "passo dT ="
        '
        'dT4Txt
        '
        Me.dT4Txt.Location = New System.Drawing.Point(310, 252)
        Me.dT4Txt.Name = "dT4Txt"
        Me.dT4Txt.Size = New System.Drawing.Size(50, 20)
        Me.dT4Txt.TabIndex = 10
        '
        'TsepLbl12
        '
        Me.TsepLbl12.AutoSize = True
        Me.TsepLbl12.Location = New System.Drawing.Point(135, 255)
        Me.TsepLbl12.Name = "TsepLbl12"
        Me.TsepLbl12.Size = New System.Drawing.Size(12, 13)
        Me.TsepLbl12.TabIndex = 64
        Me.TsepLbl12.Text = "s"
        '
        'TsepLbl11
        '
        Me.TsepLbl11.AutoSize = True
        Me.TsepLbl11.Location = New System.Drawing.Point(100, 255)
        Me.TsepLbl11.Name = "TsepLbl11"
        Me.TsepLbl11.Size = New System.Drawing.Size(32, 13)
        Me.TsepLbl11.TabIndex = 62
        Me.TsepLbl11.Text = "a T ="
        '
        'TsepLbl10
        '
        Me.TsepLbl10.AutoSize = True
        Me.TsepLbl10.Location = New System.Drawing.Point(20, 255)
        Me.TsepLbl10.Name = "TsepLbl10"
        Me.TsepLbl10.Size = New System.Drawing.Size(47, 13)
        Me.TsepLbl10.TabIndex = 61
        Me.TsepLbl10.Text = "da T = 0"
        '
        'DatiPeriodo
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(404, 332)
        Me.Controls.Add(Me.dTLbl8)
        Me.Controls.Add(Me.dTLbl7)
        Me.Controls.Add(Me.dT4Txt)
        Me.Controls.Add(Me.TsepLbl12)
        Me.Controls.Add(Me.TsepLbl11)
        Me.Controls.Add(Me.TsepLbl10)
        Me.Controls.Add(Me.dTLbl6)
        Me.Controls.Add(Me.dTLbl5)
        Me.Controls.Add(Me.dT3Txt)
        Me.Controls.Add(Me.TsepLbl9)
        Me.Controls.Add(Me.Tsep3Txt)
        Me.Controls.Add(Me.TsepLbl8)
        Me.Controls.Add(Me.TsepLbl7)
        Me.Controls.Add(Me.dTLbl4)
        Me.Controls.Add(Me.dTLbl3)
        Me.Controls.Add(Me.dT2Txt)
        Me.Controls.Add(Me.TsepLbl6)
        Me.Controls.Add(Me.Tsep2Txt)
        Me.Controls.Add(Me.TsepLbl5)
        Me.Controls.Add(Me.TsepLbl4)
        Me.Controls.Add(Me.dTLbl2)
        Me.Controls.Add(Me.dTLbl1)
        Me.Controls.Add(Me.dT1Txt)
        Me.Controls.Add(Me.TsepLbl3)
        Me.Controls.Add(Me.Tsep1Txt)
        Me.Controls.Add(Me.TsepLbl2)
        Me.Controls.Add(Me.TsepLbl1)
        Me.Controls.Add(Me.EscBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.AutoBtn3)
        Me.Controls.Add(Me.TmaxLbl2)
        Me.Controls.Add(Me.TmaxLbl1)
        Me.Controls.Add(Me.TmaxTxt)
        Me.Controls.Add(Me.TmaxLbl0)
        Me.Controls.Add(Me.AutoBtn2)
        Me.Controls.Add(Me.AutoLbl)
        Me.Controls.Add(Me.AutoBtn1)
        Me.Name = "DatiPeriodo"
        Me.Text = "Periodi per cui calcolare lo spettro"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AutoBtn2 As System.Windows.Forms.RadioButton
    Friend WithEvents AutoLbl As System.Windows.Forms.Label
    Friend WithEvents AutoBtn1 As System.Windows.Forms.RadioButton
    Friend WithEvents TmaxLbl0 As System.Windows.Forms.Label
    Friend WithEvents TmaxLbl2 As System.Windows.Forms.Label
    Friend WithEvents TmaxLbl1 As System.Windows.Forms.Label
    Friend WithEvents TmaxTxt As System.Windows.Forms.TextBox
    Friend WithEvents AutoBtn3 As System.Windows.Forms.RadioButton
    Friend WithEvents EscBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents TsepLbl1 As System.Windows.Forms.Label
    Friend WithEvents TsepLbl2 As System.Windows.Forms.Label
    Friend WithEvents TsepLbl3 As System.Windows.Forms.Label
    Friend WithEvents Tsep1Txt As System.Windows.Forms.TextBox
    Friend WithEvents dTLbl2 As System.Windows.Forms.Label
    Friend WithEvents dTLbl1 As System.Windows.Forms.Label
    Friend WithEvents dT1Txt As System.Windows.Forms.TextBox
    Friend WithEvents dTLbl4 As System.Windows.Forms.Label
    Friend WithEvents dTLbl3 As System.Windows.Forms.Label
    Friend WithEvents dT2Txt As System.Windows.Forms.TextBox
    Friend WithEvents TsepLbl6 As System.Windows.Forms.Label
    Friend WithEvents Tsep2Txt As System.Windows.Forms.TextBox
    Friend WithEvents TsepLbl5 As System.Windows.Forms.Label
    Friend WithEvents TsepLbl4 As System.Windows.Forms.Label
    Friend WithEvents dTLbl6 As System.Windows.Forms.Label
    Friend WithEvents dTLbl5 As System.Windows.Forms.Label
    Friend WithEvents dT3Txt As System.Windows.Forms.TextBox
    Friend WithEvents TsepLbl9 As System.Windows.Forms.Label
    Friend WithEvents Tsep3Txt As System.Windows.Forms.TextBox
    Friend WithEvents TsepLbl8 As System.Windows.Forms.Label
    Friend WithEvents TsepLbl7 As System.Windows.Forms.Label
    Friend WithEvents dTLbl8 As System.Windows.Forms.Label
    Friend WithEvents dTLbl7 As System.Windows.Forms.Label
    Friend WithEvents dT4Txt As System.Windows.Forms.TextBox
    Friend WithEvents TsepLbl12 As System.Windows.Forms.Label
    Friend WithEvents TsepLbl11 As System.Windows.Forms.Label
    Friend WithEvents TsepLbl10 As System.Windows.Forms.Label
End Class
