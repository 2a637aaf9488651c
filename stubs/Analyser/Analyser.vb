' Stand-in for the analyser and its USB serial bridge (a device: not rebuilt). A pseudo-terminal
' stands for the bridge's serial port. The stand-in keeps the slave end open itself, so the port
' never hangs up when the program closes it, registers the slave's path as the bridge's driver
' does on plug-in (\Device\Silabser0 under HKLM\HARDWARE\DEVICEMAP\SERIALCOMM; under Mono, HKLM
' is the folder named by MONO_REGISTRY_PATH), prints it, and answers the program:
'   "D"                ends any sweep;
'   "m" + six digits   start (kHz), echoed as a line; then six digits, the stop, echoed;
'                      then six digits, the step, echoed unpadded ("000075" -> "75");
'   "n"                the next point f = start + k * step (the last clamped to stop), as the
'                      line "magnitude,phase" of the reflection coefficient in degrees.
' The points come from a modelled antenna, a series RLC: Z = 40 + j400(f/f0 - f0/f) ohm with
' f0 = 145 MHz below 300 MHz and 435 MHz above. It runs until its standard input ends (as on
' unplugging), then removes its registry entry.
Imports System.Globalization
Imports System.Numerics
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32

Module Analyser
    Private Const SerialCommKey As String = "HARDWARE\DEVICEMAP\SERIALCOMM"
    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100

    <DllImport("libc", SetLastError:=True)>
    Private Function posix_openpt(flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Function grantpt(fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Function unlockpt(fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Function ptsname(fd As Integer) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Function open(path As String, flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Function read(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)>
    Private Function write(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
    End Function

    Sub Main()
        Dim master = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
            Throw New IO.IOException("No pseudo-terminal: error " & Marshal.GetLastWin32Error())
        End If
        Dim port = Marshal.PtrToStringAnsi(ptsname(master))
        Dim slave = open(port, O_RDWR Or O_NOCTTY)
        Using key = Registry.LocalMachine.CreateSubKey(SerialCommKey)
            key.SetValue("\Device\Silabser0", port)
        End Using
        Console.WriteLine(port)
        Dim device As New Threading.Thread(Sub() Serve(master)) With {.IsBackground = True}
        device.Start()
        Console.In.ReadToEnd()
        Registry.LocalMachine.DeleteSubKeyTree(SerialCommKey, False)
    End Sub

    Private Sub Serve(master As Integer)
        Dim start, [stop], [step], k As Integer
        Dim field As Integer ' the six-digit number being read: 1 start, 2 stop, 3 step, 0 none
        Dim sweeping As Boolean
        Dim digits = ""
        Dim b(0) As Byte
        While read(master, b, New IntPtr(1)).ToInt32() = 1
            Dim c = ChrW(b(0))
            If c = "D"c Then
                Console.Error.WriteLine("D")
                field = 0
                sweeping = False
            ElseIf c = "m"c Then
                field = 1
                digits = ""
                sweeping = False
            ElseIf field <> 0 AndAlso Char.IsDigit(c) Then
                digits &= c
                If digits.Length = 6 Then
                    Dim value = Integer.Parse(digits, CultureInfo.InvariantCulture)
                    Select Case field
                        Case 1 : start = value
                        Case 2 : [stop] = value
                        Case 3 : [step] = value
                    End Select
                    Reply(master, value.ToString(CultureInfo.InvariantCulture))
                    digits = ""
                    field = (field + 1) Mod 4
                    k = 0
                    sweeping = field = 0
                    If sweeping Then Console.Error.WriteLine("sweep {0} to {1} step {2}", start, [stop], [step])
                End If
            ElseIf c = "n"c AndAlso sweeping Then
                Reply(master, Reflection(Math.Min(start + k * [step], [stop])))
                k += 1
            End If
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

    Private Sub Reply(master As Integer, line As String)
        Dim bytes = Encoding.ASCII.GetBytes(line & vbCrLf)
        write(master, bytes, New IntPtr(bytes.Length))
    End Sub
End Module
