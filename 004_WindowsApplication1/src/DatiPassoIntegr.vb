''' <summary>
''' Lets the user edit RappT and dtMin through the working copies tmpRappT and tmpdtMin. OK checks
''' the copies and writes them back only if every check passes. Both buttons set Start.Prosegui
''' before closing, so the caller can tell confirm from cancel.
''' </summary>
Public Class DatiPassoIntegr
    Dim tmpRappT As Double
    Dim tmpdtMin As Double
    Private Sub DatiPassoIntegr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmpRappT = RappT
        tmpdtMin = dtMin
        RappTTxt.Text = Val_Null(tmpRappT)
        dtMinTxt.Text = Val_Null(tmpdtMin)
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        ' Val turns text it cannot parse into 0, which the checks below then reject.
        tmpRappT = Val(VirgPunt(RappTTxt.Text))
        tmpdtMin = Val(VirgPunt(dtMinTxt.Text))
        If tmpRappT <= 0 Then
            MsgBox("il valore per cui si divide T deve essere maggiore di zero")
            Exit Sub
        End If
        If tmpdtMin <= 0 Then
            MsgBox("il valore minimo del passo deve essere maggiore di zero")
            Exit Sub
        End If
        ' Divisors below 25 are refused. From 25 up to, but not including, 100 the user must
        ' confirm: 50 asks, while 100 passes silently.
        If tmpRappT < 25 Then
            MsgBox("il passo di integrazione deve essere nettamente più piccolo del periodo; il valore per cui dividere T non è accettabile")
            Exit Sub
        ElseIf tmpRappT < 100 Then
            Select Case MsgBox("il valore per cui dividere T è inferiore al valore consigliato; vuoi usarlo comunque?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                Case MsgBoxResult.No
                    Exit Sub
            End Select
        End If
        ' A minimum step of 0.005 passes silently, and anything above it needs confirmation.
        If tmpdtMin > 0.005 Then
            Select Case MsgBox("il valore minimo del passo è superiore al valore consigliato; vuoi usarlo comunque?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                Case MsgBoxResult.No
                    Exit Sub
            End Select
        End If
        ' A rejected or declined entry exits before this point and leaves RappT and dtMin
        ' unchanged.
        RappT = tmpRappT
        dtMin = tmpdtMin
        Start.Prosegui = True
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        Start.Prosegui = False
        Me.Close()
    End Sub
End Class
