<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Start
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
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
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.StartMnu = New System.Windows.Forms.MenuStrip()
        Me.FileMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaRispostaMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaRispMaxMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaSpettroMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsciMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpostazioniMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PassoIntegrMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeriodiSpettroMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModelloNonLinMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccelerogrammaMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeggiAccMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CartellaAccMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MostraAccMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RispostaMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiOscillMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RispostaOscMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RispostaLMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RispostaNLMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RispostaMaxMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RispostaMax_agMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RispostaMax_qMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FragMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpettroMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiOscSpettroMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpettroRispMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpettroElMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpettroDuttMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMnu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelezioneCmb = New System.Windows.Forms.ComboBox()
        Me.DiagrammaChr = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.OutLbl = New System.Windows.Forms.Label()
        Me.DecrBtn = New System.Windows.Forms.Button()
        Me.IncrBtn = New System.Windows.Forms.Button()
        Me.AccLbl = New System.Windows.Forms.Label()
        Me.AvvisoLbl = New System.Windows.Forms.Label()
        Me.SpoLimBtn = New System.Windows.Forms.Button()
        Me.StartMnu.SuspendLayout()
        CType(Me.DiagrammaChr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StartMnu
        '
        Me.StartMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMnu, Me.ImpostazioniMnu, Me.AccelerogrammaMnu, Me.RispostaMnu, Me.SpettroMnu, Me.ToolStripMenuItem7})
        Me.StartMnu.Location = New System.Drawing.Point(0, 0)
        Me.StartMnu.Name = "StartMnu"
        Me.StartMnu.Size = New System.Drawing.Size(484, 24)
        Me.StartMnu.TabIndex = 0
        Me.StartMnu.Text = "MenuStrip1"
        '
        'FileMnu
        '
        Me.FileMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalvaRispostaMnu, Me.SalvaRispMaxMnu, Me.SalvaSpettroMnu, Me.EsciMnu})
        Me.FileMnu.Name = "FileMnu"
        Me.FileMnu.Size = New System.Drawing.Size(37, 20)
        Me.FileMnu.Text = "File"
        '
        'SalvaRispostaMnu
        '
        Me.SalvaRispostaMnu.Name = "SalvaRispostaMnu"
        Me.SalvaRispostaMnu.Size = New System.Drawing.Size(195, 22)
        Me.SalvaRispostaMnu.Text = "Salva risposta"
        '
        'SalvaRispMaxMnu
        '
        Me.SalvaRispMaxMnu.Name = "SalvaRispMaxMnu"
        Me.SalvaRispMaxMnu.Size = New System.Drawing.Size(195, 22)
        Me.SalvaRispMaxMnu.Text = "Salva risposta massima"
        '
        'SalvaSpettroMnu
        '
        Me.SalvaSpettroMnu.Name = "SalvaSpettroMnu"
        Me.SalvaSpettroMnu.Size = New System.Drawing.Size(195, 22)
        Me.SalvaSpettroMnu.Text = "Salva spettro"
        '
        'EsciMnu
        '
        Me.EsciMnu.Name = "EsciMnu"
        Me.EsciMnu.Size = New System.Drawing.Size(195, 22)
        Me.EsciMnu.Text = "Esci"
        '
        'ImpostazioniMnu
        '
        Me.ImpostazioniMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PassoIntegrMnu, Me.PeriodiSpettroMnu, Me.ModelloNonLinMnu})
        Me.ImpostazioniMnu.Name = "ImpostazioniMnu"
        Me.ImpostazioniMnu.Size = New System.Drawing.Size(87, 20)
        Me.ImpostazioniMnu.Text = "Impostazioni"
        '
        'PassoIntegrMnu
        '
        Me.PassoIntegrMnu.Name = "PassoIntegrMnu"
        Me.PassoIntegrMnu.Size = New System.Drawing.Size(185, 22)
        Me.PassoIntegrMnu.Text = "Passo di integrazione"
        '
        'PeriodiSpettroMnu
        '
        Me.PeriodiSpettroMnu.Name = "PeriodiSpettroMnu"
        Me.PeriodiSpettroMnu.Size = New System.Drawing.Size(185, 22)
        Me.PeriodiSpettroMnu.Text = "Periodi per spettro"
        '
        'ModelloNonLinMnu
        '
        Me.ModelloNonLinMnu.Name = "ModelloNonLinMnu"
        Me.ModelloNonLinMnu.Size = New System.Drawing.Size(185, 22)
        Me.ModelloNonLinMnu.Text = "Modello non lineare"
        '
        'AccelerogrammaMnu
        '
        Me.AccelerogrammaMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LeggiAccMnu, Me.CartellaAccMnu, Me.ToolStripSeparator1, Me.MostraAccMnu})
        Me.AccelerogrammaMnu.Name = "AccelerogrammaMnu"
        Me.AccelerogrammaMnu.Size = New System.Drawing.Size(110, 20)
        Me.AccelerogrammaMnu.Text = "Accelerogramma"
        '
        'LeggiAccMnu
        '
        Me.LeggiAccMnu.Name = "LeggiAccMnu"
        Me.LeggiAccMnu.Size = New System.Drawing.Size(253, 22)
        Me.LeggiAccMnu.Text = "Leggi accelerogramma"
        '
        'CartellaAccMnu
        '
        Me.CartellaAccMnu.Name = "CartellaAccMnu"
        Me.CartellaAccMnu.Size = New System.Drawing.Size(253, 22)
        Me.CartellaAccMnu.Text = "Seleziona cartella accelerogrammi"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(250, 6)
        '
        'MostraAccMnu
        '
        Me.MostraAccMnu.Name = "MostraAccMnu"
        Me.MostraAccMnu.Size = New System.Drawing.Size(253, 22)
        Me.MostraAccMnu.Text = "Visualizza accelerogramma"
        '
        'RispostaMnu
        '
        Me.RispostaMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatiOscillMnu, Me.RispostaOscMnu, Me.RispostaMaxMnu, Me.FragMnu})
        Me.RispostaMnu.Name = "RispostaMnu"
        Me.RispostaMnu.Size = New System.Drawing.Size(63, 20)
        Me.RispostaMnu.Text = "Risposta"
        '
        'DatiOscillMnu
        '
        Me.DatiOscillMnu.Name = "DatiOscillMnu"
        Me.DatiOscillMnu.Size = New System.Drawing.Size(175, 22)
        Me.DatiOscillMnu.Text = "Dati oscillatore"
        '
        'RispostaOscMnu
        '
        Me.RispostaOscMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RispostaLMnu, Me.RispostaNLMnu})
        Me.RispostaOscMnu.Name = "RispostaOscMnu"
        Me.RispostaOscMnu.Size = New System.Drawing.Size(175, 22)
        Me.RispostaOscMnu.Text = "Risposta oscillatore"
        '
        'RispostaLMnu
        '
        Me.RispostaLMnu.Name = "RispostaLMnu"
        Me.RispostaLMnu.Size = New System.Drawing.Size(133, 22)
        Me.RispostaLMnu.Text = "lineare"
        '
        'RispostaNLMnu
        '
        Me.RispostaNLMnu.Name = "RispostaNLMnu"
        Me.RispostaNLMnu.Size = New System.Drawing.Size(133, 22)
        Me.RispostaNLMnu.Text = "non lineare"
        '
        'RispostaMaxMnu
        '
        Me.RispostaMaxMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RispostaMax_agMnu, Me.RispostaMax_qMnu})
        Me.RispostaMaxMnu.Name = "RispostaMaxMnu"
        Me.RispostaMaxMnu.Size = New System.Drawing.Size(175, 22)
        Me.RispostaMaxMnu.Text = "Risposta massima"
        '
        'RispostaMax_agMnu
        '
        Me.RispostaMax_agMnu.Name = "RispostaMax_agMnu"
        Me.RispostaMax_agMnu.Size = New System.Drawing.Size(158, 22)
        Me.RispostaMax_agMnu.Text = "al crescere di ag"
        '
        'RispostaMax_qMnu
        '
        Me.RispostaMax_qMnu.Name = "RispostaMax_qMnu"
        Me.RispostaMax_qMnu.Size = New System.Drawing.Size(158, 22)
        Me.RispostaMax_qMnu.Text = "al crescere di q"
        '
        'FragMnu
        '
        Me.FragMnu.Name = "FragMnu"
        Me.FragMnu.Size = New System.Drawing.Size(175, 22)
        Me.FragMnu.Text = "Curva di fragilità"
        '
        'SpettroMnu
        '
        Me.SpettroMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatiOscSpettroMnu, Me.SpettroRispMnu})
        Me.SpettroMnu.Name = "SpettroMnu"
        Me.SpettroMnu.Size = New System.Drawing.Size(57, 20)
        Me.SpettroMnu.Text = "Spettro"
        '
        'DatiOscSpettroMnu
        '
        Me.DatiOscSpettroMnu.Name = "DatiOscSpettroMnu"
        Me.DatiOscSpettroMnu.Size = New System.Drawing.Size(169, 22)
        Me.DatiOscSpettroMnu.Text = "Dati oscillatore"
        '
        'SpettroRispMnu
        '
        Me.SpettroRispMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpettroElMnu, Me.SpettroDuttMnu})
        Me.SpettroRispMnu.Name = "SpettroRispMnu"
        Me.SpettroRispMnu.Size = New System.Drawing.Size(169, 22)
        Me.SpettroRispMnu.Text = "Spettro di risposta"
        '
        'SpettroElMnu
        '
        Me.SpettroElMnu.Name = "SpettroElMnu"
        Me.SpettroElMnu.Size = New System.Drawing.Size(179, 22)
        Me.SpettroElMnu.Text = "elastico"
        '
        'SpettroDuttMnu
        '
        Me.SpettroDuttMnu.Name = "SpettroDuttMnu"
        Me.SpettroDuttMnu.Size = New System.Drawing.Size(179, 22)
        Me.SpettroDuttMnu.Text = "a duttilità assegnata"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoMnu})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem7.Text = "?"
        '
        'InfoMnu
        '
        Me.InfoMnu.Name = "InfoMnu"
        Me.InfoMnu.Size = New System.Drawing.Size(168, 22)
        Me.InfoMnu.Text = "Informazioni su ..."
        '
        'SelezioneCmb
        '
        Me.SelezioneCmb.FormattingEnabled = True
        Me.SelezioneCmb.Items.AddRange(New Object() {"spostamento", "velocità", "accelerazione assoluta", "forza di richiamo", "forza-spostamento"})
        Me.SelezioneCmb.Location = New System.Drawing.Point(261, 31)
        Me.SelezioneCmb.Name = "SelezioneCmb"
        Me.SelezioneCmb.Size = New System.Drawing.Size(140, 21)
        Me.SelezioneCmb.TabIndex = 4
        '
        'DiagrammaChr
        '
        ChartArea1.AxisX.LineColor = System.Drawing.Color.Gray
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea1.AxisX.Title = "t [s]"
        ChartArea1.AxisX.TitleAlignment = System.Drawing.StringAlignment.Far
        ChartArea1.AxisY.LineColor = System.Drawing.Color.Gray
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea1.AxisY.Title = "spostamento [m]"
        ChartArea1.AxisY.TitleAlignment = System.Drawing.StringAlignment.Far
        ChartArea1.Name = "ChartArea1"
        Me.DiagrammaChr.ChartAreas.Add(ChartArea1)
        Me.DiagrammaChr.Location = New System.Drawing.Point(0, 27)
        Me.DiagrammaChr.Name = "DiagrammaChr"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series1.Name = "Series1"
        Me.DiagrammaChr.Series.Add(Series1)
        Me.DiagrammaChr.Size = New System.Drawing.Size(408, 223)
        Me.DiagrammaChr.TabIndex = 5
        Me.DiagrammaChr.Text = "Chart1"
        Title1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title1.Name = "Titolo"
        Title1.Text = "titolo"
        Me.DiagrammaChr.Titles.Add(Title1)
        '
        'OutLbl
        '
        Me.OutLbl.AutoSize = True
        Me.OutLbl.Location = New System.Drawing.Point(24, 237)
        Me.OutLbl.Name = "OutLbl"
        Me.OutLbl.Size = New System.Drawing.Size(39, 13)
        Me.OutLbl.TabIndex = 0
        Me.OutLbl.Text = "Label1"
        Me.OutLbl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DecrBtn
        '
        Me.DecrBtn.Location = New System.Drawing.Point(70, 34)
        Me.DecrBtn.Name = "DecrBtn"
        Me.DecrBtn.Size = New System.Drawing.Size(25, 20)
        Me.DecrBtn.TabIndex = 14
        Me.DecrBtn.Text = "–"
        Me.DecrBtn.UseVisualStyleBackColor = True
        '
        'IncrBtn
        '
        Me.IncrBtn.Location = New System.Drawing.Point(102, 33)
        Me.IncrBtn.Name = "IncrBtn"
        Me.IncrBtn.Size = New System.Drawing.Size(25, 20)
        Me.IncrBtn.TabIndex = 13
        Me.IncrBtn.Text = "+"
        Me.IncrBtn.UseVisualStyleBackColor = True
        '
        'AccLbl
        '
        Me.AccLbl.AutoSize = True
        Me.AccLbl.Location = New System.Drawing.Point(12, 34)
        Me.AccLbl.Name = "AccLbl"
        Me.AccLbl.Size = New System.Drawing.Size(26, 13)
        Me.AccLbl.TabIndex = 12
        Me.AccLbl.Text = "Acc"
        '
        'AvvisoLbl
        '
        Me.AvvisoLbl.AutoSize = True
        Me.AvvisoLbl.Location = New System.Drawing.Point(287, 257)
        Me.AvvisoLbl.Name = "AvvisoLbl"
        Me.AvvisoLbl.Size = New System.Drawing.Size(39, 13)
        Me.AvvisoLbl.TabIndex = 15
        Me.AvvisoLbl.Text = "Avviso"
        Me.AvvisoLbl.Visible = False
        '
        'SpoLimBtn
        '
        Me.SpoLimBtn.Location = New System.Drawing.Point(130, 252)
        Me.SpoLimBtn.Name = "SpoLimBtn"
        Me.SpoLimBtn.Size = New System.Drawing.Size(90, 24)
        Me.SpoLimBtn.TabIndex = 16
        Me.SpoLimBtn.Text = "Cambia spo lim"
        Me.SpoLimBtn.UseVisualStyleBackColor = True
        '
        'Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 281)
        Me.Controls.Add(Me.SpoLimBtn)
        Me.Controls.Add(Me.AvvisoLbl)
        Me.Controls.Add(Me.DecrBtn)
        Me.Controls.Add(Me.IncrBtn)
        Me.Controls.Add(Me.AccLbl)
        Me.Controls.Add(Me.OutLbl)
        Me.Controls.Add(Me.SelezioneCmb)
        Me.Controls.Add(Me.StartMnu)
        Me.Controls.Add(Me.DiagrammaChr)
        Me.MainMenuStrip = Me.StartMnu
        Me.Name = "Start"
        Me.Text = "Oscill"
        Me.StartMnu.ResumeLayout(False)
        Me.StartMnu.PerformLayout()
        CType(Me.DiagrammaChr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' The Handles clauses in Start need these WithEvents fields; renaming a control means renaming
    ''' it in those clauses too.
    ''' </summary>
    Friend WithEvents StartMnu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccelerogrammaMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeggiAccMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvaRispostaMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvaSpettroMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsciMnu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The draw routines find the title by the name Titolo and use ChartAreas(0). Series1 is
    ''' removed by their Series.Clear calls.
    ''' </summary>
    Friend WithEvents DiagrammaChr As System.Windows.Forms.DataVisualization.Charting.Chart
    ''' <summary>
    ''' MostraDiagrammi replaces these items for every plot except the record view.
    ''' </summary>
    Friend WithEvents SelezioneCmb As System.Windows.Forms.ComboBox
    Friend WithEvents CartellaAccMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutLbl As System.Windows.Forms.Label
    Friend WithEvents RispostaMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RispostaOscMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RispostaMaxMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MostraAccMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecrBtn As System.Windows.Forms.Button
    Friend WithEvents IncrBtn As System.Windows.Forms.Button
    Friend WithEvents AccLbl As System.Windows.Forms.Label
    Friend WithEvents SalvaRispMaxMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RispostaMax_agMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RispostaMax_qMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpostazioniMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpettroMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PassoIntegrMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeriodiSpettroMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiOscSpettroMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpettroRispMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiOscillMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModelloNonLinMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpettroElMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpettroDuttMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RispostaLMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RispostaNLMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvvisoLbl As System.Windows.Forms.Label
    Friend WithEvents FragMnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpoLimBtn As System.Windows.Forms.Button

End Class
