''' <summary>New, save and open projects, and the preset preview.</summary>
Public Class ProjectTests

    ''' <summary>
    ''' Each of the twelve boxes gets 64 values, where box n, row x holds (seed + 17n + 5x) mod 256,
    ''' so every value stays in 0 to 255. For seed 200, box 0 starts 200, 205, … and row 12 wraps to
    ''' 260 mod 256 = 4, so two different seeds leave clearly different boxes.
    ''' </summary>
    Private Shared Sub Fill(ByVal form As frmUSB, ByVal seed As Integer)
        Dim presets As TextBox() = Boxes(form)
        For n As Integer = 0 To 11
            presets(n).Text = Lines(Enumerable.Range(0, 64).Select(Function(x) (seed + n * 17 + x * 5) Mod 256))
        Next
    End Sub

    <Fact>
    Public Sub NewCreatesAnEmptyProjectAndCancelWritesNothing()
        Dim project As String = Path("Saved Projects/new.FGP")
        ' Rules are used once each, in list order, so the first dialog containing "Save" gets the
        ' file name and is accepted, and the next one is cancelled.
        Using dialogs As New Dialogs("Save", "=" + project, "Save", "Cancel")
            Dim form As frmUSB = Start(False)
            form.NewToolStripMenuItem.PerformClick()
            Assert.Equal(0, New IO.FileInfo(project).Length)
            Assert.Equal(project, form.ToolStripStatusLabel1.Text)
            ' This second New is cancelled, so no further dialog appears and no second "new*" file
            ' is written.
            form.NewToolStripMenuItem.PerformClick()
            Assert.Equal(2, dialogs.Seen.Count)
            Assert.Equal({project}, IO.Directory.GetFiles(Path("Saved Projects"), "new*"))
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheBoxesAndOpenBringsThemBack()
        Dim project As String = Path("Saved Projects/saved.FGP")
        Dim cut As String = Path("Saved Projects/cut.FGP")
        ' The first Save writes saved.FGP, the Open dialog is given that same path, and the third
        ' dialog, a Save, writes cut.FGP.
        Using dialogs As New Dialogs("Save", "=" + project, "Please Select a File", "=" + project, "Save", "=" + cut)
            Dim form As frmUSB = Start(False)
            Fill(form, 200)
            Dim saved As String() = Boxes(form).Select(Function(b) b.Text).ToArray()
            form.SaveToolStripMenuItem.PerformClick()
            Assert.Equal("Project Saved: " + project, form.ToolStripStatusLabel1.Text)
            ' The file's lines must be every box's lines, box after box.
            Assert.Equal(String.Join(vbCrLf, saved).Split({vbCrLf}, StringSplitOptions.None), IO.File.ReadAllLines(project))
            Assert.Equal(saved, Boxes(form).Select(Function(b) b.Text).ToArray())

            ' Refilling with seed 3 makes the following Open visibly restore the seed-200
            ' contents.
            Fill(form, 3)
            form.OpenToolStripMenuItem.PerformClick()
            Assert.Equal(saved, Boxes(form).Select(Function(b) b.Text).ToArray())
            Assert.Equal("Project loaded: " + project, form.ToolStripStatusLabel1.Text)

            ' A short box is padded with zeros; a box is cut at a line that is one space.
            form.TextBox2.Text = Lines({7, 8, 9})
            ' The line holding one space ends the box, so the 6 after it is dropped and 62 zeros
            ' follow 4 and 5.
            form.TextBox3.Text = "4" + vbCrLf + "5" + vbCrLf + " " + vbCrLf + "6"
            form.SaveToolStripMenuItem.PerformClick()
            Dim written As String() = IO.File.ReadAllLines(cut)
            Assert.Equal(Lines({7, 8, 9}.Concat(Enumerable.Repeat(0, 61))), String.Join(vbCrLf, written.Skip(64).Take(64)))
            Assert.Equal(Lines({4, 5}.Concat(Enumerable.Repeat(0, 62))), String.Join(vbCrLf, written.Skip(128).Take(64)))
            ' Saving also writes the padded and cut lines back into TextBox3.
            Assert.Equal(written.Skip(128).Take(64), form.TextBox3.Lines)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub PreviewPresetThreeChartsBoxThree()
        Using dialogs As New Dialogs()
            Dim form As frmUSB = Start(False)
            Fill(form, 9)
            form.Preset3ToolStripMenuItem.PerformClick()
            ' Chart row r must hold line r - 1 of TextBox3, for r from 1 to 64.
            Dim chart = Forms.graphical_analysis.MSChar1
            Assert.True(Forms.graphical_analysis.Visible)
            For row As Integer = 1 To 64
                chart.Row = row
                Assert.Equal(form.TextBox3.Lines(row - 1), chart.Data)
            Next
            Forms.graphical_analysis.Close()
            form.Hide()
        End Using
    End Sub

End Class
