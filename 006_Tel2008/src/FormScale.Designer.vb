<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormScale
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
        Me.LblScala = New System.Windows.Forms.Label()
        Me.ComboBoxScala = New System.Windows.Forms.ComboBox()
        Me.LblUnit = New System.Windows.Forms.Label()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.EscBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblScala
        '
        Me.LblScala.AutoSize = True
        Me.LblScala.Location = New System.Drawing.Point(20, 23)
        Me.LblScala.Name = "LblScala"
        Me.LblScala.Size = New System.Drawing.Size(40, 13)
        Me.LblScala.TabIndex = 2
        '
        'ComboBoxScala
        '
        Me.ComboBoxScala.Items.AddRange(New Object() {"Auto"})
        Me.ComboBoxScala.Location = New System.Drawing.Point(70, 20)
        Me.ComboBoxScala.Name = "ComboBoxScala"
        Me.ComboBoxScala.Size = New System.Drawing.Size(90, 21)
        Me.ComboBoxScala.TabIndex = 0
        '
        'LblUnit
        '
        Me.LblUnit.AutoSize = True
        Me.LblUnit.Location = New System.Drawing.Point(167, 23)
        Me.LblUnit.Name = "LblUnit"
        Me.LblUnit.Size = New System.Drawing.Size(30, 13)
        Me.LblUnit.TabIndex = 3
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(30, 60)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(70, 24)
        Me.OkBtn.TabIndex = 1
        Me.OkBtn.Text = "Ok"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'EscBtn
        '
        Me.EscBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscBtn.Location = New System.Drawing.Point(130, 60)
        Me.EscBtn.Name = "EscBtn"
        Me.EscBtn.Size = New System.Drawing.Size(70, 24)
        Me.EscBtn.TabIndex = 4
        Me.EscBtn.Text = "Annulla"
        Me.EscBtn.UseVisualStyleBackColor = True
        '
        'FormScale
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.EscBtn
        Me.ClientSize = New System.Drawing.Size(230, 100)
        Me.Controls.Add(Me.LblScala)
        Me.Controls.Add(Me.ComboBoxScala)
        Me.Controls.Add(Me.LblUnit)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.EscBtn)
        Me.Name = "FormScale"
        Me.Text = "Scala"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblScala As System.Windows.Forms.Label
    Friend WithEvents ComboBoxScala As System.Windows.Forms.ComboBox
    Friend WithEvents LblUnit As System.Windows.Forms.Label
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents EscBtn As System.Windows.Forms.Button
End Class
