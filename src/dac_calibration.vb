''' <summary>
''' Fits a quadratic curve to four measured DAC output voltages and compares it with a straight
''' reference line, both plotted on Chart1. Button1 reads the voltages from the text boxes, computes
''' coefficients a, b and c, checks the curve against tolerance bands and plots the absolute error
''' on Chart2, then enables Button2. Button2 writes the class fields to a .dcf file as 38 lines in a
''' fixed order. Button3 reads such a file back into the fields and text boxes, then repeats
''' Button1's plotting and checking. The loaded a, b and c are overwritten by that recomputation.
''' </summary>
Public Class dac_calibration

    ''' <summary>
    ''' Holds the lines read from a calibration file in file order, with indices 0 to 50.
    ''' </summary>
    Dim txt(50) As String
    Dim z As Double
    ''' <summary>
    ''' In the shown code, these are assigned only when a file is loaded, and saving writes them
    ''' back as held.
    ''' </summary>
    Dim b3, b2, b1, b0 As Integer
    Dim calibration_name As String
    Dim results As String
    ''' <summary>
    ''' i1 to i6 hold the intermediate steps of coefficient a; i7 to i12 are only saved and loaded.
    ''' </summary>
    Dim i1, i2, i3, i4, i5, i6, i7, i8, i9, i10, i11, i12 As Double
    Dim bx, a, b, c As Double
    Dim check1, check2, check3, check4, check5 As Double
    Dim e1, e2, e3, e4 As Double
    ''' <summary>
    ''' These hold the four measured voltages; v3 is the reading at code 255 and v2 is compared at
    ''' code 64.
    ''' </summary>
    Dim v3, v2, v1, v0 As Double
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        MsgBox("Please note that this software uses basic polynomial estimation to determine DAC performance." + Chr(13) + Chr(10) + "Please check to make sure that the graphs represent the behaviour that you have measured", MsgBoxStyle.Information, "Function Generator mkII v1.0 - Check Profile Estimate")


        ' Val parses the leading numeric part, so a box with no number yields 0 rather than an
        ' error.
        v3 = Val(v3b.Text)
        v2 = Val(v2b.Text)
        v1 = Val(v1b.Text)
        v0 = Val(v0b.Text)

        Dim i As Integer
        ' Column 2 is the ideal straight line from 0 to v3, reaching v3 at row 255.
        For i = 1 To 256 Step 1
            With Chart1
                .Column = 2
                .Row = i
                .Data = v3 / 255 * i
            End With
        Next i

        ' a = (v3 - v0 - 3.95*(v2 - v1)) / 60930, b = v1 - v0, c = v0. For example, v3=5, v2=1.25,
        ' v1=0.02 and v0=0 give i5=0.1415, a≈2.322e-6, b=0.02 and c=0.
        i1 = v2 - v1
        i2 = 3.95
        i3 = i2 * i1
        i4 = v3 - v0
        i5 = i4 - i3
        i6 = 60930
        a = (i5 / i6)
        b = v1 - v0
        c = v0

        Dim j As Integer
        ' Column 1 plots the quadratic a*j^2 + b*j + c on the same rows as the reference line.
        For j = 1 To 256 Step 1
            With Chart1
                .Column = 1
                .Row = j
                .Data = (a * j ^ 2) + (b * j) + c
            End With
        Next j

        ' check1 is the curve at code 255 and check4 the curve at code 64; these are tested
        ' against the measured v3 and v2.
        check1 = (a * (255 ^ 2)) + (b * 255) + c
        check4 = (a * (64 ^ 2)) + (64 * b) + c

        check2 = v3 * (0.9)
        check3 = v2 * (0.9)
        check5 = v2 * (1.1)

        ' The fit passes when the curve at 255 exceeds 90% of v3 and the curve at 64 lies strictly
        ' within ±10% of v2. With the example values, check1≈5.251 > 4.5 and check4≈1.290 lies
        ' between 1.125 and 1.375, so the fit passes.
        If check1 > check2 AndAlso check4 < check5 AndAlso check4 > check3 Then
            MsgBox("A suitable profile has been estimated, using this profile DAC calibration can be made.", MsgBoxStyle.Information, "Function Generator mkII v1.0 - Suitable Profile Estimated")
        Else
            MsgBox("A suitable profile has not been determined and significant errors were found, DAC calibration can not be made. Please use binary values as they are.", MsgBoxStyle.Exclamation, "Function Generator mkII v1.0  - DAC Profile Not Determined")
        End If

        Dim k As Integer
        ' The error is 25 times the absolute gap between the line and the curve, so a gap of 0.04
        ' plots as 1. Only the last k's value stays in e1 afterwards.
        For k = 0 To 255 Step 1
            e1 = ((v3 / 255 * k - ((a * (k ^ 2)) + (k * b) + c)))
            e1 = e1 / 4
            e1 = e1 * 100
            If e1 < 0 Then
                e1 = e1 * -1
            End If
            With Chart2
                .Column = 1
                .Row = k + 1
                .Data = e1
            End With
        Next k

        ' Saving becomes possible only after a computation, whether or not the fit passed.
        Button2.Enabled = True

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        SaveFileDialog1.Filter = "DAC Calibration File (.dcf)|*.dcf"
        SaveFileDialog1.DefaultExt = "dcf"

        ' The dialog result is stored in a String field and compared against DialogResult.OK
        ' through implicit conversion.
        results = SaveFileDialog1.ShowDialog

        Dim savename As String

        If results = DialogResult.OK Then
            savename = SaveFileDialog1.FileName
        Else
            Exit Sub
        End If

        Dim SR As IO.StreamWriter

        Dim F As IO.FileStream
        ' Opening through the dialog creates or empties the chosen file. The writer then opens it
        ' with append False, so the old contents are replaced.
        F = SaveFileDialog1.OpenFile
        F.Close()

        SR = My.Computer.FileSystem.OpenTextFileWriter(savename, False) ' set to path of file

        ' The line layout is a marker 1, b3..b0, v3..v0, i1..i12, bx, a, b, c, check1..check5,
        ' e1..e4, and then v3..v0 again, giving 38 lines in all. Button3 reads the lines back in
        ' this same order.
        SR.WriteLine(1)
        SR.WriteLine(b3)
        SR.WriteLine(b2)
        SR.WriteLine(b1)
        SR.WriteLine(b0)
        SR.WriteLine(v3)
        SR.WriteLine(v2)
        SR.WriteLine(v1)
        SR.WriteLine(v0)
        SR.WriteLine(i1)
        SR.WriteLine(i2)
        SR.WriteLine(i3)
        SR.WriteLine(i4)
        SR.WriteLine(i5)
        SR.WriteLine(i6)
        SR.WriteLine(i7)
        SR.WriteLine(i8)
        SR.WriteLine(i9)
        SR.WriteLine(i10)
        SR.WriteLine(i11)
        SR.WriteLine(i12)
        SR.WriteLine(bx)
        SR.WriteLine(a)
        SR.WriteLine(b)
        SR.WriteLine(c)
        SR.WriteLine(check1)
        SR.WriteLine(check2)
        SR.WriteLine(check3)
        SR.WriteLine(check4)
        SR.WriteLine(check5)
        SR.WriteLine(e1)
        SR.WriteLine(e2)
        SR.WriteLine(e3)
        SR.WriteLine(e4)
        SR.WriteLine(v3)
        SR.WriteLine(v2)
        SR.WriteLine(v1)
        SR.WriteLine(v0)

        SR.Close()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        OpenFileDialog1.Title = "Please Select a File"
        OpenFileDialog1.InitialDirectory = ("C:\RenleRex\Function Generator mkII\DAC Calibration Files")
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.Filter = "DAC Calibration Files (*.dcf)|*.dcf"

        results = OpenFileDialog1.ShowDialog

        If results = DialogResult.OK Then
            calibration_name = OpenFileDialog1.FileName

            ' The file is read line by line into txt until end of file, so z ends as the line
            ' count.
            FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
            z = 0
            While EOF(1) = False
                txt(z) = LineInput(1)
                z += 1
            End While

            FileClose(1)
            Dim how As String = txt(0)
            ' The first line must equal this exact literal; anything else rejects the file before
            ' any field changes.
            If how <> "ï»¿1" Then
                MsgBox("Incorrect calibration file opened, this calibration tool is for polynomial modelling. The file opened not a polynomial calibration file" + Chr(13) + Chr(10) + "Please try another modelling option", MsgBoxStyle.Exclamation, "Function Generator mkII - Incorrect Calibration File Loaded")
                Exit Sub
            End If

            ' Each line converts implicitly from String, so non-numeric text raises a cast error.
            b3 = txt(1)
            b2 = txt(2)
            b1 = txt(3)
            b0 = txt(4)
            v3 = txt(5)
            v2 = txt(6)
            v1 = txt(7)
            v0 = txt(8)
            i1 = txt(9)
            i2 = txt(10)
            i3 = txt(11)
            i4 = txt(12)
            i5 = txt(13)
            i6 = txt(14)
            i7 = txt(15)
            i8 = txt(16)
            i9 = txt(17)
            i10 = txt(18)
            i11 = txt(19)
            i12 = txt(20)
            bx = txt(21)
            a = txt(22)
            b = txt(23)
            c = txt(24)
            check1 = txt(25)
            check2 = txt(26)
            check3 = txt(27)
            check4 = txt(28)
            check5 = txt(29)
            e1 = txt(30)
            e2 = txt(31)
            e3 = txt(32)
            e4 = txt(33)
            ' The second copy of the voltages overwrites txt(5) to txt(8).
            v3 = txt(34)
            v2 = txt(35)
            v1 = txt(36)
            v0 = txt(37)

            ' Writing the voltages back lets a later Button1 click reproduce the same fit.
            v3b.Text = v3
            v2b.Text = v2
            v1b.Text = v1
            v0b.Text = v0

            Dim i As Integer
            For i = 1 To 256 Step 1
                With Chart1
                    .Column = 2
                    .Row = i
                    .Data = v3 / 255 * i
                End With
            Next i

            ' These steps recompute the fit from the loaded voltages, replacing the loaded i, a,
            ' b, c and check values. Button2 is not enabled on this path.
            i1 = v2 - v1
            i2 = 3.95
            i3 = i2 * i1
            i4 = v3 - v0
            i5 = i4 - i3
            i6 = 60930
            a = (i5 / i6)
            b = v1 - v0
            c = v0

            Dim j As Integer
            For j = 1 To 256 Step 1
                With Chart1
                    .Column = 1
                    .Row = j
                    .Data = (a * j ^ 2) + (b * j) + c
                End With
            Next j

            check1 = (a * (255 ^ 2)) + (b * 255) + c
            check4 = (a * (64 ^ 2)) + (64 * b) + c

            check2 = v3 * (0.9)
            check3 = v2 * (0.9)
            check5 = v2 * (1.1)

            If check1 > check2 AndAlso check4 < check5 AndAlso check4 > check3 Then
                MsgBox("A suitable profile has been estimated, using this profile DAC calibration can be made.", MsgBoxStyle.Information, "Function Generator mkII v1.0 - Suitable Profile Estimated")
            Else
                MsgBox("A suitable profile has not been determined and significant errors were found, DAC calibration can not be made. Please use binary values as they are.", MsgBoxStyle.Exclamation, "Function Generator mkII v1.0  - DAC Profile Not Determined")
            End If

            Dim k As Integer
            For k = 0 To 255 Step 1
                e1 = ((v3 / 255 * k - ((a * (k ^ 2)) + (k * b) + c)))
                e1 = e1 / 4
                e1 = e1 * 100
                If e1 < 0 Then
                    e1 = e1 * -1
                End If
                With Chart2
                    .Column = 1
                    .Row = k + 1
                    .Data = e1
                End With
            Next k
        End If

    End Sub
End Class
