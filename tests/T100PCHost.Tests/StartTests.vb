Imports System.Diagnostics

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub Job1_MainFormOpensOnTheVhfBand()
        Using form = OpenForm()
            Assert.Contains("T100 PC Host", form.Text)
            Assert.True(form.RadioButton3.Checked)
            Assert.True(form.MHz_rdBtn.Checked)
            Assert.Equal({"100", "170", "135", "70"}, Boxes(form))
            Assert.Equal("100", form.dudPointList.Text)
            Assert.Equal("SWR", form.lblUnitLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Job12_QuitEndsTheProgram()
        ' The click point is Button1's centre in form client coordinates, measured on an
        ' in-process form that is closed before the real program starts.
        Dim quit As Point
        Using form = OpenForm()
            quit = form.PointToClient(form.Button1.PointToScreen(New Point(form.Button1.Width \ 2, form.Button1.Height \ 2)))
        End Using
        ' Window ids that already match the title are recorded, so the new program's window is
        ' found by set difference.
        Dim others = Run("xdotool", "search --name ""T100 PC Host""")
        Using program = Process.Start(New ProcessStartInfo("mono", Beside("T100PCHost.exe")) With {.UseShellExecute = False})
            Dim window As String = Nothing
            PumpUntil(Function()
                          window = Run("xdotool", "search --name ""T100 PC Host""").Except(others).FirstOrDefault()
                          Return window IsNot Nothing
                      End Function, 30)
            ' The click is retried up to ten times, with a one-second wait for exit after each, so
            ' a click that arrives before the window handles input does not fail the test.
            For attempt = 1 To 10
                Run("xdotool", $"mousemove --window {window} {quit.X} {quit.Y} click 1")
                If program.WaitForExit(1000) Then Exit For
            Next
            ' The program must have exited after at most ten clicks.
            Assert.True(program.HasExited)
        End Using
    End Sub
End Class
