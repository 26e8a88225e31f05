''' <summary>Start-up, USB ids, exit and closing, About, plug events.</summary>
Public Class StartupTests

    <Fact>
    Public Sub StartWithEmptyIdsWarnsAndZeroesBoxesAndChart()
        ' An empty ids file must bring the warning, zeroed boxes and chart, and a VendorID of 0.
        IO.File.WriteAllText(Config, "")
        Using dialogs As New Dialogs()
            Dim form As frmUSB = Start()
            Assert.True(dialogs.Saw("It appears that the USB ids have not yet been set"))
            Dim zeros As String = Lines(Enumerable.Repeat(0, 64))
            For Each box As TextBox In Boxes(form)
                Assert.Equal(zeros, box.Text)
            Next
            ' The status line holds the title and the current year.
            Assert.StartsWith("Function Generator mkII v1.0    ", form.ToolStripStatusLabel1.Text)
            Assert.Contains(CStr(Date.Now.Year), form.ToolStripStatusLabel1.Text)
            Assert.Equal(0, Field(form, "VendorID"))
            ' Every one of the 64 chart rows reads "0".
            For row As Integer = 1 To 64
                Forms.graphical_analysis.MSChar1.Row = row
                Assert.Equal("0", Forms.graphical_analysis.MSChar1.Data)
            Next
            form.Hide()
            ' With no USBIDs.cfg at all, as at the first run, the start goes the same way.
            IO.File.Delete(Config)
            form = Start()
            ' Seen keeps both starts' dialogs under the one Dialogs object, so the warning is
            ' counted twice.
            Assert.Equal(2, dialogs.Seen.Where(Function(s) s.Contains("have not yet been set")).Count())
            Assert.Equal(zeros, form.TextBox12.Text)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub UsbIdsAreWrittenThenReadWholeAtTheNextStart()
        IO.File.WriteAllText(Config, "")
        ' The child run must exit with 0 and leave the vendor id on the first line and the product
        ' id on the second.
        Assert.Equal(0, RunChild("usbids 1240 77"))
        Assert.Equal({"1240", "77"}, IO.File.ReadAllLines(Config))
        ' The vendor id dialog gets 99 typed in and accepted, and the product id dialog is
        ' cancelled.
        Using dialogs As New Dialogs("vendor id", "=99", "product id", "Cancel")
            Dim form As frmUSB = Start()
            ' A filled ids file gives no warning, and both ids are read back as numbers.
            Assert.False(dialogs.Saw("not yet been set"))
            Assert.Equal(1240, Field(form, "VendorID"))
            Assert.Equal(77, Field(form, "ProductID"))
            ' Cancelling the second box keeps the saved ids.
            form.VendorIDToolStripMenuItem.PerformClick()
            Assert.True(dialogs.Saw("product id"))
            ' Cancelling the second box also throws away the 99 typed into the first.
            Assert.Equal({"1240", "77"}, IO.File.ReadAllLines(Config))
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgramOnYesOnly()
        WriteIds(1, 1)
        Assert.Equal(0, RunChild("exit"))
        Using dialogs As New Dialogs("Are you sure", "No")
            Dim form As frmUSB = Start()
            form.ExitToolStripMenuItem.PerformClick()
            Assert.True(dialogs.Saw("Are you sure that you wish to leave?"))
            ' The No click is posted with BeginInvoke, so Visible is checked only after Settle.
            Settle()
            Assert.True(form.Visible)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWindowEndsOnYesAndKeepsItOnNo()
        WriteIds(1, 1)
        Assert.Equal(0, RunChild("close"))
        Using dialogs As New Dialogs("Are you sure", "No")
            Dim form As frmUSB = Start()
            ' Answering No to the question that closing raises leaves the form shown and not
            ' disposed.
            form.Close()
            Settle()
            Assert.True(dialogs.Saw("Are you sure that you wish to leave?"))
            Assert.True(form.Visible)
            Assert.False(form.IsDisposed)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensTheAboutBox()
        Using dialogs As New Dialogs()
            Dim form As frmUSB = Start(False)
            form.AboutToolStripMenuItem.PerformClick()
            Assert.True(Forms.AboutBox.Visible)
            Forms.AboutBox.OKButton.PerformClick()
            Settle()
            Assert.False(Forms.AboutBox.Visible)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub PlugEventsSpeakForTheConfiguredDeviceOnlyAndOnChangedTurnsReadingOn()
        Using dialogs As New Dialogs()
            ' Unplug and plug events for device 1 on this form must raise no dialog at all.
            Dim other As frmUSB = Start(False)
            other.OnUnplugged(1)
            other.OnPlugged(1)
            Settle()
            Assert.Empty(dialogs.Seen)
            other.Hide()

            ' On this form the connected dialog appears at start, and the status line follows each
            ' plug event.
            Dim form As frmUSB = Start(True)
            Assert.True(dialogs.Saw("Function Generator has been connected"))
            Assert.Equal("Function Generator USB cable has been connected", form.ToolStripStatusLabel1.Text)
            form.OnUnplugged(1)
            Assert.True(dialogs.Saw("Function Generator has been disconnected"))
            Assert.Equal("Function Generator USB cable has been disconnected", form.ToolStripStatusLabel1.Text)

            ' With reading off, the device's answer to Connect waits until OnChanged.
            form.ConnectToolStripMenuItem.PerformClick()
            Settle()
            Assert.False(form.DisconnectToolStripMenuItem.Enabled)
            form.OnChanged()
            WaitFor(Function() form.DisconnectToolStripMenuItem.Enabled)
            Disconnect(form)
        End Using
    End Sub

End Class
