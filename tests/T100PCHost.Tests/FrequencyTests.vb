''' <summary>
''' Drives the main form's frequency controls and checks the four Boxes values (start, stop, centre,
''' span) and the entries Table returns in kHz. A start/stop pair (TextBox5, TextBox6) or a
''' centre/span pair (TextBox8, TextBox9) takes effect when the second box is entered. Radio buttons
''' choose the band and the display unit.
''' </summary>
Public Class FrequencyTests
    <Fact>
    Public Sub Job3_BandButtonsSwitchLimitsAndKeepEachBandsLastEntry()
        Using form = OpenForm()
            form.TextBox5.Text = "140"
            Enter(form.TextBox6, "150")
            form.RadioButton4.Checked = True
            Assert.Equal({"400", "470", "435", "70"}, Boxes(form))
            Assert.Equal(400000, Table(form).First())
            Assert.Equal(470000, Table(form).Last())
            form.RadioButton3.Checked = True
            ' Returning to VHF restores the 140 to 150 entered earlier, not the 100 to 170
            ' defaults.
            Assert.Equal({"140", "150", "145", "10"}, Boxes(form))
            Assert.Equal(140000, Table(form).First())
        End Using
    End Sub

    <Fact>
    Public Sub Job4_StartStopEntryRebuildsTheTableUpToStop()
        Using form = OpenForm()
            EnterPoints(form, "3")
            form.TextBox5.Text = "145.000"
            Enter(form.TextBox6, "145.075")
            ' Three points over 75 kHz give 145050 as the middle entry, while the centre box shows
            ' 145.0375 rounded to 145.038.
            Assert.Equal({145000, 145050, 145075}, Table(form))
            Assert.Equal({"145", "145.075", "145.038", "0.075"}, Boxes(form))
        End Using
    End Sub

    <Fact>
    Public Sub StartStopEntriesAreSnappedTo25KHzOrDiscarded()
        Using form = OpenForm()
            form.TextBox5.Text = "145.06"
            Enter(form.TextBox6, "145.0625")
            ' 145.06 lies 60 kHz above 145 and snaps down to 145.05, while 145.0625 lies 62.5 kHz
            ' above and snaps up to 145.075.
            Assert.Equal({"145.05", "145.075"}, Boxes(form).Take(2))
            ' Each pair is below the 100 MHz edge, above 170, reversed, not a number, or empty,
            ' and must leave the last accepted pair unchanged.
            For Each discarded In {({"99.975", "150"}), ({"150", "170.025"}), ({"150", "140"}), ({"abc", "150"}), ({"", "150"})}
                form.TextBox5.Text = discarded(0)
                Enter(form.TextBox6, discarded(1))
                Assert.Equal({"145.05", "145.075"}, Boxes(form).Take(2))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Job5_CenterSpanEntryGivesAnOddTableSymmetricAboutTheCenter()
        Using form = OpenForm()
            form.TextBox8.Text = "135"
            Enter(form.TextBox9, "7")
            Dim entries = Table(form)
            ' The 7 MHz span becomes 92 steps of 75 kHz (6.9 MHz), so there are 93 entries with
            ' 135000 at index 46.
            Assert.Equal(93, entries.Length)
            Assert.Equal(135000, entries(46))
            Assert.Equal({131550, 138450}, {entries.First(), entries.Last()})
            Assert.Equal({"131.55", "138.45", "135", "6.9"}, Boxes(form))
        End Using
    End Sub

    <Fact>
    Public Sub SpanIsLimitedByTheNearerBandEdgeAndANegativeSpanDiscarded()
        Using form = OpenForm()
            form.TextBox8.Text = "160"
            Enter(form.TextBox9, "40")
            ' Centre 160 lies 10 MHz from the 170 edge, so the 40 MHz span shrinks to 20.
            Assert.Equal({"150", "170", "160", "20"}, Boxes(form))
            Assert.Equal(101, Table(form).Length)
            form.TextBox8.Text = "140"
            Enter(form.TextBox9, "-1")
            Assert.Equal({"150", "170", "160", "20"}, Boxes(form))
        End Using
    End Sub

    <Fact>
    Public Sub Job6_PointCountSetsTheTableLengthAndOtherTextIsReplaced()
        Using form = OpenForm()
            EnterPoints(form, "50")
            Assert.Equal(50, Table(form).Length)
            Assert.Equal(170000, Table(form).Last())
            Assert.Equal("50", form.dudPointList.SelectedItem.ToString())
            For Each replaced In {"2", "101", "x", ""}
                EnterPoints(form, replaced)
                Assert.Equal("50", form.dudPointList.Text)
            Next
            Assert.Equal(50, Table(form).Length)
        End Using
    End Sub

    <Fact>
    Public Sub Job7_UnitButtonsShowAndReadTheBoxesInThatUnit()
        Using form = OpenForm()
            form.KHz_rdBtn.Checked = True
            Assert.Equal({"100000", "170000", "135000", "70000"}, Boxes(form))
            form.TextBox5.Text = "145000"
            Enter(form.TextBox6, "146000")
            Assert.Equal(145000, Table(form).First())
            form.MHz_rdBtn.Checked = True
            Assert.Equal({"145", "146", "145.5", "1"}, Boxes(form))
            ' Hz stays selected across the band change, so the UHF defaults appear in Hz.
            form.Hz_rdBtn.Checked = True
            form.RadioButton4.Checked = True
            Assert.Equal({"400000000", "470000000", "435000000", "70000000"}, Boxes(form))
        End Using
    End Sub
End Class
