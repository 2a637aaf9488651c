Imports System.Reflection

Public Class ChartTests
    ''' <summary>A sweep of (|Γ|, angle in degrees) at the band table's frequencies; NaN marks an entry outside the band.</summary>
    Private Shared Function SweepOf(form As T100PCHost, ParamArray gammas As (Mag As Double, Pha As Double)()) As T100PCHost.Data2ThreadStruct
        ' Entry i takes the frequency of entry i of the current band's table, so that table must
        ' hold at least as many entries as there are gammas.
        Dim sweep As New T100PCHost.Data2ThreadStruct With {.NoOfDataPt = gammas.Length, .FreqTable = New T100PCHost.FreqTableStruct(gammas.Length - 1) {}}
        For i = 0 To gammas.Length - 1
            sweep.FreqTable(i).Freq = form.Band(form.b_index).FreqTable(i).Freq
            sweep.FreqTable(i).Valid = Not Double.IsNaN(gammas(i).Mag)
            sweep.FreqTable(i).Mag = gammas(i).Mag
            sweep.FreqTable(i).Pha = gammas(i).Pha
        Next
        Return sweep
    End Function

    ''' <summary>Hands the sweep to the form as the worker does.</summary>
    Private Shared Sub Deliver(form As T100PCHost, sweep As T100PCHost.Data2ThreadStruct)
        ' UpdateChart1 is private, so it is called through reflection, and it runs on the test's
        ' own thread.
        GetType(T100PCHost).GetMethod("UpdateChart1", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {sweep})
    End Sub

    ''' <summary>The sweep plot's values to two decimals, Nothing for an empty point.</summary>
    Private Shared Function Plotted(form As T100PCHost) As Double?()
        Return form.Chart1.Series("Series1").Points.Select(Function(p) If(p.IsEmpty, Nothing, CType(Math.Round(p.YValues(0), 2), Double?))).ToArray()
    End Function

    <Fact>
    Public Sub Job9_EachViewRedrawsTheLastSweepInItsQuantity()
        Using form = OpenForm()
            ' Worked SWR = (1 + |Γ|)/(1 − |Γ|): 0.5 gives 3 at either angle. The NaN entry is
            ' invalid, |Γ| = 1 is expected as an empty point, and |Γ| = 0 gives 1.
            Deliver(form, SweepOf(form, (0.5, 0), (0.5, 90), (Double.NaN, 0), (1, 0), (0, 0)))
            Assert.Equal(New Double?() {3, 3, Nothing, Nothing, 1}, Plotted(form))
            Assert.True(form.Chart1.ChartAreas(0).AxisY.IsLogarithmic)
            form.RadioButton2.Checked = True
            Assert.Equal("Ohm", form.lblUnitLabel.Text)
            ' |Z| = 50·|(1 + Γ)/(1 − Γ)|. Γ = 0.5 gives 150, Γ = j0.5 gives 50(0.6 + j0.8) of
            ' magnitude 50, and Γ = 0 gives 50.
            Assert.Equal(New Double?() {150, 50, Nothing, Nothing, 50}, Plotted(form))
            ' These views show the resistance and then the reactance of the same Z: 150 and 0, 30
            ' and 40, then 50 and 0.
            form.RadioButton5.Checked = True
            Assert.Equal(New Double?() {150, 30, Nothing, Nothing, 50}, Plotted(form))
            form.RadioButton6.Checked = True
            Assert.Equal(New Double?() {0, 40, Nothing, Nothing, 0}, Plotted(form))
            form.RadioButton8.Checked = True
            Assert.Equal("Degree", form.lblUnitLabel.Text)
            ' The phase of Γ in degrees is expected even at |Γ| = 1, where the other quantities
            ' leave the point empty.
            Assert.Equal(New Double?() {0, 90, Nothing, 0, 0}, Plotted(form))
            form.RadioButton7.Checked = True
            Assert.Equal("dB", form.lblUnitLabel.Text)
            ' Return loss is 20·log10|Γ|, so 0.5 gives −6.02 and 1 gives 0. Only four values are
            ' expected, so no point at all is plotted for |Γ| = 0.
            Assert.Equal(New Double?() {-6.02, -6.02, Nothing, 0}, Plotted(form))
            Assert.False(form.Chart1.ChartAreas(0).AxisY.IsLogarithmic)
        End Using
    End Sub

    <Fact>
    Public Sub ReturnLossAxisRunsFromMinus50To10dB()
        Using form = OpenForm()
            form.RadioButton7.Checked = True
            Deliver(form, SweepOf(form, (0.5, 0), (0.1, 0)))
            ' Γ = 0.1 gives 20·log10 0.1 = −20 dB, and the axis stays fixed at −50..10 dB rather
            ' than following the data.
            Assert.Equal(New Double?() {-6.02, -20}, Plotted(form))
            Assert.Equal({-50.0, 10.0}, {form.Chart1.ChartAreas(0).AxisY.Minimum, form.Chart1.ChartAreas(0).AxisY.Maximum})
        End Using
    End Sub

    <Fact>
    Public Sub Job10_MouseOverAPointReadsItsFrequencyAndValue()
        Using form = OpenForm()
            Deliver(form, SweepOf(form, (0.5, 0), (0.2, 90), (0.5, 0)))
            ' The expected readout is the second point's value: for |Γ| = 0.2, SWR = 1.2/0.8 =
            ' 1.50.
            Dim x = CInt(form.Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(2))
            Raise(form.Chart1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, 100, 0))
            Assert.Equal("Freq:  100.725MHz", form.Label10.Text)
            Assert.Equal("SWR = 1.50", form.Label11.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Job11_SmithChartReadsTheScrollBarsPoint()
        Using form = OpenForm()
            EnterPoints(form, "3")
            form.TabControl1.SelectedTab = form.TabPage3
            form.HScrollBar3.Value = 1
            Deliver(form, SweepOf(form, (0.5, 0), (0.5, 90), (0.5, -90)))
            ' With the scroll bar at 1, the readout shows the second point, Γ = j0.5, whose Z =
            ' 50(0.6 + j0.8) = 30 + j40 ohm.
            PumpUntil(Function() form.Label14.Text = "30.00 + j40.00")
            Assert.Equal("R + jX =", form.Label13.Text)
            Assert.Equal("Freq:  135MHz", form.Label12.Text)
            form.RadioButton10.Checked = True
            ' The |S11| view shows the same point's Γ as its magnitude and its angle.
            PumpUntil(Function() form.Label14.Text = "0.50 , 90.00°")
            Assert.Equal("|S11| =", form.Label13.Text)
        End Using
    End Sub
End Class
