Imports System.IO
Imports System.Windows.Forms

' The tests share one display, the focus and the current folder: they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: Xunit.TestCollectionOrderer("Tests.ProcessiPrima", "Tests")>

''' <summary>Runs the collection "Processi" (exes driven by xdotool) first, before any test has opened windows here.</summary>
Public Class ProcessiPrima
    Implements Xunit.ITestCollectionOrderer
    Public Function OrderTestCollections(collezioni As IEnumerable(Of Xunit.Abstractions.ITestCollection)) As IEnumerable(Of Xunit.Abstractions.ITestCollection) Implements Xunit.ITestCollectionOrderer.OrderTestCollections
        Return collezioni.OrderBy(Function(c) If(c.DisplayName = "Processi", 0, 1)).ThenBy(Function(c) c.DisplayName)
    End Function
End Class

Public Module Helpers

    ''' <summary>A new empty folder under the system's temporary folder.</summary>
    Public Function CartellaTemporanea() As String
        Dim c = Path.Combine(Path.GetTempPath(), "tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(c)
        Return c
    End Function

    ''' <summary>
    ''' A record in the format of 002 and 003: two header lines, then time/acceleration pairs in 6-character
    ''' fields, six pairs a line (n samples at 0.01 s of a decaying 2 Hz sine, peak about 1.8 m/s2).
    ''' </summary>
    Public Sub ScriviAccelerogramma(file As String, n As Integer)
        Dim righe As New List(Of String) From {"ACCELEROGRAMMA DI PROVA", "seconda riga"}
        Dim riga = ""
        For i = 0 To n - 1
            Dim t = i * 0.01
            riga &= String.Format(Globalization.CultureInfo.InvariantCulture, "{0,6:0.00}{1,6:0.000}", t, 2 * Math.Sin(4 * Math.PI * t) * Math.Exp(-t))
            If (i + 1) Mod 6 = 0 OrElse i = n - 1 Then righe.Add(riga) : riga = ""
        Next
        IO.File.WriteAllLines(file, righe)
    End Sub

    ''' <summary>Starts an exe of the build under Mono in the given folder, which is also its HOME (the tests run under Xvfb).</summary>
    Public Function AvviaProgramma(exe As String, cartella As String, Optional argomenti As String = "") As Process
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & argomenti) With {
            .WorkingDirectory = cartella, .UseShellExecute = False}
        ' Windows that earlier tests left open in this process would take the focus and the searches by title.
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        ' Its own HOME: Mono's file dialogs then start with no history of earlier names to complete from.
        info.EnvironmentVariables("HOME") = cartella
        Return Process.Start(info)
    End Function

    ''' <summary>Runs xdotool (keys and typing go to the focused window); returns what it prints.</summary>
    Public Function XDoTool(argomenti As String) As String
        Dim info As New ProcessStartInfo("xdotool", argomenti) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            Dim uscita = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(60000) Then
                p.Kill()
                Throw New TimeoutException("xdotool " & argomenti)
            End If
            Return uscita.Result
        End Using
    End Function

    ''' <summary>Ends a program started by a test if it still runs (after a failed test), so that it takes no focus.</summary>
    Public Sub Chiudi(p As Process)
        If Not p.HasExited Then p.Kill()
        p.Dispose()
    End Sub

    ''' <summary>Waits (a minute at most) until a visible window whose title fits the pattern is shown, and gives it the focus.</summary>
    Public Sub AttendiFinestra(titolo As String)
        XDoTool("search --sync --onlyvisible --name """ & titolo & """ windowfocus --sync %1")
    End Sub

    ''' <summary>The path of an exe of the build, from the tests' own folder.</summary>
    Public Function Eseguibile(parte As String, nome As String) As String
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", parte, "src", "bin", "Debug", "net48", nome))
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
