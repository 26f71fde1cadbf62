''' <summary>
''' Lets the user edit the time segmentation held in Definizioni.Periodi: a total time Tmax in
''' seconds, three boundaries Tsep(1..3) and four step sizes DeltaT(1..4), both in milliseconds.
''' Load copies the shared values into the tmp fields, and every edit works only on those copies.
''' The Leave handlers and the two preset handlers update the copies and then call Controlla_AutoBtn
''' to redraw the form. OkBtn validates the copies, writes them back, passes the result to
''' Oscill.DefinisciPeriodi and sets Start.Prosegui to True; EscBtn sets it to False and discards
''' the copies.
''' </summary>
Public Class DatiPeriodo

    ' copia temporanea di Definizioni.Periodi
    Private tmpTmax As Double
    ''' <summary>
    ''' Boundaries in milliseconds, compared against tmpTmax * 1000; Integer, so any Double assigned
    ''' here is rounded to a whole millisecond.
    ''' </summary>
    Private tmpT1 As Integer
    Private tmpT2 As Integer
    Private tmpT3 As Integer
    ''' <summary>
    ''' Step sizes in milliseconds for the four segments that the three boundaries delimit.
    ''' </summary>
    Private tmpDT1 As Integer
    Private tmpDT2 As Integer
    Private tmpDT3 As Integer
    Private tmpDT4 As Integer

    Private Sub DatiPeriodo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tmpTmax = Definizioni.Periodi.Tmax
        TmaxTxt.Text = Val_Null(tmpTmax)

        tmpT1 = Definizioni.Periodi.Tsep(1)
        tmpT2 = Definizioni.Periodi.Tsep(2)
        tmpT3 = Definizioni.Periodi.Tsep(3)

        tmpDT1 = Definizioni.Periodi.DeltaT(1)
        tmpDT2 = Definizioni.Periodi.DeltaT(2)
        tmpDT3 = Definizioni.Periodi.DeltaT(3)
        tmpDT4 = Definizioni.Periodi.DeltaT(4)

        ' Any Auto value other than 1 or 2 selects the manual button, which OkBtn later saves as
        ' 0.
        If Definizioni.Periodi.Auto = 1 Then
            AutoBtn1.Checked = True
            AutoBtn2.Checked = False
            AutoBtn3.Checked = False
        ElseIf Definizioni.Periodi.Auto = 2 Then
            AutoBtn1.Checked = False
            AutoBtn2.Checked = True
            AutoBtn3.Checked = False
        Else
            AutoBtn1.Checked = False
            AutoBtn2.Checked = False
            AutoBtn3.Checked = True
        End If

        ' Sets the form height and the visible fields for the selected mode, and fills the boxes
        ' from the copies just loaded.
        Controlla_AutoBtn()

    End Sub

    Private Sub TmaxTxt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmaxTxt.Leave
        ' An invalid entry keeps the previous tmpTmax; Controlla_AutoBtn below then writes that
        ' previous value back into the box.
        If Val(VirgPunt(TmaxTxt.Text)) <= 0 Then
            MsgBox("il valore di Tmax deve essere maggiore di zero")
        Else
            tmpTmax = Val(VirgPunt(TmaxTxt.Text))
        End If
        ' A preset's boundaries are fractions of Tmax, so they follow the new value.
        If AutoBtn1.Checked Then AutoBtn1_CheckedChanged(sender, e)
        If AutoBtn2.Checked Then AutoBtn2_CheckedChanged(sender, e)
        Controlla_AutoBtn()
    End Sub

    ''' <summary>
    ''' Preset with steps 25/50/100/200 ms. Boundaries sit at about Tmax/5, Tmax/3 and 2·Tmax/3,
    ''' each rounded down to a multiple of its own segment's step. With Tmax = 2 s:
    ''' Int(2000/5/25)*25 = 400, Int(2000/3/50)*50 = 650 and Int(4000/3/100)*100 = 1300. The handler
    ''' also runs when this button is unchecked, so switching to manual first reapplies these
    ''' values.
    ''' </summary>
    Private Sub AutoBtn1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoBtn1.CheckedChanged

        tmpDT1 = 25
        tmpDT2 = 50
        tmpDT3 = 100
        tmpDT4 = 200
        tmpT1 = Int(tmpTmax * 1000 / 5 / tmpDT1) * tmpDT1
        tmpT2 = Int(tmpTmax * 1000 / 3 / tmpDT2) * tmpDT2
        tmpT3 = Int(tmpTmax * 1000 * 2 / 3 / tmpDT3) * tmpDT3

        Controlla_AutoBtn()

    End Sub

    ''' <summary>
    ''' Finer preset with steps 10/25/50/100 ms and the same fractions of Tmax. With Tmax = 2 s it
    ''' also gives 400, 650 and 1300, as multiples of 10, 25 and 50.
    ''' </summary>
    Private Sub AutoBtn2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoBtn2.CheckedChanged

        tmpDT1 = 10
        tmpDT2 = 25
        tmpDT3 = 50
        tmpDT4 = 100
        tmpT1 = Int(tmpTmax * 1000 / 5 / tmpDT1) * tmpDT1
        tmpT2 = Int(tmpTmax * 1000 / 3 / tmpDT2) * tmpDT2
        tmpT3 = Int(tmpTmax * 1000 * 2 / 3 / tmpDT3) * tmpDT3

        Controlla_AutoBtn()

    End Sub

    ''' <summary>
    ''' Manual mode changes no values; it only reveals the boxes, which then show the current
    ''' copies.
    ''' </summary>
    Private Sub AutoBtn3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoBtn3.CheckedChanged

        Controlla_AutoBtn()

    End Sub

    Private Sub Tsep1Txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tsep1Txt.Leave
        If Val(VirgPunt(Tsep1Txt.Text)) <= 0 Then
            MsgBox("il valore di T deve essere maggiore di zero")
        Else
            ' The box is in seconds and the copy in milliseconds; the Integer store rounds, so 0.4
            ' s becomes 400.
            tmpT1 = Val(VirgPunt(Tsep1Txt.Text)) * 1000
        End If
        Controlla_AutoBtn()
    End Sub
    Private Sub Tsep2Txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tsep2Txt.Leave
        If Val(VirgPunt(Tsep2Txt.Text)) <= 0 Then
            MsgBox("il valore di T deve essere maggiore di zero")
        Else
            tmpT2 = Val(VirgPunt(Tsep2Txt.Text)) * 1000
        End If
        Controlla_AutoBtn()
    End Sub
    Private Sub Tsep3Txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tsep3Txt.Leave
        If Val(VirgPunt(Tsep3Txt.Text)) <= 0 Then
            MsgBox("il valore di T deve essere maggiore di zero")
        Else
            tmpT3 = Val(VirgPunt(Tsep3Txt.Text)) * 1000
        End If
        Controlla_AutoBtn()
    End Sub
    Private Sub dT1Txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dT1Txt.Leave
        If Val(VirgPunt(dT1Txt.Text)) <= 0 Then
            MsgBox("il valore di dT deve essere maggiore di zero")
        Else
            ' Step sizes are typed in seconds as well, so 0.025 becomes 25 ms.
            tmpDT1 = Val(VirgPunt(dT1Txt.Text)) * 1000
        End If
        Controlla_AutoBtn()
    End Sub
    Private Sub dT2Txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dT2Txt.Leave
        If Val(VirgPunt(dT2Txt.Text)) <= 0 Then
            MsgBox("il valore di dT deve essere maggiore di zero")
        Else
            tmpDT2 = Val(VirgPunt(dT2Txt.Text)) * 1000
        End If
        Controlla_AutoBtn()
    End Sub
    Private Sub dT3Txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dT3Txt.Leave
        If Val(VirgPunt(dT3Txt.Text)) <= 0 Then
            MsgBox("il valore di dT deve essere maggiore di zero")
        Else
            tmpDT3 = Val(VirgPunt(dT3Txt.Text)) * 1000
        End If
        Controlla_AutoBtn()
    End Sub
    Private Sub dT4Txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dT4Txt.Leave
        If Val(VirgPunt(dT4Txt.Text)) <= 0 Then
            MsgBox("il valore di dT deve essere maggiore di zero")
        Else
            tmpDT4 = Val(VirgPunt(dT4Txt.Text)) * 1000
        End If
        Controlla_AutoBtn()
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click

        ' The Tmax check reads its box; the other checks use the stored millisecond values, which a
        ' preset sets without filling the boxes.
        If Val(VirgPunt(TmaxTxt.Text)) <= 0 Then
            MsgBox("il valore di Tmax deve essere maggiore di zero")
            Exit Sub
        End If
        ' A zero value can survive here from a preset applied with a small Tmax, because Int
        ' rounds a fraction below one step down to 0.
        If tmpT1 <= 0 Or tmpT2 <= 0 Or tmpT3 <= 0 Then
            MsgBox("il valore di T deve essere maggiore di zero")
            Exit Sub
        End If
        ' Equal neighbours pass. Only the last boundary is compared with the total time, converted
        ' to milliseconds.
        If tmpT1 > tmpT2 Or tmpT2 > tmpT3 Or tmpT3 > tmpTmax * 1000 Then
            MsgBox("i valori di T devono essere in ordine crescente")
            Exit Sub
        End If
        If tmpDT1 <= 0 Or tmpDT2 <= 0 Or tmpDT3 <= 0 Or tmpDT4 <= 0 Then
            MsgBox("il valore di dT deve essere maggiore di zero")
            Exit Sub
        End If
        Definizioni.Periodi.Tmax = tmpTmax
        Definizioni.Periodi.Tsep(1) = tmpT1
        Definizioni.Periodi.Tsep(2) = tmpT2
        Definizioni.Periodi.Tsep(3) = tmpT3
        ' The fourth boundary is always the end of the total time, so the last segment runs from
        ' T3 to Tmax.
        Definizioni.Periodi.Tsep(4) = tmpTmax * 1000
        Definizioni.Periodi.DeltaT(1) = tmpDT1
        Definizioni.Periodi.DeltaT(2) = tmpDT2
        Definizioni.Periodi.DeltaT(3) = tmpDT3
        Definizioni.Periodi.DeltaT(4) = tmpDT4
        If AutoBtn1.Checked() Then
            Definizioni.Periodi.Auto = 1
        ElseIf AutoBtn2.Checked() Then
            Definizioni.Periodi.Auto = 2
        Else
            Definizioni.Periodi.Auto = 0
        End If
        ' Oscill receives the updated shared structure only after every check has passed;
        ' Start.Prosegui tells the caller to continue.
        Oscill.DefinisciPeriodi(Definizioni.Periodi)
        Start.Prosegui = True

        Me.Close()

    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click

        ' Cancelling leaves Definizioni.Periodi untouched, because all edits lived only in the tmp
        ' fields.
        Start.Prosegui = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Switches between a compact layout (presets, only Tmax editable) and a full layout with the
    ''' boundary and step boxes. OK and Cancel keep their X position and move to 76 pixels above the
    ''' new bottom edge.
    ''' </summary>
    Private Sub Controlla_AutoBtn()
        Dim tmpPoint As System.Drawing.Point
        If AutoBtn1.Checked Or AutoBtn2.Checked Then
            Me.Height = 250
            tmpPoint.X = OkBtn.Location.X
            tmpPoint.Y = Me.Height - 76
            OkBtn.Location = tmpPoint
            tmpPoint.X = EscBtn.Location.X
            EscBtn.Location = tmpPoint
            TsepLbl1.Visible = False
            TsepLbl2.Visible = False
            TsepLbl3.Visible = False
            TsepLbl4.Visible = False
            TsepLbl5.Visible = False
            TsepLbl6.Visible = False
            TsepLbl7.Visible = False
            TsepLbl8.Visible = False
            TsepLbl9.Visible = False
            TsepLbl10.Visible = False
            TsepLbl11.Visible = False
            TsepLbl12.Visible = False
            dTLbl1.Visible = False
            dTLbl2.Visible = False
            dTLbl3.Visible = False
            dTLbl4.Visible = False
            dTLbl5.Visible = False
            dTLbl6.Visible = False
            dTLbl7.Visible = False
            dTLbl8.Visible = False
            Tsep1Txt.Visible = False
            Tsep2Txt.Visible = False
            Tsep3Txt.Visible = False
            dT1Txt.Visible = False
            dT2Txt.Visible = False
            dT3Txt.Visible = False
            dT4Txt.Visible = False

            ' In preset mode only Tmax is shown, so only that box is refreshed from its copy.
            TmaxTxt.Text = Val_Null(tmpTmax)

        Else
            Me.Height = 370
            tmpPoint.X = OkBtn.Location.X
            tmpPoint.Y = Me.Height - 76
            OkBtn.Location = tmpPoint
            tmpPoint.X = EscBtn.Location.X
            EscBtn.Location = tmpPoint
            TsepLbl1.Visible = True
            TsepLbl2.Visible = True
            TsepLbl3.Visible = True
            TsepLbl4.Visible = True
            TsepLbl5.Visible = True
            TsepLbl6.Visible = True
            TsepLbl7.Visible = True
            TsepLbl8.Visible = True
            TsepLbl9.Visible = True
            TsepLbl10.Visible = True
            TsepLbl11.Visible = True
            TsepLbl12.Visible = True
            dTLbl1.Visible = True
            dTLbl2.Visible = True
            dTLbl3.Visible = True
            dTLbl4.Visible = True
            dTLbl5.Visible = True
            dTLbl6.Visible = True
            dTLbl7.Visible = True
            dTLbl8.Visible = True
            Tsep1Txt.Visible = True
            Tsep2Txt.Visible = True
            Tsep3Txt.Visible = True
            dT1Txt.Visible = True
            dT2Txt.Visible = True
            dT3Txt.Visible = True
            dT4Txt.Visible = True

            ' The segment labels show where the second, third and fourth segments start, converted
            ' back to seconds.
            TsepLbl4.Text = "da T = " & Trim(Format(tmpT1 / 1000, ""))
            TsepLbl7.Text = "da T = " & Trim(Format(tmpT2 / 1000, ""))
            TsepLbl10.Text = "da T = " & Trim(Format(tmpT3 / 1000, ""))
            TsepLbl12.Text = Str(tmpTmax) & " s"

            TmaxTxt.Text = Val_Null(tmpTmax)
            ' Rewriting every box from the copies undoes any rejected entry, since the Leave
            ' handlers keep the old copy on error.
            Tsep1Txt.Text = Val_Null(tmpT1 / 1000)
            Tsep2Txt.Text = Val_Null(tmpT2 / 1000)
            Tsep3Txt.Text = Val_Null(tmpT3 / 1000)
            dT1Txt.Text = Val_Null(tmpDT1 / 1000)
            dT2Txt.Text = Val_Null(tmpDT2 / 1000)
            dT3Txt.Text = Val_Null(tmpDT3 / 1000)
            dT4Txt.Text = Val_Null(tmpDT4 / 1000)
        End If

    End Sub

End Class
