Public Class DatiAccelerogamma

    Private Sub DatiAccelerogamma_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'finestra che richiede il numero di righe da saltare durante la lettura dei dati


        'titolo del file
        If Start.SitoAcc Then : TitoloChk.Checked = True
        Else : TitoloChk.Checked = False : End If
        ' Setting Checked to the value it already has raises no CheckedChanged, so the visibility
        ' is applied here explicitly.
        Controlla_titolo()
        RigaTitTxt.Text = Start.RigaSito
        IniTitTxt.Text = Start.IniSito

        'dt nullo
        tBtn1.Checked = False
        ' The designer leaves tBtn1 checked, so all three are cleared first and only the stored
        ' mode ends up selected.
        tBtn2.Checked = False
        tBtn3.Checked = False
        dtTxt.Text = Start.dt
        RigaDtTxt.Text = Start.RigaDt
        ' Any LeggiDt other than 0 or 1 selects tBtn3.
        If Start.LeggiDt = 0 Then : tBtn1.Checked = True
        ElseIf Start.LeggiDt = 1 Then : tBtn2.Checked = True
        Else : tBtn3.Checked = True : End If
        Controlla_tBtn()

        'numero di righe da saltare
        righeTxt.Text = Start.nRigS

        'numero di caratteri per ogni campo dell'accelerogramma
        nCarTxt.Text = Start.nCarC

        'moltiplicatore delle accelerazioni lette
        MoltTxt.Text = Start.u2scale

    End Sub

    Private Sub TitoloChk_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles TitoloChk.CheckedChanged
        Controlla_titolo()
    End Sub
    Private Sub tBtn1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles tBtn1.CheckedChanged
        Controlla_tBtn()
    End Sub
    ''' <summary>
    ''' tBtn3 has no handler: checking it unchecks tBtn1 or tBtn2, whose CheckedChanged then
    ''' refreshes the dt fields.
    ''' </summary>
    Private Sub tBtn2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles tBtn2.CheckedChanged
        Controlla_tBtn()
    End Sub

    Private Sub OkBtn_Click(sender As System.Object, e As System.EventArgs) Handles OkBtn.Click
        'verifica dei dati inseriti

        If TitoloChk.Checked Then

            ' Val returns 0 for empty or non-numeric text, so a blank field fails these checks.
            If Val(VirgPunt(RigaTitTxt.Text)) <= 0 Then
                MsgBox("il numero di riga in cui leggere il titolo deve essere maggiore di zero")
                Exit Sub
            End If

            If Val(VirgPunt(IniTitTxt.Text)) <= 0 Then
                MsgBox("il numero di carattere da cui iniziare a leggere il titolo deve essere maggiore di zero")
                Exit Sub
            End If

        End If

        If tBtn2.Checked And Val(VirgPunt(dtTxt.Text)) <= 0 Then
            MsgBox("dt deve essere maggiore di zero")
            Exit Sub
        End If

        If tBtn3.Checked And Val(VirgPunt(RigaDtTxt.Text)) <= 0 Then
            MsgBox("il numero di riga in cui leggere dt deve essere maggiore di zero")
            Exit Sub
        End If

        If Val(VirgPunt(nCarTxt.Text)) <= 0 Then
            MsgBox("il numero di caratteri per campo deve essere maggiore di zero")
            Exit Sub
        End If

        ' Zero is accepted and stored as is; the message states it is then taken as 1.
        If Val(VirgPunt(MoltTxt.Text)) < 0 Then
            MsgBox("il moltiplicatore delle accelerazioni deve essere maggiore di zero (oppure nullo e in tal caso si assume pari a 1)")
            Exit Sub
        End If

        'dati sul titolo
        If TitoloChk.Checked Then
            Start.SitoAcc = True
            ' RigaSito and IniSito are written only when the box is checked, otherwise their
            ' earlier values are kept.
            Start.RigaSito = Val(VirgPunt(RigaTitTxt.Text))
            Start.IniSito = Val(VirgPunt(IniTitTxt.Text))
        Else
            Start.SitoAcc = False
        End If

        'numero di righe da saltare
        Start.nRigS = Val(VirgPunt(righeTxt.Text))

        'dt
        If tBtn1.Checked Then 'legge t dal file
            Start.LeggiDt = 0
        ElseIf tBtn2.Checked Then 'calcola t con dt indicato dall'utente
            Start.LeggiDt = 1
            ' dt is overwritten only in mode 1 and RigaDt only in mode 2; the other keeps its
            ' earlier value.
            Start.dt = Val(VirgPunt(dtTxt.Text))
        Else 'calcola t con dt letto in una certa riga
            Start.LeggiDt = 2
            Start.RigaDt = Val(VirgPunt(RigaDtTxt.Text))
        End If

        'numero di caratteri per ogni campo dell'accelerogramma
        Start.nCarC = Val(VirgPunt(nCarTxt.Text))

        'moltiplicatore delle accelerazioni lette
        Start.u2scale = Val(VirgPunt(MoltTxt.Text))

        Start.Prosegui = True
        Close()

    End Sub

    ''' <summary>
    ''' EscBtn is the CancelButton, so the Esc key also runs this and sets Prosegui to False.
    ''' </summary>
    Private Sub EscBtn_Click(sender As System.Object, e As System.EventArgs) Handles EscBtn.Click
        'uscita senza salvare
        Start.Prosegui = False
        Close()
    End Sub

    Private Sub Controlla_titolo()
        'setta la visibilita' dei campi sul sito dove è stato registrato l'acc. in base alla casella

        If TitoloChk.Checked Then
            TitLbl1.Visible = True : TitLbl2.Visible = True : RigaTitTxt.Visible = True : IniTitTxt.Visible = True
        Else
            TitLbl1.Visible = False : TitLbl2.Visible = False : RigaTitTxt.Visible = False : IniTitTxt.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Everything is hidden first, so mode 0 shows no dt field.
    ''' </summary>
    Private Sub Controlla_tBtn()
        'setta la visibilita' dei campi su dt
        dtlbl1.Visible = False : dtLbl2.Visible = False : dtTxt.Visible = False
        RigaDtLbl.Visible = False : RigaDtTxt.Visible = False
        If tBtn2.Checked Then
            dtlbl1.Visible = True : dtLbl2.Visible = True : dtTxt.Visible = True
        ElseIf tBtn3.Checked Then
            RigaDtLbl.Visible = True : RigaDtTxt.Visible = True
        End If

    End Sub

End Class
