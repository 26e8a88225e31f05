''' <summary>
''' Models a DAC's output as three straight segments through four measured voltages at codes 0, 64,
''' 128 and 255, and charts that model against an ideal line rising from zero toward the top
''' voltage. A third series charts the absolute difference between the two as a percentage of the
''' top voltage. Button1 takes the voltages from the text boxes, and Button3 loads them from a .dcf
''' file and repeats the same computation; both then enable Button2, which writes the voltages and
''' segment terms to a file. All three handlers share the class-level fields, so a save holds
''' whatever the last computation produced. Save and load rely on the same line order.
''' </summary>
Public Class DAC_Calibration_Linear
    Dim v3, v2, v1, v0 As Double
    Dim i1, m1, c1, i2, m2, c2, i3, m3, c3 As Double
    ''' <summary>
    ''' Arrays are indexed by DAC code with offsets: y1 holds codes 0 to 64, y2 holds codes 65 to
    ''' 128 from index 0, y3 holds codes 129 to 256 from index 0, and err is indexed by code
    ''' directly.
    ''' </summary>
    Dim y1(65), y2(64), y3(127), y4(256), err(256) As Double
    Dim results, calibration_name As String
    Dim z As Integer
    ''' <summary>
    ''' Holds the lines of a loaded file, so a file can have at most 51 lines.
    ''' </summary>
    Dim txt(50) As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'define values for v0, v1, v2 and v3
        v3 = Val(v3b.Text)
        v2 = Val(v2b.Text)
        v1 = Val(v1b.Text)
        v0 = Val(v0b.Text)

        'equations for line segments
        i1 = v1 - v0
        ' With c1 = v0, the first segment runs from (0, v0) to (64, v1); for example, v0 = 0 and
        ' v1 = 1.28 give m1 = 0.02 V per code.
        m1 = i1 / 64
        c1 = v0

        i2 = v2 - v1
        m2 = i2 / 64
        ' The intercept puts the line through (128, v2), and at code 64 it gives v2 - 64*m2 = v1,
        ' so it joins the first segment.
        c2 = v2 - 128 * m2

        i3 = v3 - v2
        m3 = i3 / 127
        ' The line passes through (255, v3), and at code 128 it gives v3 - 127*m3 = v2, so it
        ' joins the second segment.
        c3 = v3 - 255 * m3

        Dim j As Integer

        'calculation of ideal DAC output
        For j = 0 To 255
            ' Ideal output climbs v3/256 per code; for v3 = 5.12 that is 0.02 per code, and
            ' y4(255) = 5.10.
            y4(j) = (v3 / 256) * j
        Next j

        'calculation of interpolated values

        For j = 0 To 64
            y1(j) = m1 * j + c1
        Next j

        For j = 65 To 128
            ' The store index is j - 65, so index 0 of y2 is code 65.
            y2(j - 65) = m2 * j + c2
        Next j

        For j = 129 To 256
            y3(j - 129) = m3 * j + c3
        Next j

        'show y series in chart 1

        For j = 0 To 255
            ' Column 2 carries the ideal line and column 1 the piecewise model; chart rows start
            ' at 1.
            With Chart1
                .Column = 2
                .Row = j + 1
                .Data = y4(j)
            End With
        Next j

        For j = 0 To 64
            With Chart1
                .Column = 1
                .Row = j + 1
                .Data = y1(j)
            End With
        Next j

        For j = 0 To 63
            With Chart1
                .Column = 1
                .Row = j + 66
                .Data = y2(j)
            End With
        Next j

        For j = 0 To 126
            With Chart1
                .Column = 1
                .Row = j + 130
                .Data = y3(j)
            End With
        Next j

        'calculate error values, display on second chart 
        Dim k As Integer
        For k = 0 To 65
            ' Each difference is taken as a percentage of full scale, so v3 = 5 with a 0.05 V gap
            ' gives 1. A zero v3 gives Infinity or NaN, because Double division does not throw.
            err(k) = ((y4(k) - y1(k)) / v3) * 100
        Next k
        For k = 0 To 64
            err(k + 65) = ((y4(k + 65) - y2(k)) / v3) * 100
        Next k
        For k = 0 To 127
            err(k + 129) = ((y4(k + 129) - y3(k)) / v3) * 100
        Next k

        'if err contains negative values, turn them to positive for better viewing characteristics of the error graph
        For k = 0 To 255
            ' Taking the magnitude makes the second chart show distance from ideal without regard
            ' to direction.
            If err(k) < 0 Then

                err(k) = err(k) * -1

            End If
        Next k

        For j = 0 To 255
            With Chart2
                .Column = 1
                .Row = j + 1
                .Data = err(j)
            End With
        Next j

        ' Saving is only offered once the segment terms hold computed values.
        Button2.Enabled = True

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim fs As System.IO.FileStream
        Dim sw As System.IO.StreamWriter
        Dim file_name As String
        SaveFileDialog1.Filter = "DAC Calibration File (.dcf)|*.dcf"
        SaveFileDialog1.InitialDirectory = "C:\Example Devices\Function Generator mkII\DAC Calibration Files"

        results = SaveFileDialog1.ShowDialog
        If results = DialogResult.OK Then
            file_name = SaveFileDialog1.FileName
        Else
            Exit Sub
        End If

        ' OpenFile creates or truncates the chosen file; it is closed straight away so the text
        ' writer below can open the same path.
        fs = SaveFileDialog1.OpenFile
        fs.Close()

        sw = My.Computer.FileSystem.OpenTextFileWriter(file_name, False)

        ' The leading 2 is the marker that Button3 checks as the first line; the 13 values follow
        ' in the exact order the loader reads txt(1) to txt(13).
        sw.WriteLine(2)

        sw.WriteLine(v3)
        sw.WriteLine(v2)
        sw.WriteLine(v1)
        sw.WriteLine(v0)

        sw.WriteLine(i1)
        sw.WriteLine(m1)
        sw.WriteLine(c1)

        sw.WriteLine(i2)
        sw.WriteLine(m2)
        sw.WriteLine(c2)

        sw.WriteLine(i3)
        sw.WriteLine(m3)
        sw.WriteLine(c3)

        sw.Close()
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        OpenFileDialog1.Title = "Please Select a File"
        OpenFileDialog1.InitialDirectory = "C:\Example Devices\Function Generator mkII\DAC Calibration Files"
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.Filter = "DAC Calibration Files (*.dcf)|*.dcf"

        results = OpenFileDialog1.ShowDialog

        If results = DialogResult.OK Then
            calibration_name = OpenFileDialog1.FileName
            FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
            z = 0
            ' Reads each line of the file in sequence into txt, counting them in z.
            Do Until EOF(1)
                txt(z) = LineInput(1)
                z = z + 1
            Loop
            FileClose(1)

            'interpret loaded text

            Dim calibration_branch As String
            Dim j As Integer

            calibration_branch = txt(0)

            ' The first line must match this fixed marker text; any other value only shows the
            ' warning and leaves every field unchanged.
            If calibration_branch <> "ï»¿2" Then

                MsgBox("Incorrect calibration file opened, this calibration tool is for polynomial modelling. The file opened not a polynomial calibration file" & vbCrLf & _
                       "Please try another modelling option", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                       "Function Generator mkII - Incorrect Calibration File Loaded")
            Else
                'load variables
                v3 = txt(1)
                ' Each String converts implicitly to Double, and a line that is not a number
                ' raises InvalidCastException.
                v2 = txt(2)
                v1 = txt(3)
                v0 = txt(4)

                ' The stored segment terms are read here but recomputed below from the four
                ' voltages, so only those voltages affect the charts.
                i1 = txt(5)
                m1 = txt(6)
                c1 = txt(7)

                i2 = txt(8)
                m2 = txt(9)
                c2 = txt(10)

                i3 = txt(11)
                m3 = txt(12)
                c3 = txt(13)

                'put results in text box
                v3b.Text = v3
                ' Writing the voltages back to the boxes means a later Button1 click reproduces
                ' the same result.
                v2b.Text = v2
                v1b.Text = v1
                v0b.Text = v0

                'equations for line segments
                i1 = v1 - v0
                m1 = i1 / 64
                c1 = v0

                i2 = v2 - v1
                m2 = i2 / 64
                c2 = v2 - 128 * m2

                i3 = v3 - v2
                m3 = i3 / 127
                c3 = v3 - 255 * m3

                'calculation of ideal DAC output
                For j = 0 To 255
                    ' From here the steps match Button1, giving identical charts for the same four
                    ' voltages.
                    y4(j) = (v3 / 256) * j
                Next j

                'calculation of interpolated values

                For j = 0 To 64
                    y1(j) = m1 * j + c1
                Next j

                For j = 65 To 128
                    y2(j - 65) = m2 * j + c2
                Next j

                For j = 129 To 256
                    y3(j - 129) = m3 * j + c3
                Next j

                'show y series in chart 1

                For j = 0 To 255
                    With Chart1
                        .Column = 2
                        .Row = j + 1
                        .Data = y4(j)
                    End With
                Next j

                For j = 0 To 64
                    With Chart1
                        .Column = 1
                        .Row = j + 1
                        .Data = y1(j)
                    End With
                Next j

                For j = 0 To 63
                    With Chart1
                        .Column = 1
                        .Row = j + 66
                        .Data = y2(j)
                    End With
                Next j

                For j = 0 To 126
                    With Chart1
                        .Column = 1
                        .Row = j + 130
                        .Data = y3(j)
                    End With
                Next j

                'calculate error values, display on second chart

                Dim k As Integer
                For k = 0 To 65
                    err(k) = ((y4(k) - y1(k)) / v3) * 100
                Next k
                For k = 0 To 64
                    err(k + 65) = ((y4(k + 65) - y2(k)) / v3) * 100
                Next k
                For k = 0 To 127
                    err(k + 129) = ((y4(k + 129) - y3(k)) / v3) * 100
                Next k

                'if err contains negative values, turn them to positive for better viewing characteristics of the error graph
                For k = 0 To 255
                    If err(k) < 0 Then

                        err(k) = err(k) * -1

                    End If
                Next k

                For j = 0 To 255
                    With Chart2
                        .Column = 1
                        .Row = j + 1
                        .Data = err(j)
                    End With
                Next j
                ' A save made after loading writes the recomputed terms, not the lines read from
                ' the file.
                Button2.Enabled = True
            End If
        End If
    End Sub
End Class
