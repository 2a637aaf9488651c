Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>Drives the program's main form as a user does, on the test's own thread.</summary>
Friend Module Driver
    ''' <summary>The main form as My.Application makes it, shown, so that its Load has run.</summary>
    Function OpenForm() As T100PCHost
        Dim form = T100_PC_Host.My.MyProject.Forms.T100PCHost
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Pumps the form's messages until the condition holds; fails after the timeout.</summary>
    Sub PumpUntil(condition As Func(Of Boolean), Optional seconds As Double = 10)
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            Assert.True(DateTime.Now < deadline, "timed out")
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Raises a control's event through its protected On... method.</summary>
    Sub Raise(control As Control, onEvent As String, args As EventArgs)
        control.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {args})
    End Sub

    ''' <summary>Types the text into the box and presses Enter.</summary>
    Sub Enter(box As TextBox, text As String)
        box.Text = text
        Raise(box, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    ''' <summary>Types the text into the Max. Points list and presses Enter (Mono's list passes on KeyDown, not KeyUp).</summary>
    Sub EnterPoints(form As T100PCHost, text As String)
        form.dudPointList.Text = text
        Raise(form.dudPointList, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Function Boxes(form As T100PCHost) As String()
        Return {form.TextBox5.Text, form.TextBox6.Text, form.TextBox8.Text, form.TextBox9.Text}
    End Function

    ''' <summary>The frequencies of the current band's table, in kHz.</summary>
    Function Table(form As T100PCHost) As Integer()
        Return form.Band(form.b_index).FreqTable.Where(Function(entry) entry.Valid).Select(Function(entry) entry.Freq).ToArray()
    End Function

    ''' <summary>Runs a program beside the tests and returns the lines it prints.</summary>
    Function Run(file As String, arguments As String) As String()
        Using child = Process.Start(New ProcessStartInfo(file, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = child.StandardOutput.ReadToEnd()
            child.WaitForExit()
            Return output.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    Function Beside(file As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file)
    End Function
End Module

''' <summary>The analyser stand-in from stubs/, started once for the test run, and what it logs.</summary>
Friend Module AnalyserStandIn
    Private ReadOnly Log As New List(Of String)
    Private StandIn As Process
    Private RegisteredPort As String

    ''' <summary>The port it registered; the first call plugs it in.</summary>
    ReadOnly Property Port As String
        Get
            If StandIn Is Nothing Then
                StandIn = Process.Start(New ProcessStartInfo("mono", Beside("Analyser.exe")) With {
                    .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True})
                AddHandler StandIn.ErrorDataReceived, Sub(sender, e)
                                                          SyncLock Log
                                                              If e.Data IsNot Nothing Then Log.Add(e.Data)
                                                          End SyncLock
                                                      End Sub
                StandIn.BeginErrorReadLine()
                RegisteredPort = StandIn.StandardOutput.ReadLine()
            End If
            Return RegisteredPort
        End Get
    End Property

    Function Logged() As String()
        SyncLock Log
            Return Log.ToArray()
        End SyncLock
    End Function
End Module

''' <summary>Runs a class's tests in the order of their names.</summary>
Public Class ByName
    Implements Xunit.Sdk.ITestCaseOrderer

    Public Function OrderTestCases(Of TTestCase As Xunit.Abstractions.ITestCase)(testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements Xunit.Sdk.ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(testCase) testCase.TestMethod.Method.Name)
    End Function
End Class
