' Drives a serial-attached reflection measurement device from a Windows form. The user picks a
' band and a frequency window (start/stop or centre/span, snapped to a step grid), and the form
' builds a table of sweep frequencies from it. A background thread sends that window to the device
' and reads one magnitude,phase pair per valid point. The thread runs a small state machine (open
' port, handshake, read, hand over), and UpdateChart1 marshals each sweep to the UI thread. There
' the reflection coefficient becomes SWR, impedance, resistance, reactance, return loss or phase
' on Chart1, or a trace painted by hand over a Smith-style or polar grid on Chart2. Frequencies
' are held in kHz, and every edit handler stops the worker before rebuilding the table and
' restarts it afterwards.
Imports System.Drawing.Text
Imports System.IO.Ports
Imports System.Threading
Imports System.Numerics

Partial Public Class T100PCHost
    ''' <summary>
    ''' Last mouse pixel position and the 1-based point number under it. They are kept so MouseMove
    ''' can skip repeats and Chart1_PostPaint can put the cursors back after each repaint.
    ''' </summary>
    Dim Chart1MouseX As Integer = Nothing
    Dim Chart1MouseY As Integer = Nothing
    Dim Chart1_x_val As Integer = Nothing
    ''' <summary>
    ''' Snapshot handed to the worker thread. Its FreqTable array is allocated once in Load and
    ''' refilled by StartThread before each run.
    ''' </summary>
    Dim Data2Thread As Data2ThreadStruct

    ''' <summary>
    ''' Last sweep drawn on Chart1, kept so a display-option change can redraw without waiting for
    ''' new data.
    ''' </summary>
    Dim GlobalThData As Data2ThreadStruct
    Private accessLock As Object = New Object()
    ''' <summary>
    ''' Set by StopThread and Button1 to make the worker loop leave at its next check; StartThread
    ''' clears it before starting a new thread.
    ''' </summary>
    Private endThread As Boolean = False
    Private dataLock As Object = New Object()
    ''' <summary>
    ''' Reference impedance in ohms that scales the normalised impedance (1 + Gamma) / (1 - Gamma).
    ''' The Smith grid labels are multiples of it, e.g. the arc of radius R/4 is labelled j200 = 4 x
    ''' 50.
    ''' </summary>
    Public Const Zo As Integer = 50
    Private Const PhaseConstant As Integer = 800

    ''' <summary>
    ''' Quantity plotted on Chart1; each value selects one branch in Update_Chart1_Series and one
    ''' readout format in Update_Chart1_Info.
    ''' </summary>
    Enum Chart1DisOpt As Integer
        SWR = 0
        IMPEDANCE = 1
        RESISTANCE = 2
        REACTANCE = 3
        RETURN_LOSS = 4
        PHASE_ANGLE = 5
    End Enum
    Private Chart1DisplayOption As Chart1DisOpt = Chart1DisOpt.SWR

    ''' <summary>
    ''' R_JX paints the impedance (Smith) grid and S11 paints a polar grid of magnitude circles and
    ''' phase spokes; the data trace drawn over them is the same in both.
    ''' </summary>
    Enum Chart2DisOpt As Integer
        R_JX = 0
        S11 = 1
    End Enum
    Private Chart2DisplayOption As Chart2DisOpt = Chart2DisOpt.R_JX

    ''' <summary>
    ''' Index into Band, chosen by the RadioButton3/RadioButton4 pair.
    ''' </summary>
    Enum band_index As Integer
        band_VHF = 0
        band_UHF = 1
    End Enum

    Enum f_case As Integer
        F_ALL = 0
        F_START = 1
        F_STOP = 2
        F_CENTER = 3
        F_SPAN = 4
        F_STEP = 5
    End Enum

    Dim StepFreqDigCount As Integer
    Dim readBuffer As String
    Dim yVarArr(2800) As Double
    ''' <summary>
    ''' Per-band sweep settings, all in kHz. START/STOP/CENTER/SPAN are the last accepted window and
    ''' STEP is the spacing actually used between table points. The limits bound both the typed
    ''' entries and the table points. FreqInputType records which pair of boxes last defined the
    ''' window, so it can be re-applied after a point-count or band change.
    ''' </summary>
    Public Structure Band_Structure
        Dim Frequency_ALL As Integer
        Dim Frequency_START As Integer
        Dim Frequency_STOP As Integer
        Dim Frequency_CENTER As Integer
        Dim Frequency_SPAN As Integer
        Dim Frequency_STEP As Integer
        Dim Frequency_Lower_Limit As Integer
        Dim Frequency_Upper_Limit As Integer
        Dim Frequency_STEP_Lower_Limit As Integer
        Dim Frequency_STEP_Upper_Limit As Integer
        Public FreqTable() As FreqTableStruct
        Public FreqInputType As Freq_IPType
    End Structure

    Private Start_InputVal As Integer
    Private Stop_InputVal As Integer
    Private Center_InputVal As Integer
    Private Span_InputVal As Integer
    ''' <summary>
    ''' Grid in kHz that every entry snaps to. It is set from the band's step lower limit (25) when
    ''' the band buttons change, and HalfStepUnit is the rounding threshold used by Adj2StepFreq.
    ''' </summary>
    Private StepUnit As Double
    Private HalfStepUnit As Double = StepUnit / 2
    ''' <summary>
    ''' Number of StepUnits between adjacent points, as chosen by FillFreqTable.
    ''' </summary>
    Private StepVal As Double
    Private RxedTimeOutCounter As Integer = 0
    ''' <summary>
    ''' Worker states. Initial opens the port and sends "D", GetData runs one sweep exchange, and
    ''' UpdateUI hands the result to the form and picks the next state.
    ''' </summary>
    Enum EnumThState As Integer
        Standby = 0
        Initial = 1
        GetData = 2
        UpdateUI = 3
    End Enum
    Private ThState As EnumThState
    ''' <summary>
    ''' Which pair of boxes defined the current window: TB5_6_ChkEnterKey sets StartStop and
    ''' TB8_9_ChkEnterKey sets Center.
    ''' </summary>
    Enum Freq_IPType As Integer
        StartStop = 0
        Center = 1
    End Enum

    ''' <summary>
    ''' Values equal the TabControl1 page index recorded on page Enter, so UpdateChart1 can send
    ''' data to the visible chart.
    ''' </summary>
    Enum TabPageName As Integer
        TabPage2 = 0
        TabPage3 = 1
    End Enum
    Private TabPageIndex As TabPageName

    ''' <summary>
    ''' One sweep point. Freq is in kHz, and Mag and Pha are the magnitude and the phase in degrees
    ''' read from the device. Valid is false for points outside the band limits; those points are
    ''' neither requested nor plotted.
    ''' </summary>
    Public Structure FreqTableStruct
        Dim Freq As Integer
        Dim Mag As Double
        Dim Pha As Double
        Dim Valid As Boolean
    End Structure
    Private FreqTable(C_Number_of_Data_Points + 1) As FreqTableStruct
    ''' <summary>
    ''' Number of entries in use in the current band's FreqTable. It is set by FillFreqTable or
    ''' FillFreqTable2 and serves as the sweep length, the scrollbar range and the Chart2 trace
    ''' length.
    ''' </summary>
    Private FreqTableLength As Integer
    Public Const NumberOfGridLine As Integer = 4
    ''' <summary>
    ''' Spacing in Chart1 points between X labels and grid lines; recomputed for each sweep as the
    ''' point count divided by NumberOfGridLine.
    ''' </summary>
    Private XAxisInterval As Integer = C_Number_of_Data_Points / NumberOfGridLine

    ''' <summary>
    ''' Everything the worker needs, as a value type. The structure is copied when passed, but
    ''' FreqTable is an array, so every copy refers to the same entries that the worker fills.
    ''' </summary>
    Public Structure Data2ThreadStruct
        Dim Frequency_START As Integer
        Dim Frequency_STOP As Integer
        Dim Frequency_STEP As Integer
        Dim FreqTable() As FreqTableStruct
        Dim NoOfDataPt As Integer
        Dim ThState As Integer
        Dim ChartMsg As String
        Dim CommErrCount As Integer
    End Structure

    ''' <summary>
    ''' incoming holds the last trimmed reply line. serialport holds the port name Timer1 found in
    ''' the registry, or Nothing when no device is listed.
    ''' </summary>
    Public incoming As Object
    Public serialport As Object
    Public Shared Property Position As Point
        Get
            Return _Position
        End Get
        Set(ByVal value As Point)
            _Position = value
        End Set
    End Property

    Private Shared _Position As Point

    Private Property mycom As Object
        Get
            Return _mycom
        End Get
        Set(ByVal value As Object)
            _mycom = value
        End Set
    End Property

    Private _mycom As Object

    ''' <summary>
    ''' Band limits in kHz: VHF 100000 to 170000 and UHF 400000 to 470000. A band's step lower limit
    ''' becomes StepUnit when that band is selected.
    ''' </summary>
    Public Const VHF_Frequency_Lower_Limit As Integer = 100000
    Public Const VHF_Frequency_Upper_Limit As Integer = 170000
    Public Const UHF_Frequency_Lower_Limit As Integer = 400000
    Public Const UHF_Frequency_Upper_Limit As Integer = 470000
    Public Const VHF_Frequency_Step_Upper_Limit As Integer = 1000
    Public Const VHF_Frequency_Step_Lower_Limit As Integer = 25
    Public Const UHF_Frequency_Step_Upper_Limit As Integer = 1000
    Public Const UHF_Frequency_Step_Lower_Limit As Integer = 25
    Public Overloads Property Frequency As Integer
        Get
            Return _Frequency
        End Get
        Set(ByVal value As Integer)
            _Frequency = value
        End Set
    End Property

    Public Overloads Property Frequency_Step As Integer
        Get
            Return _Frequency_Step
        End Get
        Set(ByVal value As Integer)
            _Frequency_Step = value
        End Set
    End Property

    Private _Frequency As Integer
    Private _Frequency_Step As Integer

    ''' <summary>
    ''' Largest and smallest point counts offered in dudPointList; Number_of_Data_Points holds the
    ''' current choice within that range.
    ''' </summary>
    Public Const C_Number_of_Data_Points As Integer = 100
    Public Const C_Number_of_Data_Points_Min As Integer = 3
    Private Number_of_Data_Points As Integer = C_Number_of_Data_Points
    Private Label4Text As String
    Private Label4Visible As Boolean = True
    Private CheckBox1Enabled As Boolean = False
    Private CheckBox1Checked As Boolean = False
    ''' <summary>
    ''' Band settings indexed by band_index; the array bound is taken from the number of names in
    ''' that enum.
    ''' </summary>
    Public Band(System.Enum.GetNames(GetType(band_index)).Length) As Band_Structure
    Public f_index As f_case
    Public b_index As band_index
    ''' <summary>
    ''' Thread running ThreadTask; StartThread creates a new one each time.
    ''' </summary>
    Private trd As System.Threading.Thread
    'For Data 2
    Private trd2 As System.Threading.Thread


#Region "Initialize"
    ''' <summary>
    ''' Sets both bands to their full range and opens the UI in VHF, kHz display and SWR mode. The
    ''' VHF defaults come out as centre 100000 + 70000 / 2 = 135000, span 70000 and step 70000 / 100
    ''' = 700; UHF gives centre 435000 with the same span and step. Timer1 then polls for the device
    ''' every 200 ms.
    ''' </summary>
    Private Sub T100PCHost_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Frequency = VHF_Frequency_Lower_Limit
        ' Each table has 102 entries, enough for the largest odd count of 101 that FillFreqTable2
        ' can produce.
        Band(band_index.band_VHF).FreqTable = New FreqTableStruct(C_Number_of_Data_Points + 1) {}
        Band(band_index.band_UHF).FreqTable = New FreqTableStruct(C_Number_of_Data_Points + 1) {}
        Data2Thread.FreqTable = New FreqTableStruct(C_Number_of_Data_Points + 1) {}

        Band(band_index.band_VHF).Frequency_Lower_Limit = VHF_Frequency_Lower_Limit
        Band(band_index.band_VHF).Frequency_Upper_Limit = VHF_Frequency_Upper_Limit
        Band(band_index.band_VHF).Frequency_STEP_Lower_Limit = VHF_Frequency_Step_Lower_Limit
        Band(band_index.band_VHF).Frequency_STEP_Upper_Limit = VHF_Frequency_Step_Upper_Limit
        Band(band_index.band_VHF).Frequency_START = VHF_Frequency_Lower_Limit
        Band(band_index.band_VHF).Frequency_STOP = VHF_Frequency_Upper_Limit
        Band(band_index.band_VHF).Frequency_CENTER = VHF_Frequency_Lower_Limit + (VHF_Frequency_Upper_Limit - VHF_Frequency_Lower_Limit) / 2
        Band(band_index.band_VHF).Frequency_SPAN = (VHF_Frequency_Upper_Limit - VHF_Frequency_Lower_Limit)
        Band(band_index.band_VHF).Frequency_STEP = Band(band_index.band_VHF).Frequency_SPAN / C_Number_of_Data_Points

        Band(band_index.band_UHF).Frequency_Lower_Limit = UHF_Frequency_Lower_Limit
        Band(band_index.band_UHF).Frequency_Upper_Limit = UHF_Frequency_Upper_Limit
        Band(band_index.band_UHF).Frequency_STEP_Lower_Limit = UHF_Frequency_Step_Lower_Limit
        Band(band_index.band_UHF).Frequency_STEP_Upper_Limit = UHF_Frequency_Step_Upper_Limit
        Band(band_index.band_UHF).Frequency_START = UHF_Frequency_Lower_Limit
        Band(band_index.band_UHF).Frequency_STOP = UHF_Frequency_Upper_Limit
        Band(band_index.band_UHF).Frequency_CENTER = UHF_Frequency_Lower_Limit + (UHF_Frequency_Upper_Limit - UHF_Frequency_Lower_Limit) / 2
        Band(band_index.band_UHF).Frequency_SPAN = (UHF_Frequency_Upper_Limit - UHF_Frequency_Lower_Limit)
        Band(band_index.band_UHF).Frequency_STEP = Band(band_index.band_UHF).Frequency_SPAN / C_Number_of_Data_Points

        ' b_index still holds its default, VHF, at this point.
        Band(b_index).FreqInputType = Freq_IPType.StartStop

        Chart1.Series("Series1").ChartType = DataVisualization.Charting.SeriesChartType.Spline
        Chart1.ChartAreas(0).AxisY.Maximum = 10

        Chart1.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Arial", 10)
        Chart1.ChartAreas(0).AxisX.LabelStyle.Angle = -90
        Chart1.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Arial", 10)
        ' Chart2 only stores the sweep in series "Caled". Chart2_Paint reads its points (X =
        ' phase, Y = magnitude) and draws the trace itself.
        Chart2.Series.Add("Caled")
        Chart2.Series("Caled").ChartType = DataVisualization.Charting.SeriesChartType.Polar

        ' If this changes the check state, RadioButton3_4_CheckedChanged runs, which sets StepUnit
        ' and fills the frequency boxes from Band.
        RadioButton3.Checked = True
        b_index = band_index.band_VHF
        Timer1.Interval = 200
        Timer1.Enabled = True
        Timer2.Enabled = False
        InitPointList()
        Chart1DisplayOption = Chart1DisOpt.SWR
        lblUnitLabel.Text = "SWR"
        lblFreqLabel.Text = "Frequency (KHz)"
        Label7.Text = "Frequency (KHz)"
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label14.Text = ""

        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        RadioButton5.Enabled = True
        RadioButton6.Enabled = True
        RadioButton7.Enabled = True
        RadioButton8.Enabled = True

        RadioButton9.Enabled = True
        RadioButton10.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the point-count list from 100 down to 3, so item 0, the maximum, is the one selected.
    ''' </summary>
    Private Sub InitPointList()
        Dim index As Integer
        For index = C_Number_of_Data_Points To C_Number_of_Data_Points_Min Step -1
            dudPointList.Items.Add(index)
        Next
        dudPointList.Text = Number_of_Data_Points.ToString
        dudPointList.SelectedIndex = 0
    End Sub

#End Region
#Region "Timer"
    ''' <summary>
    ''' Looks for the device by reading the values \Device\Silabser0 to \Device\Silabser15 under
    ''' HARDWARE\DEVICEMAP\SERIALCOMM. The first value present is the COM port name used by the
    ''' worker and by StopThread. When none is found, acquisition is unchecked and disabled;
    ''' unchecking a running sweep goes through CheckBox1_CheckedChanged, which stops the worker.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim index As Integer = Nothing
        serialport = Nothing
        For index = 0 To 15
            serialport = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DEVICEMAP\SERIALCOMM",
            "\Device\Silabser" + index.ToString, Nothing)
            If serialport <> Nothing Then
                Exit For
            End If
        Next
        If serialport = Nothing Then
            Label4.Text = "No Device connected"
            CheckBox1.Checked = False
            CheckBox1.Enabled = False
        Else
            Label4.Text = "Device connected to " + serialport.ToString
            CheckBox1.Enabled = True

        End If

    End Sub
#End Region
#Region "Button"
    ''' <summary>
    ''' Exit button: disables the LED timer, asks the worker to end, waits up to one second before
    ''' aborting it, then End terminates the application.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer2.Enabled = False

        endThread = True
        If Not IsNothing(trd) Then
            Try
                If Not trd.Join(1000) Then
                    trd.Abort()
                End If

            Catch ex As Exception

            End Try

        End If
        End
    End Sub
#End Region
#Region "Checkbox"
    ''' <summary>
    ''' Toggles acquisition. The point count and the active box pair are re-applied first, so the
    ''' worker starts with the window currently typed in. A checked box resets Chart1 and starts the
    ''' worker; an unchecked box stops it.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        UpdatedudPointList()
        If Band(b_index).FreqInputType = Freq_IPType.StartStop Then
            TB5_6_ChkEnterKey()
        Else
            TB8_9_ChkEnterKey()
        End If

        If CheckBox1.Checked Then
            CheckBox1.Text = "Running"
            Chart1.Series("Series1").Points.Clear()
            Chart1.ChartAreas(0).AxisX.CustomLabels.Clear()
            Chart1.ChartAreas(0).AxisX.MajorGrid.Interval = 10
            Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = 1
            Chart1.ChartAreas(0).AxisX.MajorTickMark.Interval = 10
            Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = 1
            StartThread()

        Else
            CheckBox1.Text = "Acquire"
            StopThread()
        End If

    End Sub
#End Region
#Region "Scrollbar"
    ''' <summary>
    ''' WinForms lets Value reach only Maximum - LargeChange + 1, so adding LargeChange - 1 makes
    ''' the last table index reachable. For example, 41 points give Maximum 49 and a top value of
    ''' 40. Value is pulled back when the table has become shorter.
    ''' </summary>
    Private Sub InitHscrollbar3()
        HScrollBar3.Minimum = 0
        HScrollBar3.SmallChange = 1
        HScrollBar3.LargeChange = 10
        HScrollBar3.Maximum = FreqTableLength - 1 + HScrollBar3.LargeChange - 1
        If HScrollBar3.Value >= FreqTableLength Then HScrollBar3.Value = FreqTableLength - 1
    End Sub
    ''' <summary>
    ''' Scrolling selects the point marked by the red crosshair and the readout; a repaint is enough
    ''' because Chart2_Paint reads HScrollBar3.Value.
    ''' </summary>
    Private Sub HScrollBar3_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar3.Scroll
        Chart2.Invalidate()
    End Sub

#End Region
#Region "Radiobutton"
    ''' <summary>
    ''' Band switch. Both buttons share this handler, so it also runs for the button being
    ''' unchecked; Select Case True picks whichever button is now checked. StepUnit becomes the new
    ''' band's step lower limit before its saved window is re-applied, and a running worker is
    ''' stopped before the table is rebuilt and restarted after it.
    ''' </summary>
    Private Sub RadioButton3_4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged, RadioButton3.CheckedChanged

        Select Case True
            Case RadioButton3.Checked
                b_index = band_index.band_VHF
            Case RadioButton4.Checked
                b_index = band_index.band_UHF
        End Select
        ' Shows the new band's stored window before it is re-validated below.
        UpdateFrequencyBoxes()
        StepUnit = Band(b_index).Frequency_STEP_Lower_Limit

        ' Rounding threshold for Adj2StepFreq: 12.5 kHz on the 25 kHz grid.
        HalfStepUnit = StepUnit / 2

        If CheckBox1.Checked = True Then
            StopThread()
        End If

        If Band(b_index).FreqInputType = T100PCHost.Freq_IPType.StartStop Then
            TB5_6_ChkEnterKey()
        Else
            TB8_9_ChkEnterKey()
        End If

        If CheckBox1.Checked = True Then
            StartThread()
        End If

    End Sub
#End Region

#Region "Textbox"
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        ' Enter applies the entry; any other key just edits the box.
        If e.KeyChar = ControlChars.Cr Then
            If CheckBox1.Checked = True Then
                StopThread()
            End If
            ' Rebuilds the table from the start/stop pair while the worker is stopped; the worker
            ' restarts with the new table.
            TB5_6_ChkEnterKey()

            If CheckBox1.Checked = True Then
                StartThread()
            End If
        End If

    End Sub
    ''' <summary>
    ''' As for TextBox5: Enter applies the start/stop pair.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        If e.KeyChar = ControlChars.Cr Then
            If CheckBox1.Checked = True Then
                StopThread()
            End If
            TB5_6_ChkEnterKey()
            If CheckBox1.Checked = True Then
                StartThread()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Enter in the centre box applies the centre/span pair through TB8_9_ChkEnterKey, with the
    ''' worker stopped meanwhile.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        If e.KeyChar = ControlChars.Cr Then
            If CheckBox1.Checked = True Then
                StopThread()
            End If
            TB8_9_ChkEnterKey()
            If CheckBox1.Checked = True Then
                StartThread()
            End If

        End If

    End Sub
    ''' <summary>
    ''' As for TextBox8, for the span box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        If e.KeyChar = ControlChars.Cr Then
            If CheckBox1.Checked = True Then
                StopThread()
            End If
            TB8_9_ChkEnterKey()
            If CheckBox1.Checked = True Then
                StartThread()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Applies the start/stop boxes. Both must be numeric, and MHz entries are scaled to kHz. Both
    ''' ends must lie within the band limits, are then snapped to StepUnit, and start must not
    ''' exceed stop. Only then are the table rebuilt and Band updated. On any failure nothing is
    ''' stored, and UpdateFrequencyBoxes writes the previous values back into the boxes.
    ''' </summary>
    Private Sub TB5_6_ChkEnterKey()
        'Check Input Value

        'Field TextBox5 "START"
        'Field TextBox6 "STOP"
        Dim Local_Start_InputVal As Double
        Dim Local_Stop_InputVal As Double
        Dim Local_CenterVal As Double
        Dim Local_SpanVal As Double

        ' Picks up a changed point count first, because FillFreqTable reads Number_of_Data_Points.
        UpdatedudPointList()

        If Not (TextBox5.Text = "") And Not (TextBox6.Text = "") Then
            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox6.Text) Then
                Local_Start_InputVal = CDbl(TextBox5.Text)
                Local_Stop_InputVal = CDbl(TextBox6.Text)

                If MHz_rdBtn.Checked Then
                    Local_Start_InputVal *= 1000
                    Local_Stop_InputVal *= 1000
                End If
                ' The limits are checked on the unsnapped kHz values; snapping to the grid comes
                ' afterwards.
                If ChkFreqValid(Local_Start_InputVal) And ChkFreqValid(Local_Stop_InputVal) Then
                    'Start Input Freq
                    Local_Start_InputVal = Adj2StepFreq(Local_Start_InputVal)
                    Local_Stop_InputVal = Adj2StepFreq(Local_Stop_InputVal)
                    ' Equal ends are accepted and give a one-point table.
                    If Local_Start_InputVal <= Local_Stop_InputVal Then
                        ' Centre and span are derived here so that both box pairs show the same
                        ' window.
                        Local_CenterVal = (Local_Stop_InputVal + Local_Start_InputVal) / 2
                        Local_SpanVal = Local_Stop_InputVal - Local_Start_InputVal
                        FillFreqTable(Local_Start_InputVal, Local_Stop_InputVal)
                        InitHscrollbar3()

                        Band(b_index).Frequency_START = CInt(Local_Start_InputVal)
                        Band(b_index).Frequency_STOP = CInt(Local_Stop_InputVal)
                        Band(b_index).Frequency_CENTER = CInt(Local_CenterVal)
                        Band(b_index).Frequency_SPAN = CInt(Local_SpanVal)
                        Band(b_index).FreqInputType = Freq_IPType.StartStop
                    End If
                End If
            End If

        End If

        ' Refreshes all four boxes from Band. This displays accepted values and also reverts
        ' rejected input.
        UpdateFrequencyBoxes()

    End Sub
    ''' <summary>
    ''' Applies the centre/span boxes. The centre must be in band and is snapped to StepUnit. The
    ''' span must not be negative; it is trimmed so the window stays inside the band and is snapped
    ''' too. FillFreqTable2 then lays out an odd number of points around the centre. Through its
    ''' ByRef arguments it hands back the first and last valid frequencies and the span actually
    ''' covered, and those are what Band stores.
    ''' </summary>
    Private Sub TB8_9_ChkEnterKey()
        'Check Input Value

        'Field TextBox8 "CENTER"
        'Field TextBox9 "SPAN"
        Dim Local_Start_InputVal As Integer
        Dim Local_Stop_InputVal As Integer
        Dim Local_CenterVal As Double
        Dim Local_SpanVal As Double

        UpdatedudPointList()

        If Not (TextBox8.Text = "") And Not (TextBox9.Text = "") Then
            If IsNumeric(TextBox8.Text) And IsNumeric(TextBox9.Text) Then
                Local_CenterVal = CDbl(TextBox8.Text)
                Local_SpanVal = CDbl(TextBox9.Text)
                If MHz_rdBtn.Checked Then
                    Local_CenterVal *= 1000
                    Local_SpanVal *= 1000
                End If

                If Local_SpanVal >= 0 Then
                    If ChkFreqValid(Local_CenterVal) Then
                        'Start Input Freq
                        Local_CenterVal = Adj2StepFreq(Local_CenterVal)

                        Local_SpanVal = AdjSpanFreq(Local_SpanVal, Local_CenterVal)

                        ' Provisional ends; FillFreqTable2 replaces them through its ByRef
                        ' parameters.
                        Local_Start_InputVal = CInt(Local_CenterVal - Local_SpanVal / 2)
                        Local_Stop_InputVal = CInt(Local_CenterVal + Local_SpanVal / 2)

                        FillFreqTable2(Local_Start_InputVal, Local_Stop_InputVal, Local_SpanVal, Local_CenterVal)

                        InitHscrollbar3()

                        Band(b_index).Frequency_START = Local_Start_InputVal
                        Band(b_index).Frequency_STOP = Local_Stop_InputVal
                        Band(b_index).Frequency_CENTER = CInt(Local_CenterVal)
                        Band(b_index).Frequency_SPAN = CInt(Local_SpanVal)
                        Band(b_index).FreqInputType = Freq_IPType.Center
                    End If
                End If
            End If

        End If

        UpdateFrequencyBoxes()
    End Sub
#End Region
#Region "FreqUnit"
    ''' <summary>
    ''' CheckedChanged also fires for the button being unchecked, so each unit handler acts only
    ''' when its own button becomes checked, and the boxes are reformatted once.
    ''' </summary>
    Private Sub MHz_rdBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MHz_rdBtn.CheckedChanged
        'This radio Button Pair Control the Unit of Frequency when Enter and Display events uccur
        If MHz_rdBtn.Checked Then

            UpdateFrequencyBoxes()
        End If
    End Sub
    Private Sub KHz_rdBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KHz_rdBtn.CheckedChanged
        'This radio Button Pair Control the Unit of Frequency when Enter and Display events uccur
        If KHz_rdBtn.Checked Then

            UpdateFrequencyBoxes()
        End If
    End Sub

#End Region
#Region "Chart1"

#Region "Radio Button"
    ''' <summary>
    ''' Each Chart1 option button sets the plotted quantity and the unit label. It then redraws the
    ''' last sweep from GlobalThData without waiting for the worker.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            Chart1DisplayOption = Chart1DisOpt.SWR
            lblUnitLabel.Text = "SWR"
            Update_Chart1_Series_4RadioButton()
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            Chart1DisplayOption = Chart1DisOpt.IMPEDANCE
            lblUnitLabel.Text = "Ohm"
            Update_Chart1_Series_4RadioButton()
        End If
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked Then
            Chart1DisplayOption = Chart1DisOpt.RESISTANCE
            lblUnitLabel.Text = "Ohm"
            Update_Chart1_Series_4RadioButton()
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked Then
            Chart1DisplayOption = Chart1DisOpt.REACTANCE
            lblUnitLabel.Text = "Ohm"
            Update_Chart1_Series_4RadioButton()
        End If
    End Sub

    ''' <summary>
    ''' Return loss is plotted as 20·log10|Gamma|, so a magnitude of 1 or below gives values of zero
    ''' or below in dB.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked Then
            Chart1DisplayOption = Chart1DisOpt.RETURN_LOSS
            lblUnitLabel.Text = "dB"
            Update_Chart1_Series_4RadioButton()
        End If

    End Sub

    ''' <summary>
    ''' Phase is plotted as read from the device, in degrees.
    ''' </summary>
    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        If RadioButton8.Checked Then
            Chart1DisplayOption = Chart1DisOpt.PHASE_ANGLE
            lblUnitLabel.Text = "Degree"
            Update_Chart1_Series_4RadioButton()
        End If

    End Sub
#End Region


#End Region
#Region "Chart2"
    ''' <summary>
    ''' The grid choice only changes what Chart2_Paint draws and how the readout is formatted, so
    ''' invalidating the chart is enough.
    ''' </summary>
    Private Sub RadioButton9_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked Then
            Chart2DisplayOption = Chart2DisOpt.R_JX
            Chart2.Invalidate()
        End If

    End Sub

    Private Sub RadioButton10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked Then
            Chart2DisplayOption = Chart2DisOpt.S11
            Chart2.Invalidate()
        End If
    End Sub
#End Region

#Region "Point List"
    ''' <summary>
    ''' Wired to both KeyUp and KeyDown. Enter or an arrow key commits the typed or stepped count.
    ''' The window is then rebuilt from whichever box pair last defined it, with the worker stopped
    ''' meanwhile.
    ''' </summary>
    Private Sub dudPointList_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dudPointList.KeyUp, dudPointList.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then

            UpdatedudPointList()
            If CheckBox1.Checked = True Then
                StopThread()
            End If
            If Band(b_index).FreqInputType = T100PCHost.Freq_IPType.StartStop Then
                TB5_6_ChkEnterKey()
            Else
                TB8_9_ChkEnterKey()
            End If
            If CheckBox1.Checked = True Then
                StartThread()
            End If
        End If

    End Sub
#End Region

#Region "Thread T2"
    ''' <summary>
    ''' Starts a sweep worker. The current band's window, step and point count, plus each point's
    ''' Freq and Valid flag, are copied into Data2Thread, so the worker works from this snapshot
    ''' rather than from Band. endThread must be cleared before Start, otherwise the loop would end
    ''' after its first pass.
    ''' </summary>
    Private Sub StartThread()
        lblLoading.Text = "Loading....."
        lblchart2loading.Text = "Loading....."
        ThState = EnumThState.Initial
        trd = New Thread(New ParameterizedThreadStart(AddressOf ThreadTask))
        trd.IsBackground = True
        Data2Thread.Frequency_START = Band(b_index).Frequency_START
        Data2Thread.Frequency_STOP = Band(b_index).Frequency_STOP
        Data2Thread.Frequency_STEP = Band(b_index).Frequency_STEP
        Data2Thread.ThState = ThState
        Data2Thread.NoOfDataPt = FreqTableLength
        Data2Thread.ChartMsg = "Loading....."
        Data2Thread.CommErrCount = 0
        ' Only Freq and Valid are copied; Mag and Pha keep the previous run's readings until the
        ' worker overwrites them.
        For index = 0 To FreqTableLength - 1
            Data2Thread.FreqTable(index).Freq = Band(b_index).FreqTable(index).Freq
            Data2Thread.FreqTable(index).Valid = Band(b_index).FreqTable(index).Valid
        Next
        endThread = False
        trd.Start(Data2Thread)
    End Sub

    ''' <summary>
    ''' Worker loop. Initial opens SerialPort1 at 115200 baud, 8N1, with a 1 s read timeout, and
    ''' sends "D". GetData sends the window and reads a sweep. UpdateUI passes the result to the
    ''' form, then goes back to GetData after a clean sweep or to Initial after an error. An
    ''' exception escaping the inner handlers ends the loop and the thread.
    ''' </summary>
    Private Sub ThreadTask(ByVal ThData As Data2ThreadStruct)

        Try
            Dim bStartNodeMission As Boolean = True
            Dim curState As Integer = ThData.ThState
            Dim NoOfDataPoint As Integer = ThData.NoOfDataPt
            Dim ErrorCnt As Integer = 0
            Dim n As Integer = 0

            ' endThread is checked only between states and before each read, so a stop request
            ' waits for the current ReadLine (up to the 1 s timeout).
            While (bStartNodeMission)
                incoming = ""

                ' Node WorkFlow 
                Select Case curState
                    Case EnumThState.Standby
                        'Do Nothing
                    Case EnumThState.Initial
                        With SerialPort1
                            ' Open failures are swallowed; the state then stays Initial and
                            ' retries on the next pass until the port opens or endThread is set.
                            If Not .IsOpen Then
                                Try
                                    .PortName = serialport.ToString
                                    .BaudRate = 115200
                                    .Parity = IO.Ports.Parity.None
                                    .DataBits = 8
                                    .StopBits = IO.Ports.StopBits.One
                                    .Handshake = IO.Ports.Handshake.None
                                    .ReadTimeout = 1000
                                    .Open()
                                Catch ex As Exception
                                End Try
                            End If
                        End With
                        If SerialPort1.IsOpen Then
                            With SerialPort1
                                Try
                                    .DiscardOutBuffer()
                                    .DtrEnable = True
                                    .RtsEnable = True
                                    ' Sends "D" and waits 300 ms before the first sweep command.
                                    .Write("D")
                                    Thread.Sleep(300)
                                Catch ex As Exception
                                End Try
                            End With
                            ThData.ChartMsg = "Loading....."
                            ErrorCnt = 0
                            ' Reached only with an open port; each new session starts with a zero
                            ' error count.
                            curState = EnumThState.GetData
                        End If

                    Case EnumThState.GetData
                        If SerialPort1.IsOpen Then
                            With SerialPort1
                                Try

                                    ' Handshake: "m" plus the start frequency, then the stop
                                    ' frequency, then the step as six digits. Each must come back
                                    ' as an echo line. For example, step 725 is sent as "000725"
                                    ' and the echo is compared with "725".
                                    .Write("m" & ThData.Frequency_START.ToString)
                                    If endThread Then
                                        Exit Select
                                    End If
                                    incoming = .ReadLine
                                    incoming = incoming.Trim
                                    ' A wrong echo counts one error and skips the rest of this
                                    ' sweep.
                                    If incoming <> ThData.Frequency_START.ToString Then
                                        ErrorCnt += 1
                                    Else
                                        .Write(ThData.Frequency_STOP.ToString)
                                        If endThread Then
                                            Exit Select
                                        End If
                                        incoming = .ReadLine
                                        incoming = incoming.Trim
                                        If incoming <> ThData.Frequency_STOP.ToString Then
                                            ErrorCnt += 1
                                        Else
                                            .Write(ThData.Frequency_STEP.ToString("000000"))
                                            If endThread Then
                                                Exit Select
                                            End If
                                            incoming = .ReadLine
                                            incoming = incoming.Trim
                                            ' With a step of zero, any echo is accepted.
                                            If incoming <> ThData.Frequency_STEP.ToString And ThData.Frequency_STEP <> Nothing Then
                                                ErrorCnt += 1
                                            Else
                                                ' Sends one "n" per valid point, each answered by a
                                                ' "magnitude,phase" line. Invalid points are skipped
                                                ' without a request, so the number of "n" sent
                                                ' equals the number of valid entries.
                                                For i As Integer = 0 To NoOfDataPoint - 1
                                                    If endThread Then
                                                        Exit Select
                                                    End If
                                                    If Not ThData.FreqTable(i).Valid Then
                                                        Continue For
                                                    End If
                                                    .Write("n")
                                                    incoming = .ReadLine
                                                    incoming = incoming.Trim
                                                    ' Text before the first comma is the magnitude and
                                                    ' text after it is the phase. A reply without a
                                                    ' comma, or with non-numeric text, makes this throw,
                                                    ' which lands in the Catch with ErrorCnt = 200.
                                                    ThData.FreqTable(i).Mag = CDbl(Strings.Left(incoming, InStr(incoming, ",") - 1))

                                                    ThData.FreqTable(i).Pha = CDbl(Mid(incoming, InStr(incoming, ",") + 1))

                                                    If Not IsNumeric(ThData.FreqTable(i).Mag) Or Not IsNumeric(ThData.FreqTable(i).Pha) Then
                                                        ErrorCnt += 1
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                    ' Clears the loading message after the exchange; an error
                                    ' below replaces it with "   Wait".
                                    ThData.ChartMsg = ""
                                Catch ex As Exception
                                    ' Timeouts and parse failures land here; the large count only
                                    ' needs to be non-zero.
                                    ErrorCnt = 200
                                End Try
                                ' After an error every reading is zeroed, so no partial sweep
                                ' survives in the table.
                                If ErrorCnt <> 0 Then
                                    For n = 0 To NoOfDataPoint - 1
                                        ThData.FreqTable(n).Mag = Nothing
                                        ThData.FreqTable(n).Pha = Nothing
                                    Next
                                    ThData.ChartMsg = "   Wait"
                                End If
                            End With
                            ' With the port open the next state is UpdateUI; a closed port sends
                            ' the loop back to Initial to reopen it.
                            curState = EnumThState.UpdateUI
                        Else
                            curState = EnumThState.Initial
                        End If


                    Case EnumThState.UpdateUI
                        ' UpdateChart1 waits on Invoke until the UI thread has drawn the sweep, so
                        ' the worker does not start refilling FreqTable until the form has used
                        ' it.
                        ThData.CommErrCount = ErrorCnt
                        UpdateChart1(ThData)
                        ' The error count is reset for each sweep; CommErrCount keeps this sweep's
                        ' value for the state choice and for the charts' LED handling.
                        ErrorCnt = 0

                        If ThData.CommErrCount = 0 Then
                            curState = EnumThState.GetData
                        Else
                            curState = EnumThState.Initial
                        End If

                    Case Else

                End Select
                If endThread Then
                    bStartNodeMission = False
                End If
            End While
            Try
                SerialPort1.Close()
                SerialPort1.Dispose()
            Catch ex3 As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stops the worker: raises endThread, waits up to 3 s for it and aborts it otherwise, then
    ''' clears the loading labels and LEDs. The port is then reopened just long enough to send "D"
    ''' and closed again, so the device is sent "D" at every stop. Open and write failures are
    ''' ignored, for example when no port name is known.
    ''' </summary>
    Private Sub StopThread()
        Timer2.Enabled = False
        lblLoading.Text = ""
        endThread = True
        Try
            If Not trd.Join(3000) Then
                trd.Abort()
            End If
        Catch ex As Exception
        End Try
        lblLoading.Text = ""
        lblchart2loading.Text = ""
        lblLED.BackColor = Color.White
        lblLED2.BackColor = Color.White

        'Release Rx/Tx Data

        Try
            SerialPort1.Close()
            SerialPort1.Dispose()
        Catch ex3 As Exception
        End Try
        With SerialPort1
            Try
                .PortName = serialport.ToString
                .BaudRate = 115200
                .Parity = IO.Ports.Parity.None
                .DataBits = 8
                .StopBits = IO.Ports.StopBits.One
                .Handshake = IO.Ports.Handshake.None
                .ReadTimeout = 1000
                .Open()
            Catch ex As Exception

            End Try
            Try
                .DiscardOutBuffer()
                .DtrEnable = True
                .RtsEnable = True
                .Write("D")
                SerialPort1.Close()
                SerialPort1.Dispose()
            Catch ex As Exception

            End Try
        End With

    End Sub

#Region "Frequency Control  "
    ''' <summary>
    ''' Writes the band's stored window into all four boxes in the selected unit. Values are stored
    ''' in kHz, so 145000 shows as 145 in MHz and as 145000000 in Hz.
    ''' </summary>
    Private Sub UpdateFrequencyBoxes()

        Select Case True
            Case KHz_rdBtn.Checked
                TextBox5.Text = Band(b_index).Frequency_START

                TextBox6.Text = Band(b_index).Frequency_STOP

                TextBox8.Text = Band(b_index).Frequency_CENTER

                TextBox9.Text = Band(b_index).Frequency_SPAN

            Case MHz_rdBtn.Checked
                TextBox5.Text = Band(b_index).Frequency_START / 1000

                TextBox6.Text = Band(b_index).Frequency_STOP / 1000

                TextBox8.Text = Band(b_index).Frequency_CENTER / 1000

                TextBox9.Text = Band(b_index).Frequency_SPAN / 1000

            Case Hz_rdBtn.Checked
                TextBox5.Text = Band(b_index).Frequency_START * 1000

                TextBox6.Text = Band(b_index).Frequency_STOP * 1000

                TextBox8.Text = Band(b_index).Frequency_CENTER * 1000

                TextBox9.Text = Band(b_index).Frequency_SPAN * 1000

        End Select
    End Sub

    ''' <summary>
    ''' Inclusive band check in kHz: for VHF, 170000 passes and 170001 fails.
    ''' </summary>
    Private Function ChkFreqValid(ipval As Double) As Boolean
        If ipval >= Band(b_index).Frequency_Lower_Limit And ipval <= Band(b_index).Frequency_Upper_Limit Then
            ChkFreqValid = True
        Else
            ChkFreqValid = False
        End If
    End Function

    ''' <summary>
    ''' Resets entries 0 to C_Number_of_Data_Points whatever the current length, so a point left
    ''' over from an earlier, longer table is no longer marked Valid.
    ''' </summary>
    Private Sub FreqTableClear()
        For index = 0 To C_Number_of_Data_Points
            Band(b_index).FreqTable(index).Freq = Nothing
            Band(b_index).FreqTable(index).Mag = Nothing
            Band(b_index).FreqTable(index).Pha = Nothing
            Band(b_index).FreqTable(index).Valid = False
        Next
    End Sub
    ''' <summary>
    ''' Like FreqTableClear, but keeps the Freq values.
    ''' </summary>
    Private Sub FreqTableClear2()
        For index = 0 To C_Number_of_Data_Points
            Band(b_index).FreqTable(index).Mag = Nothing
            Band(b_index).FreqTable(index).Pha = Nothing
            Band(b_index).FreqTable(index).Valid = False
        Next
    End Sub
    ''' <summary>
    ''' Lays out points from start upward. Rangeval is the window size in StepUnits. Each point is
    ''' one StepUnit apart, or ceiling(Rangeval / (points - 1)) StepUnits apart when Rangeval would
    ''' exceed the point count. The point that reaches stop is clamped to stop and ends the table.
    ''' Example: 100000 to 170000 with 25 kHz steps and 100 points gives Rangeval 2800, StepVal
    ''' ceiling(2800 / 99) = 29 and spacing 725. Point 97 would be 170325, so it becomes 170000 and
    ''' FreqTableLength is 98.
    ''' </summary>
    Private Sub FillFreqTable(startVal As Double, stopval As Double)
        'For a given Start and Stop Frequency value, 
        'Generate StepSize dependent forum freq table

        FreqTableClear()
        Dim freqval As Integer
        Dim Rangeval As Integer = CLng(stopval - startVal) \ CLng(StepUnit)
        Dim StopReach As Boolean = False
        Dim i As Integer
        ' Narrow ranges use one StepUnit per point while Rangeval + 1 points fit in the limit.
        ' Example: 145000 to 145500 gives 21 points.
        If Rangeval < Number_of_Data_Points Then
            StepVal = 1
        Else
            StepVal = Math.Ceiling(Rangeval / (Number_of_Data_Points - 1))
        End If

        ' STEP is the spacing the worker sends to the device.
        Band(b_index).Frequency_STEP = StepVal * StepUnit
        FreqTableLength = Number_of_Data_Points
        For i = 0 To Number_of_Data_Points - 1

            freqval = startVal + i * StepVal * StepUnit
            ' The clamp also covers a last step that overshoots, so stop is the final point
            ' whenever it is reached within the point count.
            If freqval >= stopval Then
                freqval = stopval
                FreqTableLength = i + 1
                StopReach = True
            End If
            ' Points outside the band are flagged invalid; the worker skips them and the charts
            ' show gaps there.
            If freqval > Band(b_index).Frequency_Upper_Limit Or freqval < Band(b_index).Frequency_Lower_Limit Then
                Band(b_index).FreqTable(i).Valid = False
            Else
                Band(b_index).FreqTable(i).Valid = True
            End If

            Band(b_index).FreqTable(i).Freq = freqval
            If StopReach = True Then Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' Rounds to the nearest multiple of StepUnit, with halves going up. With 25 kHz steps, 145012
    ''' becomes 145000 and 145013 becomes 145025 (residue 13 ≥ 12.5).
    ''' </summary>
    Private Function Adj2StepFreq(AdjVal As Double) As Integer
        'AdjVal: Input Val
        'AdjVal Return After adjustment 
        'Reminder : return the remainder of m/nStep

        Dim ResidueVal = AdjVal Mod StepUnit

        'New AdjVal
        AdjVal -= ResidueVal
        If ResidueVal >= HalfStepUnit Then
            AdjVal += StepUnit
        End If

        Adj2StepFreq = CInt(AdjVal)
    End Function
    ''' <summary>
    ''' Trims the span to twice the distance from the centre to the nearer band limit, then snaps it
    ''' to the grid. Example: VHF centre 160000 is 10000 from the upper limit and 60000 from the
    ''' lower, so a requested span of 50000 becomes 20000.
    ''' </summary>
    Private Function AdjSpanFreq(spanval As Double, CenterVal As Double) As Integer
        'AdjVal: Input Val
        'AdjVal Return After adjustment 
        'Reminder : return the remainder of m/nStep
        Dim ValidSpan_HalfLimit As Integer
        If Band(b_index).Frequency_Upper_Limit - CenterVal > CenterVal - Band(b_index).Frequency_Lower_Limit Then
            ValidSpan_HalfLimit = (CenterVal - Band(b_index).Frequency_Lower_Limit) * 2
        Else
            ValidSpan_HalfLimit = (Band(b_index).Frequency_Upper_Limit - CenterVal) * 2
        End If

        If spanval > ValidSpan_HalfLimit Then spanval = ValidSpan_HalfLimit

        AdjSpanFreq = Adj2StepFreq(spanval)
    End Function

    ''' <summary>
    ''' Lays out an odd number of points symmetric about the centre. ThisStepUnit is the spacing in
    ''' StepUnits: the span's StepUnit count divided by the point count and rounded up. The step
    ''' count is then made odd so the centre is the middle point, and spanval is rewritten to the
    ''' span actually covered. Example: span 1000, 25 kHz steps, 100 points: 40 units give
    ''' ThisStepUnit 1, 40 steps become 41, and the points run from centre - 500 to centre + 500.
    ''' </summary>
    Private Sub FillFreqTable2(ByRef startval As Double, ByRef stopval As Double, ByRef spanval As Double, centerval As Double)
        'For a given Start and Stop Frequency value, 
        'Generate 

        FreqTableClear()
        Dim freqval As Double
        Dim i As Integer

        Dim ThisStepUnit As Double
        Dim NoOfFreqStep As Double

        ' \ truncates, and the Mod test below rounds the quotient up when anything is left over. \
        ' binds tighter than Mod, so that test applies to the unit count.
        ThisStepUnit = CLng(spanval) \ CLng(StepUnit)
        ThisStepUnit = ThisStepUnit \ Number_of_Data_Points

        If CLng(spanval) \ CLng(StepUnit) Mod Number_of_Data_Points <> 0 Then ThisStepUnit += 1

        Band(b_index).Frequency_STEP = (ThisStepUnit * StepUnit)

        ' A zero span gives ThisStepUnit 0, and the count falls back to a single point at the
        ' centre.
        If ThisStepUnit <> 0 Then
            NoOfFreqStep = CLng(spanval) \ CLng((ThisStepUnit * StepUnit))
        Else
            NoOfFreqStep = 1
        End If

        ' Adds one when the count is even: 40 becomes 41 and 41 stays 41. The full VHF span gives
        ' ThisStepUnit 28 (700 kHz) and 100 steps, which become 101 points from 100000 to 170000.
        NoOfFreqStep += (NoOfFreqStep - 1) Mod 2
        spanval = (ThisStepUnit * StepUnit) * (NoOfFreqStep - 1)


        For i = 0 To NoOfFreqStep - 1
            ' Offsets run from -(count \ 2) to +(count \ 2) steps; for 41 points, -20 to +20.
            freqval = centerval + ((i - (CLng(NoOfFreqStep) \ 2)) * ThisStepUnit * StepUnit)

            If freqval > Band(b_index).Frequency_Upper_Limit Or freqval < Band(b_index).Frequency_Lower_Limit Then
                Band(b_index).FreqTable(i).Valid = False
            Else
                Band(b_index).FreqTable(i).Valid = True
            End If

            Band(b_index).FreqTable(i).Freq = freqval
        Next


        ' The first and last valid entries become the start and stop handed back to the caller.
        For i = 0 To Number_of_Data_Points
            If Band(b_index).FreqTable(i).Valid = True Then
                Exit For
            End If
        Next
        startval = Band(b_index).FreqTable(i).Freq

        For i = NoOfFreqStep - 1 To 0 Step -1
            If Band(b_index).FreqTable(i).Valid = True Then
                Exit For
            End If
        Next

        stopval = Band(b_index).FreqTable(i).Freq

        FreqTableLength = NoOfFreqStep
    End Sub
#End Region

#End Region

#Region "Form Routine"
    ''' <summary>
    ''' Records which tab is showing, so UpdateChart1 fills only that tab's chart; the other chart
    ''' keeps its last contents.
    ''' </summary>
    Private Sub TabPage2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Enter
        TabPageIndex = TabControl1.SelectedIndex
        lblLoading.Text = ""
    End Sub
    Private Sub TabPage3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage3.Enter
        TabPageIndex = TabControl1.SelectedIndex
        lblchart2loading.Text = ""
    End Sub
#End Region


#Region "Update Chart1"

    ''' <summary>
    ''' Converts the pointer X to a chart X value, rounded to the nearest point number. Cursor and
    ''' readout are updated only when the pointer has actually moved.
    ''' </summary>
    Private Sub Chart1_MouseMove(sender As Object, e As MouseEventArgs) Handles Chart1.MouseMove
        If Chart1.Series(0).Points.Count > 0 Then
            If Chart1MouseX <> e.X Or Chart1MouseY <> e.Y Then

                Chart1MouseX = e.X
                Chart1MouseY = e.Y

                Chart1_x_val = CInt(Chart1.ChartAreas(0).AxisX.PixelPositionToValue(Chart1MouseX))
                Update_Chart1_Info(Chart1MouseX, Chart1MouseY, Chart1_x_val)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the crosshair to the point nearest x_val and shows its frequency and value. Points
    ''' added with AddY sit at X = 1, 2, ..., so x_val is clamped to 1..count and point x_val - 1 is
    ''' read. The horizontal cursor goes to that point's Y pixel. If that pixel is infinite or NaN,
    ''' the method stops before the labels are updated.
    ''' </summary>
    Private Sub Update_Chart1_Info(eX As Integer, eY As Integer, x_val As Integer)
        Dim HoriCursorPoint As Point = New Point(eX, eY)
        Dim y_Pos As Double
        Dim curFreq As Double
        If Chart1.Series(0).Points.Count > 0 Then
            If x_val < 1 Then
                x_val = 1
            ElseIf x_val > Chart1.Series("Series1").Points.Count Then
                x_val = Chart1.Series("Series1").Points.Count
            End If

            'X Cursor Control
            Chart1.ChartAreas(0).CursorX.SetCursorPosition(x_val)

            'Y Cursor Control
            y_Pos = Chart1.ChartAreas(0).AxisY.ValueToPixelPosition(Chart1.Series("Series1").Points(x_val - 1).YValues(0))

            If Double.IsInfinity(y_Pos) Or Not IsNumeric(y_Pos) Or Double.IsNaN(y_Pos) Then Exit Sub
            HoriCursorPoint.Y = y_Pos
            Chart1.ChartAreas(0).CursorY.SetCursorPixelPosition(HoriCursorPoint, True)

            ' The frequency is read from the band table at the plotted index and shown in the
            ' selected unit, e.g. 145000 kHz as 145MHz.
            curFreq = Band(b_index).FreqTable(x_val - 1).Freq
            Select Case True
                Case MHz_rdBtn.Checked
                    curFreq /= 1000
                    Label10.Text = "Freq:  " & curFreq.ToString & "MHz"
                Case KHz_rdBtn.Checked
                    Label10.Text = "Freq:  " & curFreq.ToString & "KHz"
                Case Hz_rdBtn.Checked
                    curFreq *= 1000
                    Label10.Text = "Freq:  " & curFreq.ToString & "Hz"
            End Select


            Select Case Chart1DisplayOption
                Case Chart1DisOpt.SWR
                    Label11.Text = "SWR = " & (Chart1.Series("Series1").Points(x_val - 1).YValues(0)).ToString("#0.00")
                Case Chart1DisOpt.IMPEDANCE
                    Label11.Text = "|Z| = " & (Chart1.Series("Series1").Points(x_val - 1).YValues(0)).ToString("#0.00") & " Ω"
                Case Chart1DisOpt.RESISTANCE
                    Label11.Text = "R = " & (Chart1.Series("Series1").Points(x_val - 1).YValues(0)).ToString("#0.00") & " Ω"
                Case Chart1DisOpt.REACTANCE
                    Label11.Text = "X = " & (Chart1.Series("Series1").Points(x_val - 1).YValues(0)).ToString("#0.00") & " Ω"
                Case Chart1DisOpt.RETURN_LOSS
                    Label11.Text = "RL = " & (Chart1.Series("Series1").Points(x_val - 1).YValues(0)).ToString("#0.00") & " dB"
                Case Chart1DisOpt.PHASE_ANGLE
                    Label11.Text = "PHASE = " & (Chart1.Series("Series1").Points(x_val - 1).YValues(0)).ToString("#0.00") & "°"

            End Select


        End If
    End Sub

    ''' <summary>
    ''' Delegate used to marshal UpdateChart1 onto the UI thread.
    ''' </summary>
    Private Delegate Sub InvokerUpdateChart1(ByVal ThData2 As Data2ThreadStruct)
    ''' <summary>
    ''' Called from the worker; it re-invokes itself on the UI thread and waits. On the sweep tab it
    ''' redraws Chart1 and keeps the data in GlobalThData. On the other tab it clears series
    ''' "Caled", lights LED2 for a 200 ms blink after a clean sweep, and stores each valid point as
    ''' X = phase, Y = magnitude. Invalid points get an empty placeholder, so point i still matches
    ''' table entry i.
    ''' </summary>
    Private Sub UpdateChart1(ByVal ThData2 As T100PCHost.Data2ThreadStruct)
        'Refresh R jx
        'Refresh S11

        If Me.InvokeRequired() Then

            Invoke(New InvokerUpdateChart1(AddressOf UpdateChart1), ThData2)
        Else
            Select Case TabPageIndex
                Case TabPageName.TabPage2 'Sweep Plot
                    lblLoading.Text = ThData2.ChartMsg

                    Update_Chart1_Series(ThData2, True)
                    GlobalThData = ThData2
                Case TabPageName.TabPage3
                    Dim np As Integer = ThData2.NoOfDataPt
                    Dim Zr As Double
                    Dim Zp As Double
                    Dim r As Integer = Nothing
                    Dim X As Integer = Nothing

                    Try
                        lblchart2loading.Text = ThData2.ChartMsg
                        Chart2.Series("Caled").Points.Clear()

                        ' After an error the series stays empty, so Chart2_Paint's point-count
                        ' test fails and only the grid is drawn.
                        If ThData2.CommErrCount <> 0 Then
                            lblLED2.BackColor = Color.White
                        Else
                            'Fill the Refresh Indicator
                            lblLED2.BackColor = Color.LightGreen
                            Timer2.Interval = 200
                            Timer2.Enabled = True

                            For i = 0 To np - 1
                                If ThData2.FreqTable(i).Valid Then
                                    Zr = ThData2.FreqTable(i).Mag
                                    Zp = ThData2.FreqTable(i).Pha
                                    X = Zp / PhaseConstant * 180 / Math.PI
                                    r = Zr / PhaseConstant
                                    Chart2.Series("Caled").Points.AddXY(Zp, Zr)
                                Else
                                    Chart2.Series("Caled").Points.AddY(0)
                                    ' Marking the point empty keeps the indexes aligned while
                                    ' leaving it out of the blue trace.
                                    Chart2.Series("Caled").Points(i).IsEmpty = True
                                End If
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                Case Else
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Redraw after a display-option change; skipped when nothing has been plotted yet, and the LED
    ''' does not blink.
    ''' </summary>
    Private Sub Update_Chart1_Series_4RadioButton()
        If Chart1.Series(0).Points.Count > 0 Then
            Update_Chart1_Series(GlobalThData, False)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds Chart1 from a sweep. Each valid reading gives a reflection coefficient Gamma from
    ''' the magnitude and the phase in degrees. Zo times (1 + Gamma) / (1 - Gamma) gives R, X and
    ''' |Z|; |Gamma| gives SWR and return loss, and phase is plotted directly. Invalid points become
    ''' empty placeholders, and a frequency label is placed every XAxisInterval points. A sweep with
    ''' errors clears the chart and only whitens the LED.
    ''' </summary>
    Private Sub Update_Chart1_Series(ByVal ThData2 As Data2ThreadStruct, ByVal RefreshLED_En As Boolean)
        Dim np As Integer = ThData2.NoOfDataPt
        Dim Zr As Double
        Dim Zp As Double
        Dim i As Integer
        Dim Gamma As System.Numerics.Complex
        Dim Z As System.Numerics.Complex
        Dim RL As Double
        Dim r As Double
        Dim SWR As Double
        Dim X As Double

        ' Assigning the Double quotient to an Integer rounds it: 21 points give 5.25 → 5, with
        ' labels at 0, 5, 10, 15 and 20. One point gives 0.25 → 0, which the next line raises to 1
        ' so that the Mod below never divides by zero.
        XAxisInterval = np / NumberOfGridLine


        If XAxisInterval = 0 Then XAxisInterval = 1


        Chart1.Series("Series1").Points.Clear()
        Chart1.ChartAreas(0).AxisX.CustomLabels.Clear()


        Chart1.ChartAreas(0).AxisX.MajorGrid.Interval = XAxisInterval
        Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = 1
        Chart1.ChartAreas(0).AxisX.MajorTickMark.Interval = XAxisInterval
        Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = 1


        Chart1.Series("Series1").MarkerStyle = DataVisualization.Charting.MarkerStyle.Cross


        Chart1.ChartAreas(0).AxisY.CustomLabels.Clear()
        ' The log scale is switched off here and switched back on at the end only for SWR.
        Chart1.ChartAreas(0).AxisY.IsLogarithmic = False
        Chart1.ChartAreas(0).CursorY.Interval = 0.01

        ' On error the cleared chart stays empty and the Y-axis setup at the end is skipped.
        If ThData2.CommErrCount <> 0 Then

            lblLED.BackColor = Color.White
            Exit Sub
        Else
            'Fill the Refresh Indicator
            If RefreshLED_En Then
                lblLED.BackColor = Color.LightGreen

                ' Timer2 fires once after 200 ms and turns the LED white again, giving one blink
                ' per sweep.
                Timer2.Interval = 200
                Timer2.Enabled = True
            End If
            For i = 0 To np - 1
                If ThData2.FreqTable(i).Valid Then
                    Zr = ThData2.FreqTable(i).Mag
                    Zp = ThData2.FreqTable(i).Pha
                    ' Example: 0.5 at 0° gives Z = 1.5 / 0.5 = 3, i.e. 150 Ω resistive, SWR 3 and
                    ' return loss about -6.02 dB.
                    Gamma = Complex.FromPolarCoordinates(Zr, Zp * Math.PI / 180)
                    Z = (1 + Gamma) / (1 - Gamma)
                    Select Case Chart1DisplayOption
                        Case Chart1DisOpt.RETURN_LOSS
                            ' The log of a non-positive magnitude is undefined, so the fill stops
                            ' here and the Y-axis setup at the end is not applied.
                            If Zr <= 0 Then Exit Sub
                            Zr = Math.Log10(Zr) * 20
                            AddPoint2Series(Zr, i)
                        Case Chart1DisOpt.PHASE_ANGLE
                            'Phase
                            AddPoint2Series(Zp, i)
                        Case Chart1DisOpt.REACTANCE
                            'Reactance
                            X = (Zo * Z).Imaginary
                            AddPoint2Series(X, i)
                        Case Chart1DisOpt.RESISTANCE
                            'Resistance
                            r = (Zo * Z).Real
                            AddPoint2Series(r, i)
                        Case Chart1DisOpt.IMPEDANCE
                            'Z
                            Z = Zo * Z
                            AddPoint2Series(Z.Magnitude, i)
                        Case Chart1DisOpt.SWR
                            'SWR
                            SWR = (1 + Gamma.Magnitude) / (1 - Gamma.Magnitude)
                            SWR = Math.Abs(SWR)
                            AddPoint2Series(SWR, i)

                        Case Else
                    End Select
                Else
                    Chart1.Series("Series1").Points.AddY(0)
                    Chart1.Series("Series1").Points(i).IsEmpty = True
                End If
                ' The label spans i + 0.5 to i + 1.5, which centres it on point i, plotted at X =
                ' i + 1.
                If i Mod XAxisInterval = 0 Then
                    Chart1.ChartAreas(0).AxisX.CustomLabels.Add(i + 0.5, i + 1.5,
                    Band(b_index).FreqTable(i).Freq.ToString, 0, DataVisualization.Charting.LabelMarkStyle.None)
                End If
            Next
        End If

        ' Return loss uses a fixed -50 to 10 dB axis with labels every 10 dB (-50, -40, ..., 10).
        ' The other quantities go back to automatic scaling by setting NaN.
        If Chart1DisplayOption = Chart1DisOpt.RETURN_LOSS Then
            Chart1.ChartAreas(0).AxisY.Maximum = 10
            Chart1.ChartAreas(0).AxisY.MajorGrid.Interval = 10
            Chart1.ChartAreas(0).AxisY.MajorTickMark.Interval = 10
            Chart1.ChartAreas(0).AxisY.Minimum = -50
            With Chart1.ChartAreas(0)
                For RL = .AxisY.Minimum To .AxisY.Maximum Step .AxisY.MajorGrid.Interval
                    .AxisY.CustomLabels.Add(RL - 0.5, RL + 0.5, RL.ToString, 0, DataVisualization.Charting.LabelMarkStyle.None)
                Next
            End With

        Else
            Chart1.ChartAreas(0).AxisY.Maximum = Double.NaN
            Chart1.ChartAreas(0).AxisY.MajorGrid.Interval = Double.NaN
            Chart1.ChartAreas(0).AxisY.MajorTickMark.Interval = Double.NaN
            Chart1.ChartAreas(0).AxisY.Minimum = Double.NaN
            Chart1.ChartAreas(0).AxisY.CustomLabels.Clear()

            If Chart1DisplayOption = Chart1DisOpt.SWR Then
                Chart1.ChartAreas(0).AxisY.IsLogarithmic = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' pointIndex must equal the index the new point receives, i.e. the current count;
    ''' Update_Chart1_Series adds exactly one point per loop pass to keep this true. Infinite or NaN
    ''' values are stored as empty points so that later indexes stay aligned.
    ''' </summary>
    Private Sub AddPoint2Series(ByVal Y As Double, ByVal pointIndex As Integer)
        If Double.IsInfinity(Y) Or Not IsNumeric(Y) Or Double.IsNaN(Y) Then
            Chart1.Series("Series1").Points.AddY(0)
            Chart1.Series("Series1").Points(pointIndex).IsEmpty = True
        Else
            Chart1.Series("Series1").Points.AddY(Y)
        End If
    End Sub

    ''' <summary>
    ''' Each repaint, including one for new data, puts the cursors back on the point under the last
    ''' mouse position.
    ''' </summary>
    Private Sub Chart1_PostPaint(sender As Object, e As DataVisualization.Charting.ChartPaintEventArgs) Handles Chart1.PostPaint
        Update_Chart1_Info(Chart1MouseX, Chart1MouseY, Chart1_x_val)
    End Sub
#End Region

#Region "Update Chart 2"

    ''' <summary>
    ''' Paints Chart2 by hand: a frame, then a grid of diameter CircSize, 80% of the width, centred
    ''' in the control (a width of 500 gives 400). Over it come the sweep trace, a red crosshair at
    ''' the scrollbar's point and that point's readout. Points are placed with Cal_RotateXY, using
    ''' the magnitude as a fraction of the grid radius R and the phase as a counter-clockwise angle.
    ''' Exceptions while painting are swallowed, leaving whatever was already drawn.
    ''' </summary>
    Private Sub Chart2_Paint(sender As Object, e As PaintEventArgs) Handles Chart2.Paint
        Try

            Dim TopLeftPoint As Point
            Dim CenterPoint As Point
            Dim FarPts As Point
            Dim CircSize As Integer
            Dim TextBoxFont As Font


            e.Graphics.DrawRectangle(Pens.Black, 0, 0, Chart2.Size.Width - 1, Chart2.Size.Height - 1)
            TextBoxFont = New System.Drawing.Font("Arial", 10, FontStyle.Bold)


            CenterPoint.X = Chart2.Size.Width / 2
            CenterPoint.Y = Chart2.Size.Height / 2
            CircSize = Chart2.Size.Width / 100 * 80

            TopLeftPoint.X = (Chart2.Size.Width - CircSize) / 2
            TopLeftPoint.Y = (Chart2.Size.Height - CircSize) / 2
            Dim R_LeftPts_X As Integer = CenterPoint.X - CircSize / 2
            Dim R_LeftPts_Y As Integer = CenterPoint.Y
            Dim R_RightPts_X As Integer = CenterPoint.X + CircSize / 2
            Dim R_RightPts_Y As Integer = CenterPoint.Y
            Dim X_TopPts_X As Integer = CenterPoint.X
            Dim X_TopPts_Y As Integer = CenterPoint.Y - CircSize / 2
            Dim X_BottomPts_X As Integer = CenterPoint.X
            Dim X_BottomPts_Y As Integer = CenterPoint.Y + CircSize / 2
            Dim R As Double = ((Chart2.Size.Width / 100 * 80) / 2)

            e.Graphics.DrawLine(Pens.Black, R_LeftPts_X, R_LeftPts_Y, R_RightPts_X, R_RightPts_Y)
            Select Case Chart2DisplayOption
                Case Chart2DisOpt.R_JX

                    Dim Magnify As Double
                    Magnify = 1
                    ' Constant-resistance circles with diameters 1, 5/6, 4/6 ... of CircSize. Each
                    ' is shifted right by half of its shrink, so all touch the outer circle at its
                    ' rightmost point.
                    While (Magnify >= 0)
                        FarPts.X = CenterPoint.X + CircSize / 2 * (1 - Magnify)
                        FarPts.Y = CenterPoint.Y
                        DrawCircleByCenter(e, FarPts, CInt(CircSize * Magnify))
                        Magnify -= 1 / 6
                    End While

                    ' Label anchors: 0 and 6 are the right and left ends of the real axis, 1 to 5
                    ' the lower arc ends and 7 to 11 the upper arc ends.
                    Dim TopPtsAry(12) As Point
                    TopPtsAry(0).X = CenterPoint.X + R
                    TopPtsAry(0).Y = CenterPoint.Y
                    TopPtsAry(6).X = CenterPoint.X - R
                    TopPtsAry(6).Y = CenterPoint.Y
                    'Bottom Arc
                    Dim TmpArcCent As New Point
                    Dim TmpArcSize As Integer
                    Dim ArcAng As Integer
                    ' Reactance arcs are centred on the vertical line through the right edge, one
                    ' radius above or below the axis. Arcs of radius R/4, R/2, R, 2R and 4R mark
                    ' 4, 2, 1, 0.5 and 0.25 times Zo, i.e. 200, 100, 50, 25 and 12.5 Ω, matching
                    ' the labels.
                    TmpArcCent.X = CenterPoint.X + CircSize / 2
                    TmpArcSize = CircSize * 1 / 4
                    TmpArcCent.Y = CenterPoint.Y - TmpArcSize / 2
                    ' CalArcAngle gives the sweep that keeps the arc inside the outer circle. The
                    ' upper arc starts at 90°, which points down in GDI's clockwise angles, and
                    ' the lower arc is mirrored so that it ends at 270°.
                    ArcAng = CalArcAngle(CInt(R), CenterPoint, TmpArcSize / 2, TmpArcCent)
                    ' The label anchor is the arc's far end, at 270 - ArcAng in Cal_RotateXY's
                    ' counter-clockwise angles. For the radius-R arc ArcAng is 90, so the anchor
                    ' is at 180°, the top of the outer circle.
                    Cal_RotateXY(1, 270 - ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(11))
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 90, ArcAng)

                    TmpArcCent.Y = CenterPoint.Y + CircSize * 1 / 8
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 270 - ArcAng, ArcAng)
                    Cal_RotateXY(1, 90 + ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(1))

                    TmpArcSize = CircSize * 1 / 2
                    TmpArcCent.Y = CenterPoint.Y - TmpArcSize / 2
                    ArcAng = CalArcAngle(CInt(R), CenterPoint, TmpArcSize / 2, TmpArcCent)
                    Cal_RotateXY(1, 270 - ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(10))
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 90, ArcAng)

                    TmpArcCent.Y = CenterPoint.Y + CircSize * 1 / 4
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 270 - ArcAng, ArcAng)
                    Cal_RotateXY(1, 90 + ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(2))

                    TmpArcSize = CircSize
                    TmpArcCent.Y = CenterPoint.Y - TmpArcSize / 2
                    ArcAng = CalArcAngle(CInt(R), CenterPoint, TmpArcSize / 2, TmpArcCent)
                    Cal_RotateXY(1, 270 - ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(9))
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 90, ArcAng)

                    TmpArcCent.Y = CenterPoint.Y + CircSize * 1 / 2
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 270 - ArcAng, ArcAng)
                    Cal_RotateXY(1, 90 + ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(3))

                    TmpArcSize = CircSize * 2
                    TmpArcCent.Y = CenterPoint.Y - TmpArcSize / 2
                    ArcAng = CalArcAngle(CInt(R), CenterPoint, TmpArcSize / 2, TmpArcCent)
                    Cal_RotateXY(1, 270 - ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(8))
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 90, ArcAng)

                    TmpArcCent.Y = CenterPoint.Y + CircSize
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 270 - ArcAng, ArcAng)
                    Cal_RotateXY(1, 90 + ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(4))

                    TmpArcSize = CircSize * 4
                    TmpArcCent.Y = CenterPoint.Y - TmpArcSize / 2
                    ArcAng = CalArcAngle(CInt(R), CenterPoint, TmpArcSize / 2, TmpArcCent)
                    Cal_RotateXY(1, 270 - ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(7))
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 90, ArcAng)

                    TmpArcCent.Y = CenterPoint.Y + CircSize * 2
                    DrawArcByCenter(e, TmpArcCent, TmpArcSize, 270 - ArcAng, ArcAng)
                    Cal_RotateXY(1, 90 + ArcAng, TmpArcSize / 2, TmpArcCent, TopPtsAry(5))

                    'Label
                    e.Graphics.DrawString("j inf.", TextBoxFont, Brushes.Black, CSng(TopPtsAry(0).X + 5), CSng(TopPtsAry(0).Y - 10))
                    e.Graphics.DrawString("-j200", TextBoxFont, Brushes.Black, CSng(TopPtsAry(1).X), CSng(TopPtsAry(1).Y))
                    e.Graphics.DrawString("-j100", TextBoxFont, Brushes.Black, CSng(TopPtsAry(2).X), CSng(TopPtsAry(2).Y))
                    e.Graphics.DrawString("-j50", TextBoxFont, Brushes.Black, CSng(TopPtsAry(3).X - 13), CSng(TopPtsAry(3).Y + 5))
                    e.Graphics.DrawString("-j25", TextBoxFont, Brushes.Black, CSng(TopPtsAry(4).X - 21), CSng(TopPtsAry(4).Y + 5))
                    e.Graphics.DrawString("-j12.5", TextBoxFont, Brushes.Black, CSng(TopPtsAry(5).X - 36), CSng(TopPtsAry(5).Y + 5))

                    e.Graphics.DrawString("j0", TextBoxFont, Brushes.Black, CSng(TopPtsAry(6).X - 18), CSng(TopPtsAry(6).Y - 10))
                    e.Graphics.DrawString("j12.5", TextBoxFont, Brushes.Black, CSng(TopPtsAry(7).X - 33), CSng(TopPtsAry(7).Y - 17))
                    e.Graphics.DrawString("j25", TextBoxFont, Brushes.Black, CSng(TopPtsAry(8).X - 14), CSng(TopPtsAry(8).Y - 20))
                    e.Graphics.DrawString("j50", TextBoxFont, Brushes.Black, CSng(TopPtsAry(9).X - 8), CSng(TopPtsAry(9).Y - 20))
                    e.Graphics.DrawString("j100", TextBoxFont, Brushes.Black, CSng(TopPtsAry(10).X + 7), CSng(TopPtsAry(10).Y - 16))
                    e.Graphics.DrawString("j200", TextBoxFont, Brushes.Black, CSng(TopPtsAry(11).X + 10), CSng(TopPtsAry(11).Y - 10))
                Case Chart2DisOpt.S11
                    ' Polar grid: axes, magnitude circles at 0.2 steps of the radius, and spokes
                    ' every 30°; the four quarter directions are covered by the axes.
                    e.Graphics.DrawLine(Pens.Black, X_TopPts_X, X_TopPts_Y, X_BottomPts_X, X_BottomPts_Y)


                    e.Graphics.DrawEllipse(Pens.Black, TopLeftPoint.X, TopLeftPoint.Y, CircSize, CircSize)
                    DrawCircleByCenter(e, CenterPoint, CircSize)

                    DrawCircleByCenter(e, CenterPoint, CInt(CircSize * 0.8))
                    DrawCircleByCenter(e, CenterPoint, CInt(CircSize * 0.6))
                    DrawCircleByCenter(e, CenterPoint, CInt(CircSize * 0.4))
                    DrawCircleByCenter(e, CenterPoint, CInt(CircSize * 0.2))


                    DrawRotateLine(e, 30, CenterPoint, CInt(R))
                    DrawRotateLine(e, 60, CenterPoint, CInt(R))

                    DrawRotateLine(e, 120, CenterPoint, CInt(R))
                    DrawRotateLine(e, 150, CenterPoint, CInt(R))

                    DrawRotateLine(e, 210, CenterPoint, CInt(R))
                    DrawRotateLine(e, 240, CenterPoint, CInt(R))


                    DrawRotateLine(e, 300, CenterPoint, CInt(R))
                    DrawRotateLine(e, 330, CenterPoint, CInt(R))

                    ' Labels run clockwise on screen from the right. DrawCircleText adds the sine
                    ' to Y, so 30° lands below the axis and is labelled -30. This matches
                    ' Cal_RotateXY, which places negative phases below the axis.
                    Dim AngleLabel() As String = New String() {"0", "-30", "-60", "-90", "-120", "-150", "180", "150", "120", "90", "60", "30"}

                    For index = 0 To 330 Step 30
                        ' The text origin is shifted by (-10, -6) and pushed 20 px outside the
                        ' circle, so the labels sit beside the rim.
                        DrawCircleText(e, index, CenterPoint.X - 10, CenterPoint.Y - 6, CInt(R + 20), AngleLabel(index / 30))
                    Next

                    For index2 As Double = 0 To 1 Step 0.2
                        DrawYAxesText(e, CenterPoint.X, CenterPoint.Y, CInt(R * index2), index2.ToString)
                    Next

            End Select
            TextBoxFont.Dispose()


            ' The trace is drawn only when series "Caled" holds at least FreqTableLength points.
            If (Chart2.Series("Caled").Points.Count >= FreqTableLength) Then
                Dim pts As New List(Of Point)
                Dim CoordResult As New Point
                Dim ZrVal As Double
                Dim ZpVal As Double

                ' Keeps the selected index inside the series when the table has shrunk.
                If HScrollBar3.Value >= Chart2.Series("Caled").Points.Count Then
                    HScrollBar3.Value = Chart2.Series("Caled").Points.Count - 1
                End If
                ZrVal = Chart2.Series("Caled").Points(HScrollBar3.Value).YValues(0)
                ZpVal = Chart2.Series("Caled").Points(HScrollBar3.Value).XValue
                Cal_RotateXY(ZrVal, ZpVal, CInt(R), CenterPoint, CoordResult)

                e.Graphics.DrawLine(Pens.Red, 0, CoordResult.Y, Chart2.Size.Width, CoordResult.Y)
                e.Graphics.DrawLine(Pens.Red, CoordResult.X, 0, CoordResult.X, Chart2.Size.Height)

                ' Two or more points are joined into a blue polyline, skipping empty placeholders;
                ' a single point is drawn as a 3-pixel dot.
                If FreqTableLength > 1 Then
                    Dim i As Integer
                    For i = 0 To FreqTableLength - 1
                        ZrVal = Chart2.Series("Caled").Points(i).YValues(0)
                        ZpVal = Chart2.Series("Caled").Points(i).XValue
                        Cal_RotateXY(ZrVal, ZpVal, CInt(R), CenterPoint, CoordResult)
                        If Not Chart2.Series("Caled").Points(i).IsEmpty Then
                            pts.Add(New Point(CoordResult.X, CoordResult.Y))
                        End If
                    Next
                    e.Graphics.DrawLines(Pens.Blue, pts.ToArray())
                Else
                    ZrVal = Chart2.Series("Caled").Points(0).YValues(0)
                    ZpVal = Chart2.Series("Caled").Points(0).XValue
                    Cal_RotateXY(ZrVal, ZpVal, CInt(R), CenterPoint, CoordResult)
                    e.Graphics.FillEllipse(Brushes.Blue, CoordResult.X, CoordResult.Y, 3, 3)
                End If
                Dim CurFreq As Double
                Dim ZrVal3 As Double
                Dim ZpVal3 As Double
                Dim AddInfo As String

                ' The readout frequency comes from the band table at the same index as the
                ' selected series point.
                CurFreq = Band(b_index).FreqTable(HScrollBar3.Value).Freq

                Select Case True
                    Case MHz_rdBtn.Checked
                        CurFreq /= 1000
                        Label12.Text = "Freq:  " & CurFreq.ToString & "MHz"
                    Case KHz_rdBtn.Checked
                        Label12.Text = "Freq:  " & CurFreq.ToString & "KHz"
                    Case Hz_rdBtn.Checked
                        CurFreq *= 1000
                        Label12.Text = "Freq:  " & CurFreq.ToString & "Hz"
                End Select

                ZrVal3 = Chart2.Series("Caled").Points(HScrollBar3.Value).YValues(0)
                ZpVal3 = Chart2.Series("Caled").Points(HScrollBar3.Value).XValue

                Dim Gamma As System.Numerics.Complex
                Dim z As System.Numerics.Complex
                Dim RVal As Double
                Dim JX_Val As Double
                ' Same conversion as Chart1: Gamma from magnitude and degrees, then Zo × (1 +
                ' Gamma) / (1 - Gamma). The readout splits off the sign of X as " + j" or " - j",
                ' giving for example "25.00 - j10.00".
                Gamma = Complex.FromPolarCoordinates(ZrVal3, ZpVal3 * Math.PI / 180)
                z = (1 + Gamma) / (1 - Gamma)

                Select Case Chart2DisplayOption
                    Case Chart2DisOpt.R_JX
                        'R
                        RVal = (Zo * z).Real

                        JX_Val = (Zo * z).Imaginary
                        If JX_Val < 0 Then
                            AddInfo = " - j"
                        Else
                            AddInfo = " + j"
                        End If
                        JX_Val = System.Math.Abs(JX_Val)

                        Label13.Text = "R + jX ="
                        Label14.Text = RVal.ToString("#0.00") + AddInfo + JX_Val.ToString("#0.00")

                    Case Chart2DisOpt.S11
                        Label13.Text = "|S11| ="
                        Label14.Text = ZrVal3.ToString("#0.00") + " , " + ZpVal3.ToString("#0.00") + "°"


                    Case Else

                End Select


            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Converts a polar point to pixels. Rad is a fraction of Circle_R, and AngleDeg is
    ''' counter-clockwise. Screen Y grows downward, so both branches subtract the Y offset from the
    ''' centre. Example: Rad 0.5, 90°, radius 200, centre (250, 250) gives (250, 150).
    ''' </summary>
    Private Sub Cal_RotateXY(ByVal Rad As Double, ByVal AngleDeg As Double, ByVal Circle_R As Integer, ByVal Cent As Point, ByRef pos As Point)
        pos.X = CInt(Math.Cos(AngleDeg * Math.PI / 180) * (Rad * Circle_R))
        pos.Y = CInt(Math.Sin(AngleDeg * Math.PI / 180) * (Rad * Circle_R))

        pos.X += Cent.X
        If pos.Y < 0 Then
            pos.Y = Math.Abs(pos.Y)
            pos.Y += Cent.Y
        Else
            pos.Y = Cent.Y - pos.Y
        End If
    End Sub

    ''' <summary>
    ''' Writes a magnitude label with its top-left corner Circle_R pixels above the centre, on the
    ''' vertical axis.
    ''' </summary>
    Private Sub DrawYAxesText(ByRef e As System.Windows.Forms.PaintEventArgs, CentX As Integer, CentY As Integer, Circle_R As Integer, TextVal As String)

        Dim TextBoxFont As Font

        TextBoxFont = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        e.Graphics.DrawString(TextVal, TextBoxFont, Brushes.Black, CSng(CentX), CSng(CentY - Circle_R))
        TextBoxFont.Dispose()
    End Sub

    ''' <summary>
    ''' Places text Circle_R pixels from the given point at a screen angle, which runs clockwise
    ''' because Y is added. Each call creates and disposes its own font.
    ''' </summary>
    Private Sub DrawCircleText(ByRef e As System.Windows.Forms.PaintEventArgs, Ang As Integer, CentX As Integer, CentY As Integer, Circle_R As Integer, TextVal As String)
        Dim TextX As Integer
        Dim TextY As Integer
        Dim TextBoxFont As Font

        TextX = Math.Cos(Ang * Math.PI / 180) * Circle_R
        TextY = Math.Sin(Ang * Math.PI / 180) * Circle_R

        TextX += CentX
        TextY += CentY

        TextBoxFont = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        e.Graphics.DrawString(TextVal, TextBoxFont, Brushes.Black, CSng(TextX), CSng(TextY))
        TextBoxFont.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a spoke from the centre at a clockwise screen angle.
    ''' </summary>
    Private Sub DrawRotateLine(ByRef e As System.Windows.Forms.PaintEventArgs, Ang As Integer, Center As Point, Circle_R As Integer)
        Dim LinePtX As Integer
        Dim LinePtY As Integer
        LinePtX = Math.Cos(Ang * Math.PI / 180) * Circle_R
        LinePtY = Math.Sin(Ang * Math.PI / 180) * Circle_R

        LinePtX += Center.X
        LinePtY += Center.Y

        e.Graphics.DrawLine(Pens.Black, LinePtX, LinePtY, Center.X, Center.Y)
    End Sub

    ''' <summary>
    ''' Turns a centre and a diameter into GDI's bounding box for DrawEllipse.
    ''' </summary>
    Private Sub DrawCircleByCenter(ByRef e As System.Windows.Forms.PaintEventArgs, Center As Point, Size As Integer)
        Dim tmpLeftX As Integer
        Dim tmpUpY As Integer

        tmpLeftX = CInt(Center.X - Size / 2)
        tmpUpY = CInt(Center.Y - Size / 2)
        e.Graphics.DrawEllipse(Pens.Black, tmpLeftX, tmpUpY, Size, Size)
    End Sub
    ''' <summary>
    ''' Draws part of the circle of diameter CircleSize centred on arcCenter; angles are in degrees,
    ''' clockwise from the positive X axis as GDI measures them.
    ''' </summary>
    Private Sub DrawArcByCenter(ByRef e As System.Windows.Forms.PaintEventArgs, arcCenter As Point, CircleSize As Integer, startAng As Integer, sweepAng As Integer)
        Dim tmpLeftX As Integer
        Dim tmpUpY As Integer
        tmpLeftX = CInt(arcCenter.X - CircleSize / 2)
        tmpUpY = CInt(arcCenter.Y - CircleSize / 2)
        e.Graphics.DrawArc(Pens.Black, tmpLeftX, tmpUpY, CircleSize, CircleSize, startAng, sweepAng)
    End Sub
    ''' <summary>
    ''' Sweep angle, in whole degrees, for an arc of radius arcR centred at arcCenter that stays
    ''' inside the circle of radius circleR. By the law of cosines, opAngle is the angle at the arc
    ''' centre between the line to the circle centre and an intersection point; doubling it gives
    ''' the sweep. Example: arcR = R with its centre R right and R up from the circle centre gives
    ''' distance R√2 and cos = 2R² / (2√2 R²) ≈ 0.707, so 45°, doubled to 90.
    ''' </summary>
    Public Function CalArcAngle(circleR As Integer, circleCenter As Point, arcR As Integer, arcCenter As Point) As Integer
        Dim disX As Double
        Dim disY As Double
        Dim disArcToCenter As Double
        Dim opAngle As Double
        Dim PartialAngle As Double

        disX = Math.Abs(CDbl(arcCenter.X - circleCenter.X))
        disY = Math.Abs(CDbl(arcCenter.Y - circleCenter.Y))
        disArcToCenter = Math.Sqrt(disX ^ 2 + disY ^ 2)
        opAngle = Math.Acos((disArcToCenter ^ 2 + arcR ^ 2 - circleR ^ 2) / (2 * disArcToCenter * arcR))
        PartialAngle = opAngle * 180 / Math.PI * 2
        Return CInt(Int(PartialAngle))
    End Function

    ''' <summary>
    ''' In S11 mode draws two 2-pixel strokes forming an angle sign at a fixed spot in the label.
    ''' </summary>
    Private Sub Label13_Paint(sender As Object, e As PaintEventArgs) Handles Label13.Paint
        Dim pen = New Pen(Color.Black, 2)
        Dim TX As Integer
        Dim TY As Integer
        If Chart2DisplayOption = Chart2DisOpt.S11 Then

            TX = 35
            TY = 24
            e.Graphics.DrawLine(pen, TX + 10, TY + 0, TX + 0, TY + 10)
            e.Graphics.DrawLine(pen, TX + 0, TY + 10, TX + 10, TY + 10)
        End If
        pen.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the selected tab index from any thread, invoking onto the UI thread when needed.
    ''' </summary>
    Private Function CheckTabControl1SelectedIndex() As Integer

        If TabControl1.InvokeRequired Then
            Return CInt(TabControl1.Invoke(New InvokerCheckTabControl1SelectedIndex(AddressOf CheckTabControl1SelectedIndex)))
        Else
            Return TabControl1.SelectedIndex
        End If
    End Function
    Private Delegate Function InvokerCheckTabControl1SelectedIndex() As Integer
#End Region

#Region "Function"
    Private Function ChkValidInput(txt As String) As Boolean

        'This function check Invalid Input
        'Screen out blanks,symbols or text input

        If txt = "" Then Return False

        If Not (IsNumeric(txt)) Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Accepts the list text only when it is numeric and between 3 and 100. A new value is stored,
    ''' its item is selected and True is returned. Anything else, including an unchanged value,
    ''' rewrites the text with the current count, so invalid typing is reverted.
    ''' </summary>
    Private Function UpdatedudPointList() As Boolean
        'Return True If points changed
        If ChkValidInput(dudPointList.Text) Then
            Dim PointVal As Integer = CInt(dudPointList.Text)
            If PointVal >= C_Number_of_Data_Points_Min And PointVal <= C_Number_of_Data_Points Then
                If Number_of_Data_Points <> PointVal Then
                    Number_of_Data_Points = PointVal
                    For index As Integer = 0 To dudPointList.Items.Count
                        If dudPointList.Items(index) = PointVal Then
                            dudPointList.SelectedIndex = index
                            Exit For
                        End If
                    Next
                    Return True
                End If
            End If
        End If
        dudPointList.Text = Number_of_Data_Points.ToString
        Return False
    End Function
#End Region

#Region "Timer2"
    ''' <summary>
    ''' One-shot timer: turns both refresh LEDs white 200 ms after a sweep lit them, then disables
    ''' itself.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        lblLED.BackColor = Color.White
        lblLED2.BackColor = Color.White
        lblLED.Text = ""
        lblLED2.Text = ""
        Timer2.Enabled = False
    End Sub

#End Region



End Class
