''' <summary>
''' Runs the resistance-domain workflow through shared module state. CalcolaBtn builds DominioMNN
''' from Rett1 and Armatura, and SalvaBtn and VerificaBtn cut that domain at given axial forces into
''' Mx-My contours. The Assegnato flags set the order of use: section and reinforcement before the
''' calculation, and the calculation before saving or checking.
''' </summary>
Public Class FormPrincipale

    Private Sub SezioneBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SezioneBtn.Click
        Dim Frm As New SezioneRettFrm
        Frm.ShowDialog()
    End Sub

    Private Sub ArmatureBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArmatureBtn.Click
        Dim Frm As New ArmatureRett
        Frm.ShowDialog()
    End Sub

    Private Sub CalcolaBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcolaBtn.Click
        ' Dominio is set only after CalcolaDominio returns, so a calculation that throws leaves
        ' saving and checking locked.
        If Not (Assegnato.Sezione And Assegnato.Armature) Then
            MsgBox("Attenzione: assegnare prima sezione e armature")
            Exit Sub
        End If
        CalcolaDominio(Rett1, Armatura, DominioMNN)
        Assegnato.Dominio = True
    End Sub

    Private Sub SalvaBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaBtn.Click
        ' Only entries 1 to 3 are filled, one for each axial force Nass(1..3) in the loop below.
        Dim DomMxMy(3) As DominioResistenzaMxMy
        Dim i As Short
        If Not Assegnato.Dominio Then
            MsgBox("Attenzione: calcolare prima il dominio")
            Exit Sub
        End If
        RichiestaValori = 1
        Dim Frm As New ChiediValoriFrm
        Frm.ShowDialog()
        Dim Dlg As New SaveFileDialog
        ' Cancelling the file dialog ends the handler with nothing written, after the values have
        ' already been entered in ChiediValoriFrm.
        If Dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        FileDominio = Dlg.FileName
        For i = 1 To 3
            SezioneDominio(DominioMNN, Nass(i), DomMxMy(i))
        Next
        SalvaSezioneDominio(DominioMNN, DomMxMy, Rett1, Armatura, FileDominio)
    End Sub

    Private Sub VerificaBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificaBtn.Click
        If Not Assegnato.Dominio Then
            MsgBox("Attenzione: calcolare prima il dominio")
            Exit Sub
        End If
        RichiestaValori = 2
        Dim Frm As New ChiediValoriFrm
        Frm.ShowDialog()
        ' Overwrites the shared DominioMxMy with the slice at ChkN, replacing any earlier slice,
        ' before the point is tested.
        SezioneDominio(DominioMNN, ChkN, DominioMxMy)
        ' The moments are multiplied by 1,000,000 to reach the N·mm units of the contour.
        If PuntoInterno(ChkMx * 1000000, ChkMy * 1000000, DominioMxMy) Then
            MsgBox("Il punto è interno al dominio")
        Else
            MsgBox("Il punto è esterno al dominio")
        End If
    End Sub

    ''' <summary>
    ''' Ray casting on the closed contour Mx(0..nAlfa), My(0..nAlfa) [N·mm]: an all-zero contour
    ''' (N outside the domain) has no crossings, so every point is outside.
    ''' </summary>
    Private Function PuntoInterno(ByVal Mx As Single, ByVal My As Single, ByVal Dom As DominioResistenzaMxMy) As Boolean
        Dim i As Short
        PuntoInterno = False
        ' Each edge runs from vertex i-1 to vertex i. It counts only if My lies strictly above one
        ' end and not the other, and if the crossing is to the right of the point. For an edge
        ' from (-10,-5) to (10,5) with My = 0, the crossing is at Mx = -10 + 20·5/10 = 0, so a
        ' point with Mx = -3 toggles the result. An odd number of toggles means the point is
        ' inside.
        For i = 1 To Dom.nAlfa
            If (Dom.My(i) > My) <> (Dom.My(i - 1) > My) Then
                If Mx < Dom.Mx(i - 1) + (Dom.Mx(i) - Dom.Mx(i - 1)) * (My - Dom.My(i - 1)) / (Dom.My(i) - Dom.My(i - 1)) Then PuntoInterno = Not PuntoInterno
            End If
        Next
    End Function
End Class
