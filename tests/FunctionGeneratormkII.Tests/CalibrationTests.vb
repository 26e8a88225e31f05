Imports AxMSChart20Lib

''' <summary>The two DAC calibration windows and the preset correction.</summary>
Public Class CalibrationTests

    ''' <summary>
    ''' Column and Row must both be set before Data is read, since the chart picks its cell from
    ''' them, both counting from 1; a cell the window never wrote comes back as empty text, which
    ''' CDbl cannot convert, so reading past the filled rows fails the test.
    ''' </summary>
    Private Shared Function Cell(ByVal chart As AxMSChart, ByVal column As Integer, ByVal row As Integer) As Double
        chart.Column = column
        chart.Row = row
        Return CDbl(chart.Data)
    End Function

    ' The two calibration windows name their controls alike.
    Private Shared Function Chart(ByVal window As Form, ByVal name As String) As AxMSChart
        ' Looking charts up by name in the window's Controls collection lets AssertZeroed take
        ' either calibration window as a plain Form.
        Return CType(window.Controls(name), AxMSChart)
    End Function

    ''' <summary>
    ''' Reads the boxes in the same order Calibrate fills them, so the result compares directly with
    ''' the voltage arrays handed to Calibrate.
    ''' </summary>
    Private Shared Function Voltages(ByVal window As Form) As String()
        Return {"v3b", "v2b", "v1b", "v0b"}.Select(Function(name) window.Controls(name).Text).ToArray()
    End Function

    ''' <summary>Enters the four voltages and presses Calibration, then Save Calibration if asked.</summary>
    Private Shared Sub Calibrate(ByVal window As Form, ByVal values As String(), Optional ByVal save As Boolean = False)
        ' The arrays run from the top voltage down: the first value goes to v3b and the last, 0 in
        ' both arrays below, to v0b.
        window.Controls("v3b").Text = values(0)
        window.Controls("v2b").Text = values(1)
        window.Controls("v1b").Text = values(2)
        window.Controls("v0b").Text = values(3)
        CType(window.Controls("Button1"), Button).PerformClick()
        If save Then CType(window.Controls("Button2"), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' All 256 rows of both Chart1 columns and of Chart2's first column must read 0 before any
    ''' calibration; through Cell, an empty row fails as well as a non-zero one.
    ''' </summary>
    Private Shared Sub AssertZeroed(ByVal window As Form)
        For row As Integer = 1 To 256
            Assert.Equal({0.0, 0.0, 0.0}, {Cell(Chart(window, "Chart1"), 1, row), Cell(Chart(window, "Chart1"), 2, row), Cell(Chart(window, "Chart2"), 1, row)})
        Next
    End Sub

    ReadOnly polynomialVoltages As String() = {"5", "1.2", "0.02", "0"}
    ReadOnly linearVoltages As String() = {"5.1", "2.6", "1.28", "0"}

    <Fact>
    Public Sub PolynomialCalibrationFitsSavesLoadsAndRefusesALinearFile()
        Dim polynomial As String = Path("DAC Calibration Files/fit.dcf")
        Dim linear As String = Path("DAC Calibration Files/fit-linear.dcf")
        ' The prompts are listed in the order the test raises them, two Save and two Please Select
        ' a File, each followed by the path to give it.
        Using dialogs As New Dialogs("Save", "=" + polynomial, "Save", "=" + linear, "Please Select a File", "=" + polynomial, "Please Select a File", "=" + linear)
            ' False writes ids other than the device's, so the calibration windows are worked
            ' without a connected device.
            Dim form As frmUSB = Start(False)
            form.PolynomialToolStripMenuItem.PerformClick()
            Assert.True(Forms.dac_calibration.Visible)
            AssertZeroed(Forms.dac_calibration)
            Calibrate(Forms.dac_calibration, polynomialVoltages, True)
            Assert.True(dialogs.Saw("A suitable profile has been estimated"))
            ' 5.46178 is a·255² + b·255 = 0.36178 + 5.1, with the a and b worked out in
            ' PolynomialFileCorrectsAllTwelvePresets; column 2 reaches exactly the 5 entered in
            ' v3b at the same row.
            Assert.Equal(5.46178, Cell(Forms.dac_calibration.Chart1, 1, 255), 5)
            Assert.Equal(5.0, Cell(Forms.dac_calibration.Chart1, 2, 255), 9)
            Assert.Equal(11.5446, Cell(Forms.dac_calibration.Chart2, 1, 256), 4)
            Dim written As String() = IO.File.ReadAllLines(polynomial)
            Assert.Equal(38, written.Length)
            Assert.Equal("1", written(0))
            Assert.Equal(polynomialVoltages, written.Skip(34))
            Forms.dac_calibration.Close()

            ' Saving a linear file here gives the second load below a file of the other kind to
            ' refuse.
            form.LinearInterpolationToolStripMenuItem.PerformClick()
            Calibrate(Forms.DAC_Calibration_Linear, linearVoltages, True)
            Forms.DAC_Calibration_Linear.Close()

            form.PolynomialToolStripMenuItem.PerformClick()
            ' Close disposes the window and My.Forms hands out a new one, so the voltages and
            ' chart checked next come from the loaded file.
            Forms.dac_calibration.Button3.PerformClick()
            Assert.Equal(polynomialVoltages, Voltages(Forms.dac_calibration))
            Assert.Equal(5.46178, Cell(Forms.dac_calibration.Chart1, 1, 255), 5)
            Forms.dac_calibration.Button3.PerformClick()
            ' The wrong kind of file is refused with a message, and the voltages already loaded
            ' stay as they were.
            Assert.True(dialogs.Saw("Incorrect calibration file opened"))
            Assert.Equal(polynomialVoltages, Voltages(Forms.dac_calibration))
            Forms.dac_calibration.Close()
            ' The main window is hidden rather than closed, since closing it ends the process with
            ' End, which ChildProgram covers in a child process.
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub LinearCalibrationInterpolatesSavesLoadsAndRefusesAPolynomialFile()
        Dim linear As String = Path("DAC Calibration Files/lines.dcf")
        Dim polynomial As String = Path("DAC Calibration Files/lines-polynomial.dcf")
        Using dialogs As New Dialogs("Save", "=" + linear, "Save", "=" + polynomial, "Please Select a File", "=" + linear, "Please Select a File", "=" + polynomial)
            Dim form As frmUSB = Start(False)
            form.LinearInterpolationToolStripMenuItem.PerformClick()
            Assert.True(Forms.DAC_Calibration_Linear.Visible)
            AssertZeroed(Forms.DAC_Calibration_Linear)
            Calibrate(Forms.DAC_Calibration_Linear, linearVoltages, True)
            Dim lines As AxMSChart = Forms.DAC_Calibration_Linear.Chart1
            ' 5.080078 is 5.1 × 255 / 256, checked to six places.
            Assert.Equal(5.080078, Cell(lines, 2, 256), 6)
            ' The three non-zero voltages entered land exactly at rows 65, 129 and 256 of column
            ' 1; rounding to nine places drops floating-point noise.
            Assert.Equal({1.28, 2.6, 5.1}, {Cell(lines, 1, 65), Cell(lines, 1, 129), Cell(lines, 1, 256)}.Select(Function(v) Math.Round(v, 9)))
            Dim written As String() = IO.File.ReadAllLines(linear)
            Assert.Equal(14, written.Length)
            Assert.Equal("2", written(0))
            Assert.Equal(linearVoltages, written.Skip(1).Take(4))
            Forms.DAC_Calibration_Linear.Close()

            form.PolynomialToolStripMenuItem.PerformClick()
            Calibrate(Forms.dac_calibration, polynomialVoltages, True)
            Forms.dac_calibration.Close()

            form.LinearInterpolationToolStripMenuItem.PerformClick()
            Forms.DAC_Calibration_Linear.Button3.PerformClick()
            Assert.Equal(linearVoltages, Voltages(Forms.DAC_Calibration_Linear))
            Assert.Equal(5.080078, Cell(Forms.DAC_Calibration_Linear.Chart1, 2, 256), 6)
            Forms.DAC_Calibration_Linear.Button3.PerformClick()
            Assert.True(dialogs.Saw("Incorrect calibration file opened"))
            Assert.Equal(linearVoltages, Voltages(Forms.DAC_Calibration_Linear))
            Forms.DAC_Calibration_Linear.Close()
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub EmptyVoltageBoxesCountAsZero()
        Using dialogs As New Dialogs()
            Dim form As frmUSB = Start(False)
            form.PolynomialToolStripMenuItem.PerformClick()
            Calibrate(Forms.dac_calibration, {"", "", "", ""})
            ' Four empty boxes act as four zeros, for which no polynomial is found, and the chart
            ' keeps its zeros.
            Assert.True(dialogs.Saw("A suitable profile has not been determined"))
            Assert.Equal(0.0, Cell(Forms.dac_calibration.Chart1, 1, 255))
            Forms.dac_calibration.Close()

            form.LinearInterpolationToolStripMenuItem.PerformClick()
            ' An empty v0b reads as the 0 that linearVoltages gives it, so the interpolation goes
            ' ahead and Save becomes usable.
            Calibrate(Forms.DAC_Calibration_Linear, {"5.1", "2.6", "1.28", ""})
            Assert.Equal(0.0, Cell(Forms.DAC_Calibration_Linear.Chart1, 1, 1))
            Assert.True(Forms.DAC_Calibration_Linear.Button2.Enabled)
            Forms.DAC_Calibration_Linear.Close()
            form.Hide()
        End Using
    End Sub

    Private Shared ReadOnly Samples As Integer() = {0, 1, 10, 64, 100, 128, 200, 255}

    Private Shared Function Repeat(ByVal values As Integer()) As String
        ' Cycles through values to fill 64 lines joined with CRLF; with eight values, line x gets
        ' values(x Mod 8), so each value appears eight times.
        Return Lines(Enumerable.Range(0, 64).Select(Function(x) values(x Mod values.Length)))
    End Function

    <Fact>
    Public Sub PolynomialFileCorrectsAllTwelvePresets()
        Dim polynomial As String = Path("DAC Calibration Files/adjust.dcf")
        ' The same file is saved from the polynomial window and then chosen again when the adjust
        ' command asks for a file.
        Using dialogs As New Dialogs("Save", "=" + polynomial, "Please Select a File", "=" + polynomial)
            Dim form As frmUSB = Start(False)
            form.PolynomialToolStripMenuItem.PerformClick()
            Calibrate(Forms.dac_calibration, polynomialVoltages, True)
            Forms.dac_calibration.Close()
            For Each box As TextBox In Boxes(form)
                box.Text = Repeat(Samples)
            Next
            form.AdjustPresetsToDACCalibrationToolStripMenuItem.PerformClick()
            Assert.True(dialogs.Saw("assumes a polynomial correction"))
            ' a = (5 - 0 - 3.95 * (1.2 - 0.02)) / 60930 and b = 0.02; a sample v becomes
            ' (b - Sqrt(b^2 - 4 * a * 5 * v / 255)) / (2 * a): 255 gives 270.33, 128 gives 130.21.
            For Each box As TextBox In Boxes(form)
                ' Results are rounded to the nearest whole number: by the formula above 10 gives
                ' 9.83 and 100 gives 100.87, stored as 10 and 101, and corrected values may pass
                ' 255.
                Assert.Equal(Repeat({0, 1, 10, 64, 101, 130, 208, 270}), box.Text)
            Next
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub LinearFileCorrectsAllTwelvePresets()
        Dim linear As String = Path("DAC Calibration Files/adjust-linear.dcf")
        Using dialogs As New Dialogs("Save", "=" + linear, "Please Select a File", "=" + linear)
            Dim form As frmUSB = Start(False)
            form.LinearInterpolationToolStripMenuItem.PerformClick()
            Calibrate(Forms.DAC_Calibration_Linear, linearVoltages, True)
            Forms.DAC_Calibration_Linear.Close()
            For Each box As TextBox In Boxes(form)
                ' The samples straddle the segment ends at 64 and between 126 and 127.
                box.Text = Repeat({0, 10, 64, 100, 126, 127, 200, 255})
            Next
            form.AdjustPresetsToDACCalibrationToolStripMenuItem.PerformClick()
            Assert.True(dialogs.Saw("assumes a linear interpolation correction"))
            ' Up to 64: |((5.1 - v) / 255 - 0) / 0.02|, so 64 gives 11.55; from 127: |((5.1 - v) / 255 -
            ' 0.0803) / 0.019685|, so 255 gives 53.86.
            For Each box As TextBox In Boxes(form)
                ' 0 gives |(5.1 / 255) / 0.02| = 1, so even zero is raised to 1; 100 and 126
                ' follow a middle segment, and the jump from 21 to 28 between 126 and 127 is where
                ' the last segment begins.
                Assert.Equal(Repeat({1, 1, 12, 16, 21, 28, 43, 54}), box.Text)
            Next
            form.Hide()
        End Using
    End Sub

End Class
