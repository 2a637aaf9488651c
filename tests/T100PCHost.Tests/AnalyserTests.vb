Imports System.Numerics
Imports System.Threading

''' <summary>
''' Tests that talk to an analyser, run in the order of their names: Mono reads a registry key once
''' per process, so the test that starts with no analyser must run before the stand-in registers.
''' </summary>
<TestCaseOrderer("T100_PC_Host.Tests.ByName", "T100PCHost.Tests")>
Public Class AnalyserTests
    <Fact>
    Public Sub Job2_AnalyserIsFoundOnceItIsPluggedIn()
        Using form = OpenForm()
            PumpUntil(Function() form.Label4.Text = "No Device connected")
            Assert.False(form.CheckBox1.Enabled)
            Assert.False(form.CheckBox1.Checked)
            Dim port = AnalyserStandIn.Port
            PumpUntil(Function() form.Label4.Text = "Device connected to " & port)
            Assert.True(form.CheckBox1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Job8_AcquirePlotsTheModelledSweepUntilUnchecked()
        Using form = OpenForm()
            PumpUntil(Function() form.Label4.Text = "Device connected to " & AnalyserStandIn.Port)
            form.CheckBox1.Checked = True
            Assert.Equal("Running", form.CheckBox1.Text)
            Dim swr = form.Chart1.Series("Series1").Points
            PumpUntil(Function() swr.Count = 98)
            Dim freqs = Table(form)
            For i = 0 To 97
                Dim z As New Complex(40, 400 * (freqs(i) / 145000 - 145000 / freqs(i)))
                Dim gamma = ((z - 50) / (z + 50)).Magnitude
                Dim expected = (1 + gamma) / (1 - gamma)
                Assert.Equal(expected, swr(i).YValues(0), expected * 0.0001)
            Next
            Dim lowest = Enumerable.Range(0, 98).OrderBy(Function(i) swr(i).YValues(0)).First()
            ' The model's SWR is lowest at 145 MHz, so the least plotted value must sit at the
            ' table entry of 144950 kHz.
            Assert.Equal(144950, freqs(lowest))
            Dim ends = AnalyserStandIn.Logged().Count(Function(line) line = "D")
            form.CheckBox1.Checked = False
            Assert.Equal("Acquire", form.CheckBox1.Text)
            PumpUntil(Function() AnalyserStandIn.Logged().Count(Function(line) line = "D") > ends)
            Thread.Sleep(500)
            Assert.Equal("D", AnalyserStandIn.Logged().Last())
        End Using
    End Sub

    <Fact>
    Public Sub WrongEchoLeavesWaitAndNoPoints()
        Dim pty As New Analyser.PseudoTerminal()
        Dim device As New Thread(Sub()
                                     Dim c = pty.ReadChar()
                                     While c >= 0
                                         ' This device answers every "m" with 999999 instead of
                                         ' echoing the start, so the form never sees its setting
                                         ' confirmed, stays at Wait and plots nothing.
                                         If c = AscW("m"c) Then pty.WriteLine("999999")
                                         c = pty.ReadChar()
                                     End While
                                 End Sub) With {.IsBackground = True}
        device.Start()
        Using form = OpenForm()
            form.Timer1.Enabled = False
            form.serialport = pty.Port
            form.CheckBox1.Checked = True
            PumpUntil(Function() form.lblLoading.Text = "   Wait")
            Assert.Equal(0, form.Chart1.Series("Series1").Points.Count)
            form.CheckBox1.Checked = False
        End Using
    End Sub
End Class
