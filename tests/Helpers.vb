Imports System.IO
Imports System.Windows.Forms

Public Module Helpers

    ''' <summary>A new empty folder under the system's temporary folder.</summary>
    Public Function CartellaTemporanea() As String
        Dim c = Path.Combine(Path.GetTempPath(), "tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(c)
        Return c
    End Function

    ''' <summary>
    ''' Answers the modal windows that the code under test opens: each window that appears (a dialog, a message
    ''' box, a file dialog) gets the next answer in the list, run from a timer inside its modal loop. Message box
    ''' texts are collected in Messaggi; a message box whose answer is Nothing is closed with OK.
    ''' </summary>
    Public Class Risponditore
        Implements IDisposable

        Public ReadOnly Messaggi As New List(Of String)
        Private ReadOnly Risposte As New Queue(Of Action(Of Form))
        Private ReadOnly Viste As New HashSet(Of Form)
        Private WithEvents Orologio As New Timer With {.Interval = 30}

        Public Sub New(ParamArray risposte() As Action(Of Form))
            For Each r In risposte
                Me.Risposte.Enqueue(r)
            Next
            For Each f As Form In Application.OpenForms
                Viste.Add(f)
            Next
            Orologio.Start()
        End Sub

        Private Sub Orologio_Tick(sender As Object, e As EventArgs) Handles Orologio.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Viste.Contains(f) OrElse Not f.Visible Then Continue For
                Viste.Add(f)
                Dim testo = TestoMessaggio(f)
                If testo IsNot Nothing Then Messaggi.Add(testo)
                Dim risposta = If(Risposte.Count > 0, Risposte.Dequeue(), Nothing)
                If risposta IsNot Nothing Then
                    risposta(f)
                ElseIf testo IsNot Nothing Then
                    f.DialogResult = DialogResult.OK
                End If
            Next
        End Sub

        ''' <summary>The text of a Mono message box, or Nothing for any other window.</summary>
        Private Shared Function TestoMessaggio(f As Form) As String
            Dim campo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Return If(campo Is Nothing, Nothing, CStr(campo.GetValue(f)))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Orologio.Stop()
            Orologio.Dispose()
        End Sub
    End Class

    ''' <summary>An answer that presses the button with the given text (OK, Annulla, Sì ...) of a dialog.</summary>
    Public Function Premi(testo As String) As Action(Of Form)
        Return Sub(f) Controlli(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = testo).PerformClick()
    End Function

    ''' <summary>Every control of a window, nested ones included.</summary>
    Public Function Controlli(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controlli(x)))
    End Function

    ''' <summary>The control with the given name in a window.</summary>
    Public Function Controllo(f As Form, nome As String) As Control
        Return Controlli(f).First(Function(x) x.Name = nome)
    End Function

End Module
