' Stand-in for the analyser and its USB serial bridge (a device: not rebuilt). A pseudo-terminal
' stands for the bridge's serial port. The stand-in keeps the slave end open itself, so the port
' never hangs up when the program closes it, registers the slave's path as the bridge's driver
' does on plug-in (\Device\Silabser0 under HKLM\HARDWARE\DEVICEMAP\SERIALCOMM; under Mono, HKLM
' is the folder named by MONO_REGISTRY_PATH), prints it, and answers the program:
'   "D"                ends any sweep, and drops the replies that the program has not read (as
'                      a serial port that the program has just opened holds none);
'   "m" + six digits   start (kHz), echoed as a line; then six digits, the stop, echoed;
'                      then six digits, the step, echoed unpadded ("000075" -> "75");
'   "n"                the next point f = start + k * step (the last clamped to stop), as the
'                      line "magnitude,phase" of the reflection coefficient in degrees.
' The points come from a modelled antenna, a series RLC: Z = 40 + j400(f/f0 - f0/f) ohm with
' f0 = 145 MHz below 300 MHz and 435 MHz above. Each "D" and each sweep's settings are logged
' on standard error. It runs until its standard input ends (as on unplugging), then removes its
' registry entry.
Imports System.Globalization
Imports System.Numerics
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32

Module Analyser
    Private Const SerialCommKey As String = "HARDWARE\DEVICEMAP\SERIALCOMM"

    Sub Main()
        Dim pty As New PseudoTerminal()
        Using key = Registry.LocalMachine.CreateSubKey(SerialCommKey)
            key.SetValue("\Device\Silabser0", pty.Port)
        End Using
        Console.WriteLine(pty.Port)
        Dim device As New Threading.Thread(Sub() Serve(pty)) With {.IsBackground = True}
        device.Start()
        Console.In.ReadToEnd()
        Registry.LocalMachine.DeleteSubKeyTree(SerialCommKey, False)
    End Sub

    Private Sub Serve(pty As PseudoTerminal)
        Dim start, [stop], [step], k As Integer
        Dim field As Integer ' the six-digit number being read: 1 start, 2 stop, 3 step, 0 none
        Dim sweeping As Boolean
        Dim digits = ""
        Dim c As Integer = pty.ReadChar()
        While c >= 0
            If c = AscW("D"c) Then
                Console.Error.WriteLine("D")
                pty.FlushUnread()
                field = 0
                sweeping = False
            ElseIf c = AscW("m"c) Then
                field = 1
                digits = ""
                sweeping = False
            ElseIf field <> 0 AndAlso Char.IsDigit(ChrW(c)) Then
                digits &= ChrW(c)
                If digits.Length = 6 Then
                    Dim value = Integer.Parse(digits, CultureInfo.InvariantCulture)
                    Select Case field
                        Case 1 : start = value
                        Case 2 : [stop] = value
                        Case 3 : [step] = value
                    End Select
                    pty.WriteLine(value.ToString(CultureInfo.InvariantCulture))
                    digits = ""
                    field = (field + 1) Mod 4
                    k = 0
                    sweeping = field = 0
                    If sweeping Then Console.Error.WriteLine("sweep {0} to {1} step {2}", start, [stop], [step])
                End If
            ElseIf c = AscW("n"c) AndAlso sweeping Then
                pty.WriteLine(Reflection(Math.Min(start + k * [step], [stop])))
                k += 1
            End If
            c = pty.ReadChar()
        End While
    End Sub

    ''' <summary>|Γ| and its angle in degrees at freq (kHz), Γ = (Z − 50)/(Z + 50).</summary>
    Private Function Reflection(freq As Integer) As String
        Dim f0 As Double = If(freq < 300000, 145000, 435000)
        Dim z As New Complex(40, 400 * (freq / f0 - f0 / freq))
        Dim gamma = (z - 50) / (z + 50)
        Return gamma.Magnitude.ToString("0.000000", CultureInfo.InvariantCulture) & "," &
            (gamma.Phase * 180 / Math.PI).ToString("0.000", CultureInfo.InvariantCulture)
    End Function
End Module

''' <summary>
''' A pseudo-terminal whose slave end stands for the bridge's serial port. The slave is kept open
''' here, so that the master never hangs up when the program closes the port.
''' </summary>
Public Class PseudoTerminal
    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100
    Private Const TCIFLUSH As Integer = 0
    Private ReadOnly Master, Slave As Integer
    Public ReadOnly Port As String

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function posix_openpt(flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function grantpt(fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function unlockpt(fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function ptsname(fd As Integer) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function open(path As String, flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function read(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function write(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function tcflush(fd As Integer, queue As Integer) As Integer
    End Function

    Public Sub New()
        Master = posix_openpt(O_RDWR Or O_NOCTTY)
        If Master < 0 OrElse grantpt(Master) <> 0 OrElse unlockpt(Master) <> 0 Then
            Throw New IO.IOException("No pseudo-terminal: error " & Marshal.GetLastWin32Error())
        End If
        Port = Marshal.PtrToStringAnsi(ptsname(Master))
        Slave = open(Port, O_RDWR Or O_NOCTTY)
    End Sub

    ''' <summary>Drops what was written to the port and not yet read by the program.</summary>
    Public Sub FlushUnread()
        tcflush(Slave, TCIFLUSH)
    End Sub

    ''' <summary>The next byte the program wrote to the port, or -1 when none can be read.</summary>
    Public Function ReadChar() As Integer
        Dim b(0) As Byte
        Return If(read(Master, b, New IntPtr(1)).ToInt32() = 1, b(0), -1)
    End Function

    Public Sub WriteLine(line As String)
        Dim bytes = Encoding.ASCII.GetBytes(line & vbCrLf)
        write(Master, bytes, New IntPtr(bytes.Length))
    End Sub
End Class
