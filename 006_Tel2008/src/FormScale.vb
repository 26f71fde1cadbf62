''' <summary>
''' Sets one drawing scale in the shared Scala, chosen by the form caption, then redraws FormBase
''' and closes. Typing AUTO, in any case, sets the matching Auto flag and keeps the previous numeric
''' scale. A caption that matches none of the four cases changes nothing but still triggers the
''' redraw.
''' </summary>
Public Class FormScale

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        ' la didascalia, impostata da FormBase, indica quale scala si modifica
        Dim Auto As Boolean, Valore As Single
        Auto = UCase(Trim(ComboBoxScala.Text)) = "AUTO"
        Valore = MyVal(ComboBoxScala.Text)
        Select Case Me.Text
            Case "Scala lunghezze"
                Scala.AutoLs = Auto
                If Not Auto Then Scala.Ls = Valore
            Case "Scala momento"
                Scala.AutoM = Auto
                If Not Auto Then Scala.M = Valore
            Case "Scala taglio"
                Scala.AutoV = Auto
                If Not Auto Then Scala.V = Valore
            Case "Scala sforzo normale"
                Scala.AutoN = Auto
                If Not Auto Then Scala.N = Valore
        End Select
        FormBase.AggiornaImmagine()
        Me.Close()
    End Sub

    Private Sub EscBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EscBtn.Click
        Me.Close()
    End Sub

End Class
