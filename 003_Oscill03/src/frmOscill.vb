' Reads a ground-acceleration record from file "03", resamples it at 0.01 s into SW, then sweeps
' oscillator periods for a fixed mass and 5% damping ratio. For each period, AnalisiAlPasso runs
' once with MEM = 0, then with MEM = 1 and a rising dS until the peak of U2 falls below QEL_delta
' times dS/DKDS. Each period writes one row of "03.out", and the program ends after the 3.0 s row.
Option Strict Off
Option Explicit On
Friend Class frmOscill
	Inherits System.Windows.Forms.Form
	
	'TEST OSCILL
	Private Sub frmOscill_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim NOME2, NOME3 As String
		Dim NU, NP As Short
		Dim G As Integer
		Dim dS As Single
		Dim DKDS, DM As Single
		Dim MEM As Short
		
		Dim TGPT As Single
		Dim i As Short
		Dim L As Single
		Dim QEL_delta As Single
		Dim Iter_dS As Double
		
		Dim Dt1 As Single
		Dim xi, Mass As Single
		Dim z, t As Short
		Dim UGpt, DISTGS1, PGA2 As Double
		Dim Dknij, Dknija As Double
		Dim Pwg, Pu As Double
		
		Dim Tn(10000) As Single
		Dim UG1(10000) As Single
		Dim SW(20000) As Single
		
		Dim U2(20000), U2P(20000), AU2_t(20000), Temp(20000), AU2_tot(20000) As Single
		
		Dim SAMV1(120), SADV1(120), SAAV1(120) As Single
		
		
		NOME2 = "03"
		NOME3 = NOME2 & ".out"
		
		' Reading of the accelerogram
		G = FreeFile
		FileOpen(G, NOME2, OpenMode.Input)
		
		Call LeggiAccelerogramma(G, 0, 2, 6, 6, 100, NP, Tn, UG1)
		FileClose(G)
		Dt1 = 0.01
		Call PreparaAccelerogramma(NP, Tn, UG1, Dt1, NU, SW)
		L = NU - 1
		
		
3000:	QEL_delta = 4
		xi = 0.05
		Mass = 257.49
		z = 0
		t = 10
		UGpt = PGA(NU, SW)
		
455:	G = FreeFile
		FileOpen(G, NOME3, OpenMode.Output)
		PrintLine(G, "   T", "spostamento", "velocità", "accelerazione", "u2y")
		PrintLine(G, 0, 0, "_", UGpt, UGpt)
		
505:	z = z + 1
		If t < 600 Then
			' t is in milliseconds and starts at 10, so the first period is 0.02 s; the steps
			' reach 3000 exactly, giving 103 rows within the 120-slot arrays.
			t = t + 10
		ElseIf t < 1000 Then 
			t = t + 25
		ElseIf t < 2000 Then 
			t = t + 50
		Else 
			t = t + 100
		End If
		
		TGPT = t / 1000
		
		' With omega = 2*PI/TGPT, DM is 2*xi*omega*Mass and DKDS is omega^2*Mass.
		DM = xi * 4 * PI / TGPT * Mass
		DKDS = (2 * PI / TGPT) ^ 2 * Mass
		
		DISTGS1 = PGA(NU, SW)
		'ANALISI LINEARE
		MEM = 0
		
		Call AnalisiAlPasso(L, Dt1, SW, Mass, DM, DKDS, MEM, dS, U2, U2P, AU2_t, Temp)
		
2020:	For i = 1 To NU
			AU2_tot(i) = AU2_t(i) + SW(i)
		Next i
		
		PGA2 = Int(PGA(NU, AU2_tot))
		
		'NONLINEAR ANALYSIS
		MEM = 1
		
		' For PGA2 = 1000, min(125, 150) = 125; for PGA2 = 200, the -50 is raised to 2.
		Iter_dS = Int(Math.Max(Math.Min(PGA2 / QEL_delta / 2, PGA2 / QEL_delta - 100), 2))
		
		If PGA2 > 100 Then Dknija = 2 Else Dknija = 1
		
		For Dknij = Iter_dS To PGA2 Step Dknija
			dS = Mass * Dknij
			
			Call AnalisiAlPasso(L, Dt1, SW, Mass, DM, DKDS, MEM, dS, U2, U2P, AU2_t, Temp)
			
			Pwg = PGA(NU, U2)
			Pu = dS / DKDS
			' The first dS that meets the bound ends the search, and Dknij keeps that value for
			' the output row.
			If Pwg < QEL_delta * Pu Then GoTo 8600
		Next Dknij
8600:	For i = 1 To NU
			AU2_tot(i) = AU2_t(i) + SW(i)
		Next i
		SAMV1(z) = PGA(NU, U2)
		SADV1(z) = PGA(NU, U2P)
		SAAV1(z) = PGA(NU, AU2_tot)
		
		'We build a file of data structure we print the output on file
		PrintLine(G, TGPT, SAMV1(z), SADV1(z), SAAV1(z), Dknij)
		
		
		If t <> 3000 Then GoTo 505
		
		FileClose(G)
		
		End
		
	End Sub
End Class
