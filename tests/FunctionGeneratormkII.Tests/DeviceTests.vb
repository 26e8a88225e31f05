''' <summary>Connect, disconnect, factory presets, get wave data, upload.</summary>
Public Class DeviceTests

    <Fact>
    Public Sub ConnectShowsIdAndPreviousDateAndDisconnectIsAcknowledged()
        Using dialogs As New Dialogs()
            ' True writes the device's own vendor and product ids, the only pair the HIDInterface
            ' module answers to.
            Dim form As frmUSB = Start(True)
            ' Taken before connecting, because at the next connection the device reports the time
            ' sent with this one.
            Dim first As Date = Date.Now
            ' The device keeps its connection count for the whole run, so the id depends on
            ' earlier tests and only the step of one to the next id is checked.
            Dim firstId As Integer = Connect(form)
            Assert.True(dialogs.Saw("USB connection has been made"))
            Assert.Equal("USB Connected", form.ToolStripStatusLabel1.Text)
            Assert.True(form.GetWaveDataToolStripMenuItem1.Enabled AndAlso form.UploadPresetDataToolStripMenuItem.Enabled AndAlso
                        form.InstallFactoryPresetsToNVRAMToolStripMenuItem.Enabled AndAlso form.UserPressetToolStripMenuItem.Enabled)
            Assert.False(form.ConnectToolStripMenuItem.Enabled)
            Assert.True(form.TextBox12.Enabled)

            Disconnect(form)
            Assert.True(dialogs.Saw("Disconnect has been acknoledged by the Function Generator"))
            Assert.Equal("USB Disconnected", form.ToolStripStatusLabel1.Text)
            Assert.False(form.TextBox1.Enabled OrElse form.GetWaveDataToolStripMenuItem1.Enabled OrElse form.DisconnectToolStripMenuItem.Enabled)

            ' The second connection is counted on and reports when the first one was made.
            Assert.Equal(firstId + 1, Connect(form))
            ' The year is written modulo 1000 and the minute with two digits, as the title shows
            ' them.
            Assert.Contains(String.Format("Last connected: {0}/{1}/{2}  {3}:{4:00}", first.Day, first.Month, first.Year Mod 1000, first.Hour, first.Minute), form.Text)
            Disconnect(form)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectWithOtherIdsEndsInConnectionError()
        Using dialogs As New Dialogs()
            Dim form As frmUSB = Start(False)
            form.ConnectToolStripMenuItem.PerformClick()
            ' The ids 4660 and 2 get no device handle, and the error is awaited with a longer
            ' limit than WaitFor's default 5 seconds.
            WaitFor(Function() dialogs.Saw("USB connection error"), 8)
            Assert.Equal("USB Connection Error", form.ToolStripStatusLabel1.Text)
            Assert.False(form.DisconnectToolStripMenuItem.Enabled)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub InstalledFactoryPresetsComeBackWithGetWaveData()
        Using dialogs As New Dialogs("install/re-install", "OK")
            Dim form As frmUSB = Start(True)
            Connect(form)
            form.InstallFactoryPresetsToNVRAMToolStripMenuItem.PerformClick()
            WaitFor(Function() dialogs.Saw("Factory Preset installation is complete"))
            GetWaveData(form)
            Dim sine As String() = form.TextBox1.Lines
            ' Sample 0 of the sine is 127.5 before rounding, which Math.Round's round-half-to-even
            ' makes 128; samples 16 and 48 are the peak and trough.
            Assert.Equal({"128", "255", "128", "0"}, {sine(0), sine(16), sine(32), sine(48)})
            Assert.Equal(Lines(Enumerable.Repeat(255, 32).Concat(Enumerable.Repeat(0, 32))), form.TextBox3.Text)
            Assert.Equal(Lines(Enumerable.Range(0, 64).Select(Function(x) CInt(Math.Round(x * 255 / 63)))), form.TextBox4.Text)
            ' Presets 7 to 12 repeat presets 1 to 6, so preset 7 equals the sine of preset 1.
            Assert.Equal(form.TextBox1.Text, form.TextBox7.Text)
            Disconnect(form)
        End Using
    End Sub

    <Fact>
    Public Sub UploadedPresetsComeBackAndCancelledInstallSendsNothing()
        Using dialogs As New Dialogs("install/re-install", "Cancel")
            Dim form As frmUSB = Start(True)
            Connect(form)
            Dim presets As TextBox() = Boxes(form)
            For n As Integer = 0 To 11
                ' Sample x of preset n is (n·64 + 3x) Mod 256, so no two presets match and a
                ' mix-up on the way back would show.
                presets(n).Text = Lines(Enumerable.Range(0, 64).Select(Function(x) (n * 64 + x * 3) Mod 256))
            Next
            Dim sent As String() = presets.Select(Function(b) b.Text).ToArray()
            form.UploadPresetDataToolStripMenuItem.PerformClick()
            ' Read with no wait, as an upload gets no answer from the device and the status is set
            ' before PerformClick returns.
            Assert.Equal("USB Data Transfer is complete", form.ToolStripStatusLabel1.Text)

            form.InstallFactoryPresetsToNVRAMToolStripMenuItem.PerformClick()
            Assert.Equal("Factory Presets Installation Cancelled", form.ToolStripStatusLabel1.Text)
            Settle()
            ' Settle gives any late report time to arrive, so the absence of a completion message
            ' means Cancel sent nothing.
            Assert.False(dialogs.Saw("installation is complete"))

            For Each box As TextBox In presets
                ' Zeroing the boxes first means only Get Wave Data can bring the uploaded values
                ' back.
                box.Text = Lines(Enumerable.Repeat(0, 64))
            Next
            GetWaveData(form)
            Assert.Equal(sent, presets.Select(Function(b) b.Text).ToArray())
            Disconnect(form)
        End Using
    End Sub

End Class
