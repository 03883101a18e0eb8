' Runs a timed loop of DLIN cubed iterations and shows its progress percentage, elapsed seconds
' and speed. The start button both launches and stops the loop: a second click while it runs sets
' KONEC, which the loop checks after each DoEvents. Every 0.1 s the timer shows how many
' iterations ran since its previous tick.
Option Strict Off
Option Explicit On

Public Class frmPCNT
	Inherits System.Windows.Forms.Form
	
	Dim TEKPOS As Double
	Dim DLIN As Double
	Dim OLDPOS As Double
	''' <summary>
	''' START is true while TESTPROG runs; KONEC requests a stop.
	''' </summary>
	Dim START As Boolean
	Dim KONEC As Boolean
	
	Private Sub frmPCNT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		START = False
		KONEC = False
		DLIN = 64
		cmbVVOD.Text = "Число" & Str(DLIN)
		timSEC.Interval = 100 'Таймер 0,1 сек
	End Sub
	
	Private Sub frmPCNT_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		End
	End Sub
	
	Private Sub cmbEXIT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbEXIT.Click
		End
	End Sub
	
	Private Sub cmbSTART_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSTART.Click
		If START = True Then
			KONEC = True
		Else
			KONEC = False
			' TESTPROG runs synchronously inside this click, so the next click arrives only
			' through its DoEvents.
			TESTPROG()
		End If
	End Sub
	
	Private Sub cmbVVOD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbVVOD.Click
		Dim INF As String
		INF = InputBox("Введите число циклов", "")
		If INF <> "" Then
			' Val gives 0 for non-numeric text, and then all three loops run zero times.
			DLIN = Val(INF)
			cmbVVOD.Text = "Число" & Str(DLIN)
		End If
	End Sub
	
	Private Sub timSEC_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles timSEC.Tick
		' Iterations done during the last 100 ms.
		lblSKOR.Text = Str(TEKPOS - OLDPOS)
		OLDPOS = TEKPOS
	End Sub
	
	Private Sub TESTPROG()
		Dim I, J, K As Double
		Dim PROC, ZNAC, SEC As Double
		Dim T0 As Double ' стартовое время
		OLDPOS = 0 ' предварительная установка позиции 
		cmbSTART.Text = "СТОП" ' функцию дальнейшей перезагрузки кнопки доверим программе 
		START = True
		T0 = DateAndTime.Timer
		timSEC.Enabled = True
		For I = 0 To DLIN - 1
			For J = 0 To DLIN - 1
				For K = 0 To DLIN - 1
					' Linear iteration index; with DLIN 64, I=1, J=2, K=3 gives 3+128+4096=4227,
					' so PROC is about 1.61.
					TEKPOS = K + DLIN * J + DLIN * DLIN * I
					PROC = TEKPOS / (DLIN ^ 3) * 100
					'полезная нагрузка
					ZNAC = Math.Sin(I) * Math.Cos(J) * Math.Exp(K / DLIN)
					'фиксация текущего времени 
					SEC = DateAndTime.Timer - T0
					'индикаци текущих значений процента выполнения и времени работы
					lblPROC.Text = Str(PROC)
					lblTIME.Text = Str(SEC)
					' передача управления для обработки накопившихся сообщений системы
					System.Windows.Forms.Application.DoEvents()
					If KONEC = True Then Exit For
				Next K
				If KONEC = True Then Exit For
			Next J
			If KONEC = True Then Exit For
		Next I
		timSEC.Enabled = False
		cmbSTART.Text = "СТАРТ" ' функция дальнейшей перезагрузки ложится на плечи программиста 
		START = False
		' KONEC stays true until the next start click resets it.
		KONEC = True
	End Sub
End Class
