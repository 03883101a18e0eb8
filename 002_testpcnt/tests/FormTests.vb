' Runs frmPCNT as the program does, on the display that the tests run under.
Public Class FormTests
	''' <summary>
	''' DoEvents handles the messages queued by Show, so the form is loaded and drawn before a test
	''' reads its controls.
	''' </summary>
	Private Function Opened() As frmPCNT
		Dim form As New frmPCNT()
		form.Show()
		Application.DoEvents()
		Return form
	End Function

	' Clicks Число and answers its input box with the given text.
	Private Function Answer(form As frmPCNT, reply As String) As String
		Dim prompt As String = Nothing
		' The input box is modal, so the click below does not return until the box closes; a
		' Windows Forms Timer still ticks inside that modal loop, which is how the reply gets
		' typed.
		Dim poll As New Timer With {.Interval = 100}
		AddHandler poll.Tick, Sub()
			                      ' Any open form other than the test's own is taken to be the
			                      ' input box, so no other window may be open at the time.
			                      Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form)
			                      If box Is Nothing Then Return
			                      poll.Stop()
			                      ' Joins the text of every top-level control with "|", so callers
			                      ' can search the prompt with Assert.Contains.
			                      prompt = String.Join("|", box.Controls.Cast(Of Control)().Select(Function(c) c.Text))
			                      box.Controls.OfType(Of TextBox)().First().Text = reply
			                      box.AcceptButton.PerformClick()
		                      End Sub
		poll.Start()
		form.cmbVVOD.PerformClick()
		' It is read only after the modal click has returned, and by then the tick has filled it.
		Return prompt
	End Function

	<Fact> Public Sub StartShowsTheWindow()
		Using form As frmPCNT = Opened()
			Assert.Equal("TestPC64", form.Text)
			Assert.Equal({"Число 64", "СТАРТ", "Выход"}, {form.cmbVVOD.Text, form.cmbSTART.Text, form.cmbEXIT.Text})
			Assert.Equal({"Процент:", "Скорость:", "Время:"}, {form.Label3.Text, form.Label1.Text, form.Label2.Text})
		End Using
	End Sub

	<Fact> Public Sub NumberSetsTheLoopSize()
		Using form As frmPCNT = Opened()
			Assert.Contains("Введите число циклов", Answer(form, "5"))
			Assert.Equal("Число 5", form.cmbVVOD.Text)
			' An empty reply keeps the earlier count, while text that is not a number sets it to
			' 0.
			Answer(form, "")
			Assert.Equal("Число 5", form.cmbVVOD.Text)
			Answer(form, "много")
			Assert.Equal("Число 0", form.cmbVVOD.Text)
		End Using
	End Sub

	<Fact> Public Sub StartRunsTheLoop()
		Using form As frmPCNT = Opened()
			Answer(form, "5")
			Dim during As String = Nothing
			' The caption is recorded during the run, because PerformClick returns only after the
			' run has ended and the caption has been reset.
			AddHandler form.timSEC.Tick, Sub() during = form.cmbSTART.Text
			form.cmbSTART.PerformClick()
			Assert.Equal("СТОП", during)
			Assert.Equal("СТАРТ", form.cmbSTART.Text)
			Assert.Equal("99.2", form.lblPROC.Text.Trim())
			Assert.True(Val(form.lblTIME.Text) > 0)
			Assert.InRange(Val(form.lblSKOR.Text), 1, 125)
		End Using
	End Sub

	<Fact> Public Sub StopEndsTheRunEarly()
		Using form As frmPCNT = Opened()
			Answer(form, "10")
			' The stop click has to come from a timer, because the start click blocks until the
			' run ends.
			Dim stopper As New Timer With {.Interval = 500}
			AddHandler stopper.Tick, Sub()
				                         stopper.Stop()
				                         form.cmbSTART.PerformClick()
			                         End Sub
			stopper.Start()
			form.cmbSTART.PerformClick()
			Assert.Equal("СТАРТ", form.cmbSTART.Text)
			Assert.InRange(Val(form.lblPROC.Text), 0, 50)
		End Using
	End Sub

	<Fact> Public Sub ExitEndsTheProgram()
		' A new form that is never shown is built only to read where the Exit button sits; the
		' 20,10 offset moves the click inside the button.
		Dim exitAt As Drawing.Point = New frmPCNT().cmbEXIT.Location + New Drawing.Size(20, 10)
		' The built program runs under mono in its own process, so its exit can be watched without
		' ending the test runner.
		Using program As Process = Process.Start("mono", """" & New Uri(GetType(frmPCNT).Assembly.CodeBase).LocalPath & """")
			' With --sync, xdotool waits until a window titled exactly TestPC64 exists, and it
			' prints that window's id.
			Dim search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --sync --name ^TestPC64$") With {.UseShellExecute = False, .RedirectStandardOutput = True})
			Dim window As String = search.StandardOutput.ReadLine()
			Process.Start("xdotool", "mousemove --window " & window & " " & exitAt.X & " " & exitAt.Y & " click 1").WaitForExit()
			' The wait lasts up to 20 seconds, and a program still running after that is killed so
			' it does not outlive the test.
			Dim ended As Boolean = program.WaitForExit(20000)
			If Not ended Then program.Kill()
			Assert.True(ended)
		End Using
	End Sub
End Class
