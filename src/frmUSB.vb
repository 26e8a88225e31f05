' Runs a USB HID window that edits, stores, uploads and downloads twelve presets of 64 byte-sized
' samples, one preset per multi-line text box. Vendor and product ids are read from a config file
' at load time. They select the device for every hidWriteEx call and are matched in the plug and
' unplug callbacks. The shared field packet acts as a small state machine: each menu command sets
' it before writing a report, and OnRead uses it to decide how to treat the next incoming payload.
' Presets can also be saved to and loaded from a 768-line project file, and charted on other
' forms. They can also be rewritten in place by a polynomial or linear correction whose constants
' come from a calibration file.
Imports System.IO
Imports MSDATASRC

Public Class frmUSB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Matched against the device in the plug and unplug callbacks, and passed with ProductID to
    ''' every write. Both ids are 0 when the config file is missing or empty, because Val of empty
    ''' text gives 0.
    ''' </summary>
    Dim VendorID As Int32
    Dim ProductID As Int32

    ''' <summary>
    ''' A VB array bound is the last index, so each buffer has BufferInSize + 1 = 66 elements.
    ''' OnRead reads indices 0 to 64, and the writes fill 1 to 64. BufferOut(0) is never assigned in
    ''' this file and keeps its initial 0.
    ''' </summary>
    Const BufferInSize As Integer = 65
    Const BufferOutSize As Integer = 65
    Dim BufferIn(BufferInSize) As Byte
    Dim BufferOut(BufferOutSize) As Byte

    ''' <summary>
    ''' Drives OnRead. 1 waits for a connect or disconnect reply, 2 is idle, 3 to 14 expect presets
    ''' 1 to 12, and 15 is set only for the moment before the download display. 20 is set by the
    ''' upload and 30 waits for the factory-install reply.
    ''' </summary>
    Dim packet As Integer
    ''' <summary>
    ''' Five-byte scratch buffer for the connection reply. BufferIn(2) to BufferIn(5) go into slots
    ''' 0 to 3, but BitConverter.ToInt16 reads only slots 0 and 1.
    ''' </summary>
    Dim bytearray As Byte() = New Byte(4) {}
    Dim bytes As Byte
    Dim index As Byte

    ''' <summary>
    ''' Path of the last project chosen in New, Save or Open. After a cancelled New it keeps its
    ''' previous value, which is still written to the status bar.
    ''' </summary>
    Dim project_name As String
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private EM_GETLINECOUNT As Long = &HBA

    ''' <summary>
    ''' One buffer per preset during a download. Each report's payload bytes 1 to 64 are copied to
    ''' the same indices, so indices 0 and 65 are never written.
    ''' </summary>
    Dim receved_preset_data1(65) As Byte
    Dim receved_preset_data2(65) As Byte
    Dim receved_preset_data3(65) As Byte
    Dim receved_preset_data4(65) As Byte
    Dim receved_preset_data5(65) As Byte
    Dim receved_preset_data6(65) As Byte
    Dim receved_preset_data7(65) As Byte
    Dim receved_preset_data8(65) As Byte
    Dim receved_preset_data9(65) As Byte
    Dim receved_preset_data10(65) As Byte
    Dim receved_preset_data11(65) As Byte
    Dim receved_preset_data12(65) As Byte

    ''' <summary>
    ''' Set to 1 by each tick of the some_delay timer.
    ''' </summary>
    Dim timepassed As Integer

    ''' <summary>
    ''' Upload staging table. Row k (1 to 12) holds TextBoxk's first 64 lines as bytes in columns 0
    ''' to 63, and column c is sent as BufferOut(c + 1).
    ''' </summary>
    Dim send(13, 65) As Byte

    ''' <summary>
    ''' Holds the MsgBox result in the factory-preset handler. SaveToolStripMenuItem_Click declares
    ''' its own local j, which hides this field inside that method.
    ''' </summary>
    Dim j As Integer
    Dim profile_type As String

    ''' <summary>
    ''' Line counter shared by the config loader and the calibration loader; after either loop it
    ''' equals the number of lines read.
    ''' </summary>
    Dim z As Integer
    Dim results As String
    Dim calibration_name As String

    ''' <summary>
    ''' Lines of the last config or calibration file read, indices 0 to 50, so at most 51 lines fit.
    ''' Both loaders fill it from index 0, and polynomial and linear_interpolation take their
    ''' constants from it.
    ''' </summary>
    Dim txt(50) As String

    ''' <summary>
    ''' Output of linear_interpolation for one box at a time; indices 0 to 63 are filled and reused
    ''' for each of the twelve boxes.
    ''' </summary>
    Dim iout(256) As Double
#Region " Form Closing"

    ''' <summary>
    ''' Every close asks first. Yes runs End, which stops the whole process at once; No sets
    ''' e.Cancel so the window stays open. vbYes and vbNo carry the same values as MsgBoxResult.Yes
    ''' and No, so the comparison works.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim response As MsgBoxResult
        response = MsgBox("Are you sure that you wish to leave?", vbQuestion + vbYesNo, "Confirm")   ' Define the message
        If response = vbYes Then
            End
        ElseIf response = vbNo Then
            e.Cancel = True

        End If
    End Sub

#End Region
    ''' <summary>
    ''' Loads the USB ids and hands the form to ConnectToHID. It then fills all twelve preset boxes
    ''' and the preview chart with 64 zeros, so later code that reads 64 lines finds data from the
    ''' start.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Using the USB vendor id and product ids of your own choice read the text file calaed USBIDs.cfg for the following information:-

        ' A missing file, as at the first run, is read as an empty one.
        If Dir("C:\RenleRex\Function Generator mkII\USBIDs.cfg") <> "" Then
            ' File number 1 is also used by Open and by the calibration loader. Each of them
            ' closes it again before returning, so the number is free for the next reader.
            FileOpen(1, "C:\RenleRex\Function Generator mkII\USBIDs.cfg", OpenMode.Input)

            ' LineInput returns one line without its line break, stored at txt(z). After the loop,
            ' z equals the number of lines in the file.
            z = 0
            Do While Not EOF(1)
                txt(z) = LineInput(1)
                'All information is read to the array then into the appropriate data form
                z = z + 1

            Loop
            FileClose(1)
        End If

        ' An unread txt(0) is Nothing, and VB's = treats Nothing as equal to an empty string. So a
        ' missing file and an empty first line both show the message. Loading still continues,
        ' with ids of 0.
        If txt(0) = "" Then
            MsgBox("It appears that the USB ids have not yet been set, please go to Program/USB IDs", MsgBoxStyle.Information, "Function Generator mkII v1.0 - No Vendor or Product IDs have been loaded")
        End If

        'Loads the usb vendor id and product id

        VendorID = CInt(Val(Mid(txt(0), 4)))
        ProductID = CInt(Val(txt(1))) 'USB ID"

        ' Registers this form with the HID library before any write. Form1_FormClosed undoes this
        ' with DisconnectFromHID.
        ConnectToHID(Me)

        Dim n As Integer
        ' Builds 64 lines of "0" per box, joined by CR LF. The n = 0 branch replaces the text
        ' rather than appending, so there is no leading line break and Lines.Length is exactly 64,
        ' as Save, Upload and the chart handlers expect.
        For n = 0 To 63 Step 1
            If (n = 0) Then

                TextBox1.Text = "0"
                TextBox2.Text = "0"
                TextBox3.Text = "0"
                TextBox4.Text = "0"
                TextBox5.Text = "0"
                TextBox6.Text = "0"
                TextBox7.Text = "0"
                TextBox8.Text = "0"
                TextBox9.Text = "0"
                TextBox10.Text = "0"
                TextBox11.Text = "0"
                TextBox12.Text = "0"

            Else

                TextBox1.Text = TextBox1.Text + Chr(13) + Chr(10) + "0"
                TextBox2.Text = TextBox2.Text + Chr(13) + Chr(10) + "0"
                TextBox3.Text = TextBox3.Text + Chr(13) + Chr(10) + "0"
                TextBox4.Text = TextBox4.Text + Chr(13) + Chr(10) + "0"
                TextBox5.Text = TextBox5.Text + Chr(13) + Chr(10) + "0"
                TextBox6.Text = TextBox6.Text + Chr(13) + Chr(10) + "0"
                TextBox7.Text = TextBox7.Text + Chr(13) + Chr(10) + "0"
                TextBox8.Text = TextBox8.Text + Chr(13) + Chr(10) + "0"
                TextBox9.Text = TextBox9.Text + Chr(13) + Chr(10) + "0"
                TextBox10.Text = TextBox10.Text + Chr(13) + Chr(10) + "0"
                TextBox11.Text = TextBox11.Text + Chr(13) + Chr(10) + "0"
                TextBox12.Text = TextBox12.Text + Chr(13) + Chr(10) + "0"
            End If
        Next

        ToolStripStatusLabel1.Text = "Function Generator mkII v1.0    " + CStr(Date.Now)

        ' MSChart rows start at 1, so rows 1 to 64 are zeroed. Setting Row first makes the
        ' following Data assignment apply to that row.
        For n = 1 To 64

            graphical_analysis.MSChar1.Row = n
            graphical_analysis.MSChar1.Data = 0
        Next
    End Sub
    ''' <summary>
    ''' Releases the HID connection made in Form1_Load when the form has closed.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        DisconnectFromHID()
    End Sub

#Region "USB raise EVTs"
    'Raise-EVT Sub procedures (are automatically called by the dll) 

    Public Sub OnPlugged(ByVal pHandle As Integer)

        ' Check if this event is related to the device with our vendor and product Ids
        If (hidGetVendorID(pHandle) = VendorID And hidGetProductID(pHandle) = ProductID) Then
            ' A matching device only triggers the message and status text. packet and the menus
            ' are left alone, so the Connect menu item is still needed before any transfer.
            MsgBox("Function Generator has been connected", vbInformation, "Function Generator mkII v1.0")
            ToolStripStatusLabel1.Text = "Function Generator USB cable has been connected"
        End If

    End Sub

    ''' <summary>
    ''' For the matching device, read notification is switched off for the handle found from the
    ''' stored ids, and then the user is told. OnChanged switches it back on.
    ''' </summary>
    Public Sub OnUnplugged(ByVal pHandle As Integer)

        ' Check if this event is related to the device with our vendor and product Ids
        If (hidGetVendorID(pHandle) = VendorID And hidGetProductID(pHandle) = ProductID) Then
            hidSetReadNotify(hidGetHandle(VendorID, ProductID), False)
            MsgBox("Function Generator has been disconnected", vbExclamation, "Function Generator mkII v1.0")
            ToolStripStatusLabel1.Text = "Function Generator USB cable has been disconnected"
        End If

    End Sub

    ''' <summary>
    ''' Turns read notification on for whatever handle the stored ids resolve to. It does not check
    ''' which device caused the change.
    ''' </summary>
    Public Sub OnChanged()

        hidSetReadNotify(hidGetHandle(VendorID, ProductID), True)

    End Sub
#End Region

#Region "Dll Event Read"
    ''' <summary>
    ''' Reads one report into BufferIn and interprets it by packet: 30 is the factory-install reply,
    ''' 1 the connect or disconnect reply, and 3 to 14 the twelve preset downloads. Each preset
    ''' branch advances packet by one, so incoming reports are taken strictly in order as presets 1
    ''' to 12.
    ''' </summary>
    Public Sub OnRead(ByVal pHandle As Integer)

        ' Get the data sent by the device and read it
        ' To be done whenever an OnRead event is sent (raise events from dll)

        Dim x As Integer
        Dim n As Integer
        ' When hidRead returns False, nothing below runs and packet keeps its value.
        If (hidRead(pHandle, BufferIn(0))) Then

            ' Byte 1 equal to &HFF means success. In both cases the final Else branch of the
            ' download chain below also sets packet to 2, so an error reply does not leave the
            ' form waiting for another one.
            If packet = 30 Then
                'Response from preset installation mode

                If BufferIn(1) = &HFF Then
                    MsgBox("Factory Preset installation is complete, Please disconnect function generator and reboot software and or function generator", MsgBoxStyle.OkOnly, "Function Generator mkII v1.0 - Factory Preset Installation Complete")
                    packet = 2
                End If

                If BufferIn(1) <> &HFF Then
                    MsgBox("There appears to be an unknown problem with USB MPU PIC18F4550. Factory Preset Installtion confirmation has not been acknowledged correctly", MsgBoxStyle.Exclamation, "Function Generator mkII v1.0 - Installation Error")
                End If

            End If

            ' &H32 in byte 1 completes a connect: menus are enabled, the timeout timer is stopped
            ' and the boxes are unlocked. &H33 only shows an acknowledgement and leaves packet at
            ' 1. Both exit the sub. Any other byte falls through to the Else branch below, and
            ' packet becomes 2.
            If packet = 1 Then
                If BufferIn(1) = &H32 Then

                    MsgBox("USB connection has been made", vbInformation, "Function Generator mkII v1.0")
                    packet = 2

                    GetWaveDataToolStripMenuItem1.Enabled = True
                    UploadPresetDataToolStripMenuItem.Enabled = True
                    DisconnectToolStripMenuItem.Enabled = True
                    InstallFactoryPresetsToNVRAMToolStripMenuItem.Enabled = True
                    ConnectToolStripMenuItem.Enabled = False
                    initial_comms_timeout.Enabled = False
                    UserPressetToolStripMenuItem.Enabled = True


                    Dim read_id As Short
                    Dim read_day As Byte
                    Dim read_month As Byte
                    Dim read_year As Byte
                    Dim read_hour As Byte
                    Dim read_minute As String

                    ' Bytes 2 to 5 are copied, but ToInt16 reads only the first two in the
                    ' machine's byte order. On little-endian Windows, BufferIn(2) = &H10 and
                    ' BufferIn(3) = &H02 give &H0210 = 528.
                    bytearray(0) = BufferIn(2)
                    bytearray(1) = BufferIn(3)
                    bytearray(2) = BufferIn(4)
                    bytearray(3) = BufferIn(5)

                    read_id = BitConverter.ToInt16(bytearray, 0)

                    ' Bytes 6 to 10 are shown as the last-connected day, month, year, hour and
                    ' minute, each as the plain number held in its byte.
                    read_day = BufferIn(6)
                    read_month = BufferIn(7)
                    read_year = BufferIn(8)
                    read_hour = BufferIn(9)
                    ' read_minute is a String, so the byte becomes its decimal text. The checks
                    ' below compare that text as a number and pad 0 to 9 with a leading zero. For
                    ' example, minute 7 becomes "07", so hour 14 shows as 14:07.
                    read_minute = BufferIn(10)

                    If read_minute = 0 Then read_minute = "00"
                    If read_minute = 1 Then read_minute = "01"
                    If read_minute = 2 Then read_minute = "02"
                    If read_minute = 3 Then read_minute = "03"
                    If read_minute = 4 Then read_minute = "04"
                    If read_minute = 5 Then read_minute = "05"
                    If read_minute = 6 Then read_minute = "06"
                    If read_minute = 7 Then read_minute = "07"
                    If read_minute = 8 Then read_minute = "08"
                    If read_minute = 9 Then read_minute = "09"

                    Me.Text = "Function Generator mkII v1.0 - Connection id: " + CStr(read_id) + "    Last connected: " + CStr(read_day) + "/" + CStr(read_month) + "/" + CStr(read_year) + "  " + CStr(read_hour) + ":" + CStr(read_minute)
                    ToolStripStatusLabel1.Text = "USB Connected"
                    TextBox1.Enabled = True
                    TextBox2.Enabled = True
                    TextBox3.Enabled = True
                    TextBox4.Enabled = True
                    TextBox5.Enabled = True
                    TextBox6.Enabled = True
                    TextBox7.Enabled = True
                    TextBox8.Enabled = True
                    TextBox9.Enabled = True
                    TextBox10.Enabled = True
                    TextBox11.Enabled = True
                    TextBox12.Enabled = True
                    Exit Sub

                ElseIf BufferIn(1) = &H33 Then
                    MsgBox("Disconnect has been acknoledged by the Function Generator", vbInformation, "Function Generator mkII v1.0")
                    Exit Sub
                End If
            End If

            ' GetWaveData sets packet to 3 before this chain runs. Each report copies payload
            ' bytes 1 to 64 into the next preset buffer and advances packet. The progress bar
            ' rises in steps of 8, except for the step from 72 to 84.
            If (packet = 3) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 1 - 0%"
                ToolStripProgressBar1.Value = 0
                For x = 1 To 64
                    receved_preset_data1(x) = BufferIn(x)
                Next
                packet = 4

            ElseIf (packet = 4) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 2 - 8%"
                ToolStripProgressBar1.Value = 8
                For x = 1 To 64
                    receved_preset_data2(x) = BufferIn(x)
                Next
                packet = 5

            ElseIf (packet = 5) Then
                ToolStripStatusLabel1.Text = "Transferring user preset 3 - 16%"
                ToolStripProgressBar1.Value = 16
                For x = 1 To 64
                    receved_preset_data3(x) = BufferIn(x)
                Next
                packet = 6
            ElseIf (packet = 6) Then
                ToolStripStatusLabel1.Text = "Transferring user preset 4 - 24%"
                ToolStripProgressBar1.Value = 24
                For x = 1 To 64
                    receved_preset_data4(x) = BufferIn(x)
                Next
                packet = 7

            ElseIf (packet = 7) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 5 - 32%"
                ToolStripProgressBar1.Value = 32
                For x = 1 To 64
                    receved_preset_data5(x) = BufferIn(x)
                Next
                packet = 8

            ElseIf (packet = 8) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 6 - 40%"
                ToolStripProgressBar1.Value = 40
                For x = 1 To 64
                    receved_preset_data6(x) = BufferIn(x)
                Next
                packet = 9

            ElseIf (packet = 9) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 7 - 48%"
                ToolStripProgressBar1.Value = 48
                For x = 1 To 64
                    receved_preset_data7(x) = BufferIn(x)
                Next
                packet = 10

            ElseIf (packet = 10) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 8 - 56%"
                ToolStripProgressBar1.Value = 56
                For x = 1 To 64
                    receved_preset_data8(x) = BufferIn(x)
                Next
                packet = 11

            ElseIf (packet = 11) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 9 - 64%"
                ToolStripProgressBar1.Value = 64
                For x = 1 To 64
                    receved_preset_data9(x) = BufferIn(x)
                Next
                packet = 12

            ElseIf (packet = 12) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 10 - 72%"
                ToolStripProgressBar1.Value = 72
                For x = 1 To 64
                    receved_preset_data10(x) = BufferIn(x)
                Next
                packet = 13

            ElseIf (packet = 13) Then

                ToolStripStatusLabel1.Text = "Transferring user preset 11 - 84%"
                ToolStripProgressBar1.Value = 84
                For x = 1 To 64
                    receved_preset_data11(x) = BufferIn(x)
                Next
                packet = 14

            Else
                ' The twelfth report arrives with packet 14. It is stored and packet becomes 15,
                ' so the next If runs at once in the same call and the display does not wait for
                ' another report.
                If (packet = 14) Then

                    ToolStripStatusLabel1.Text = "Transferring user preset 12 - 92%"
                    ToolStripProgressBar1.Value = 92
                    For x = 1 To 64
                        receved_preset_data12(x) = BufferIn(x)
                    Next
                    packet = 15

                End If
                If (packet = 15) Then

                    ' Indices 1 to 64 of each buffer become the box's 64 lines. The first line
                    ' replaces the text and the rest are appended after CR LF. Box 1 concatenates
                    ' the byte directly while the other boxes pass it through Val; both give the
                    ' same decimal text.
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox1.Text = receved_preset_data1(n)
                        Else
                            TextBox1.Text = TextBox1.Text + Chr(13) + Chr(10) & receved_preset_data1(n)
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox2.Text = Val(receved_preset_data2(n))
                        Else
                            TextBox2.Text = TextBox2.Text + Chr(13) + Chr(10) & Val(receved_preset_data2(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox3.Text = Val(receved_preset_data3(n))
                        Else
                            TextBox3.Text = TextBox3.Text + Chr(13) + Chr(10) & Val(receved_preset_data3(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox4.Text = Val(receved_preset_data4(n))
                        Else
                            TextBox4.Text = TextBox4.Text + Chr(13) + Chr(10) & Val(receved_preset_data4(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox5.Text = Val(receved_preset_data5(n))
                        Else
                            TextBox5.Text = TextBox5.Text + Chr(13) + Chr(10) & Val(receved_preset_data5(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox6.Text = Val(receved_preset_data6(n))
                        Else
                            TextBox6.Text = TextBox6.Text + Chr(13) + Chr(10) & Val(receved_preset_data6(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox7.Text = Val(receved_preset_data7(n))
                        Else
                            TextBox7.Text = TextBox7.Text + Chr(13) + Chr(10) & Val(receved_preset_data7(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox8.Text = Val(receved_preset_data8(n))
                        Else
                            TextBox8.Text = TextBox8.Text + Chr(13) + Chr(10) & Val(receved_preset_data8(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox9.Text = Val(receved_preset_data9(n))
                        Else
                            TextBox9.Text = TextBox9.Text + Chr(13) + Chr(10) & Val(receved_preset_data9(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox10.Text = Val(receved_preset_data10(n))
                        Else
                            TextBox10.Text = TextBox10.Text + Chr(13) + Chr(10) & Val(receved_preset_data10(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox11.Text = Val(receved_preset_data11(n))
                        Else
                            TextBox11.Text = TextBox11.Text + Chr(13) + Chr(10) & Val(receved_preset_data11(n))
                        End If

                    Next
                    For n = 1 To 64
                        If n = 1 Then
                            TextBox12.Text = Val(receved_preset_data12(n))
                        Else
                            TextBox12.Text = TextBox12.Text + Chr(13) + Chr(10) & Val(receved_preset_data12(n))
                        End If

                    Next
                    ' Download finished: the status is reset and the bar is cleared before packet
                    ' returns to idle.
                    ToolStripStatusLabel1.Text = "USB preset data transfer is complete"
                    ToolStripProgressBar1.Value = 0
                    packet = 2

                End If
                ' Reached for every packet value not handled by the 3 to 13 branches: 14 and 15
                ' after the display above, and also 1, 2, 20 and 30. All of them end at 2.
                packet = 2
            End If
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Asks before End stops the process; No simply returns to the form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Dim response As Integer
        response = MsgBox("Are you sure that you wish to leave?", vbYesNo, "Function Generator mkII v1.0")   ' Define the message
        If response = vbYes Then
            End
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox.Show()
    End Sub

    ''' <summary>
    ''' Starts the handshake. Byte 1 = &amp;H31, and bytes 2 to 6 carry the current day, month,
    ''' year, hour and minute. packet 1 tells OnRead to expect the reply. initial_comms_timeout
    ''' reports an error if packet is still 1 at its first tick.
    ''' </summary>
    Private Sub ConnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectToolStripMenuItem.Click
        ToolStripStatusLabel1.Text = "USB Connecting..."
        BufferOut(1) = &H31
        BufferOut(2) = DateAndTime.Day(Now)
        BufferOut(3) = DateAndTime.Month(Now)
        ' Year(Now) is turned into text, and Mid from position 2 drops its first digit, so a
        ' four-digit year leaves its last three digits as a number. That result is converted to
        ' Byte, so it must be at most 255.
        BufferOut(4) = Mid(DateAndTime.Year(Now), 2)
        BufferOut(5) = DateAndTime.Hour(Now)
        BufferOut(6) = DateAndTime.Minute(Now)

        ' The buffer is passed by its first element. Bytes 1 onward carry the payload set above.
        hidWriteEx(VendorID, ProductID, BufferOut(0))
        packet = 1
        initial_comms_timeout.Enabled = True

    End Sub

    ''' <summary>
    ''' Acts only while packet is still 1, and switches itself off so the message appears once. If a
    ''' reply has already moved packet elsewhere, the tick does nothing.
    ''' </summary>
    Private Sub initial_comms_timeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles initial_comms_timeout.Tick
        If packet = 1 Then
            initial_comms_timeout.Enabled = False
            MsgBox("USB connection error" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Please check cable", vbExclamation, "Function Generator mkII v1.0")
            ToolStripStatusLabel1.Text = "USB Connection Error"

        End If
    End Sub

    ''' <summary>
    ''' Locks the menus and boxes, then sets packet to 1 so OnRead can match the &amp;H33
    ''' acknowledgement. It sends byte 1 = &amp;H31, with bytes 2 to 6 left from the last Connect.
    ''' The timeout timer is stopped first, so no error appears if the device does not answer.
    ''' </summary>
    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        GetWaveDataToolStripMenuItem1.Enabled = False
        UploadPresetDataToolStripMenuItem.Enabled = False
        DisconnectToolStripMenuItem.Enabled = False
        ConnectToolStripMenuItem.Enabled = True
        initial_comms_timeout.Enabled = False
        InstallFactoryPresetsToNVRAMToolStripMenuItem.Enabled = False
        UserPressetToolStripMenuItem.Enabled = False
        packet = 1

        BufferOut(1) = &H31
        hidWriteEx(VendorID, ProductID, BufferOut(0))
        'disable all boxes etc on front-panel

        ToolStripStatusLabel1.Text = "USB Disconnected"
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox5.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TextBox8.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TextBox11.Enabled = False
        TextBox12.Enabled = False

        Label1.Enabled = False
        Label2.Enabled = False
        Label3.Enabled = False
        Label4.Enabled = False
        Label5.Enabled = False
        Label6.Enabled = False
        Label7.Enabled = False
        Label8.Enabled = False
        Label9.Enabled = False
        Label10.Enabled = False
        Label11.Enabled = False
        Label12.Enabled = False
    End Sub

    ''' <summary>
    ''' Creates or empties the chosen file by opening and closing it at once. Nothing is written
    ''' here; Save fills the file later.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click

        Dim response As DialogResult
        Dim b As System.IO.FileStream

        SaveFileDialog1.Filter = "Function Generator Saved Projects|*.FGP"
        response = SaveFileDialog1.ShowDialog()
        If (response = Windows.Forms.DialogResult.OK) Then

            project_name = SaveFileDialog1.FileName
            b = SaveFileDialog1.OpenFile
            b.Close()

        End If

        ToolStripStatusLabel1.Text = project_name

    End Sub

    ''' <summary>
    ''' Unlocks all twelve boxes and labels and the user-preset menu without any exchange with the
    ''' device. packet is left unchanged.
    ''' </summary>
    Private Sub EnableBoxeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox8.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TextBox11.Enabled = True
        TextBox12.Enabled = True

        Label1.Enabled = True
        Label2.Enabled = True
        Label3.Enabled = True
        Label4.Enabled = True

        Label5.Enabled = True
        Label6.Enabled = True
        Label7.Enabled = True
        Label8.Enabled = True
        Label9.Enabled = True
        Label10.Enabled = True
        Label11.Enabled = True


        Label11.Enabled = True
        Label12.Enabled = True
        UserPressetToolStripMenuItem.Enabled = True


    End Sub

    ''' <summary>
    ''' Reads 66 lines from a fixed project path. Each line is converted with Val into a byte, so it
    ''' must be numeric text from 0 to 255; a blank line gives 0. q(2) to q(65) are shown as
    ''' TextBox1's 64 lines, and the first two lines are read but not shown.
    ''' </summary>
    Private Sub ReadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim a As Integer
        Dim q(66) As Byte

        Using file As New System.IO.StreamReader("C:\RenleRex\Function Generator mkII\Saved Projects\test.FGP")

            For a = 0 To 65
                q(a) = Val(file.ReadLine)
            Next

        End Using

        For a = 0 To 63
            If a = 0 Then
                TextBox1.Text = q(a + 2)
            Else
                TextBox1.Text = TextBox1.Text + Chr(13) + Chr(10) & q(a + 2)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Normalises each box to exactly 64 lines and rewrites the boxes with that text. It then
    ''' writes 12 × 64 = 768 lines to the chosen file, box by box, so Open finds box k starting at
    ''' line (k − 1) × 64.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim x As Integer
        Dim i As Integer
        Dim a As Integer
        Dim j As Integer

        SaveFileDialog1.Filter = "Function Generator Project Files|*.FGP"

        Dim r As String
        Dim file As System.IO.StreamWriter
        Dim f As System.IO.FileStream


        ' The dialog result is kept as text, and comparing it with DialogResult.OK converts it
        ' back. Only OK continues; a cancel leaves project_name and the file untouched.
        r = CStr(SaveFileDialog1.ShowDialog())

        If (r = DialogResult.OK) Then
            project_name = SaveFileDialog1.FileName
        Else
            Exit Sub
        End If

        f = SaveFileDialog1.OpenFile()
        f.Close() '    ' Tgis really writes the file NOW
        '              ' as you can see there is not much to write
        '              ' as we have to test and create the file if it is not
        '              ' there.

        project_name = SaveFileDialog1.FileName
        ' Rows 1 to 12 hold the boxes and columns 0 to 63 their lines; row 0 and columns 64 and 65
        ' are never filled.
        Dim sa(13, 65) As String

        x = 0
        ' Looks for the first line that is exactly one space, stopping at the box's last line or
        ' at index 64. The lines ahead of it are saved, and the rest of the 64 are "0".
        Do Until x = TextBox1.Lines.Length OrElse TextBox1.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop


        j = x


        For i = 0 To 63
            If i < j Then
                sa(1, i) = TextBox1.Lines(i)
            Else
                sa(1, i) = "0"
            End If
        Next

        ' The same scan and fill repeats for each remaining box, with row k of sa holding
        ' TextBoxk.
        x = 0
        Do Until x = TextBox2.Lines.Length OrElse TextBox2.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(2, i) = TextBox2.Lines(i)
            Else
                sa(2, i) = "0"
            End If
        Next


        x = 0
        Do Until x = TextBox3.Lines.Length OrElse TextBox3.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(3, i) = TextBox3.Lines(i)
            Else
                sa(3, i) = "0"
            End If
        Next

        x = 0
        Do Until x = TextBox4.Lines.Length OrElse TextBox4.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(4, i) = TextBox4.Lines(i)
            Else
                sa(4, i) = "0"
            End If
        Next

        x = 0
        Do Until x = TextBox5.Lines.Length OrElse TextBox5.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(5, i) = TextBox5.Lines(i)
            Else
                sa(5, i) = "0"
            End If
        Next

        x = 0
        Do Until x = TextBox6.Lines.Length OrElse TextBox6.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(6, i) = TextBox6.Lines(i)
            Else
                sa(6, i) = "0"
            End If
        Next

        x = 0
        Do Until x = TextBox7.Lines.Length OrElse TextBox7.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(7, i) = TextBox7.Lines(i)
            Else
                sa(7, i) = "0"
            End If
        Next

        x = 0
        Do Until x = TextBox8.Lines.Length OrElse TextBox8.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(8, i) = TextBox8.Lines(i)
            Else
                sa(8, i) = "0"
            End If
        Next

        x = 0
        Do Until x = TextBox9.Lines.Length OrElse TextBox9.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(9, i) = TextBox9.Lines(i)
            Else
                sa(9, i) = "0"
            End If
        Next


        x = 0
        Do Until x = TextBox10.Lines.Length OrElse TextBox10.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(10, i) = TextBox10.Lines(i)
            Else
                sa(10, i) = "0"
            End If
        Next

        x = 0
        Do Until x = TextBox11.Lines.Length OrElse TextBox11.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(11, i) = TextBox11.Lines(i)
            Else
                sa(11, i) = "0"
            End If
        Next

        x = 0
        Do Until x = TextBox12.Lines.Length OrElse TextBox12.Lines(x) = " "
            x = x + 1
            If (x = 64) Then Exit Do
        Loop

        j = x


        For i = 0 To 63
            If i < j Then
                sa(12, i) = TextBox12.Lines(i)
            Else
                sa(12, i) = "0"
            End If
        Next

        ' The boxes are cleared and rebuilt from sa, so the screen matches the file: padding zeros
        ' appear and lines past the cut-off disappear.
        TextBox1.Clear()
        TextBox2.Clear()
        TextBox3.Clear()
        TextBox4.Clear()
        TextBox5.Clear()
        TextBox6.Clear()
        TextBox7.Clear()
        TextBox8.Clear()
        TextBox9.Clear()
        TextBox10.Clear()
        TextBox11.Clear()
        TextBox12.Clear()

        For a = 0 To 63 Step 1
            If (a = 0) Then

                TextBox1.Text = sa(1, a)
                TextBox2.Text = sa(2, a)
                TextBox3.Text = sa(3, a)
                TextBox4.Text = sa(4, a)
                TextBox5.Text = sa(5, a)
                TextBox6.Text = sa(6, a)
                TextBox7.Text = sa(7, a)
                TextBox8.Text = sa(8, a)
                TextBox9.Text = sa(9, a)
                TextBox10.Text = sa(10, a)
                TextBox11.Text = sa(11, a)
                TextBox12.Text = sa(12, a)
            Else

                TextBox1.Text = TextBox1.Text + Chr(13) + Chr(10) + sa(1, a)
                TextBox2.Text = TextBox2.Text + Chr(13) + Chr(10) + sa(2, a)
                TextBox3.Text = TextBox3.Text + Chr(13) + Chr(10) + sa(3, a)
                TextBox4.Text = TextBox4.Text + Chr(13) + Chr(10) + sa(4, a)
                TextBox5.Text = TextBox5.Text + Chr(13) + Chr(10) + sa(5, a)
                TextBox6.Text = TextBox6.Text + Chr(13) + Chr(10) + sa(6, a)
                TextBox7.Text = TextBox7.Text + Chr(13) + Chr(10) + sa(7, a)
                TextBox8.Text = TextBox8.Text + Chr(13) + Chr(10) + sa(8, a)
                TextBox9.Text = TextBox9.Text + Chr(13) + Chr(10) + sa(9, a)
                TextBox10.Text = TextBox10.Text + Chr(13) + Chr(10) + sa(10, a)
                TextBox11.Text = TextBox11.Text + Chr(13) + Chr(10) + sa(11, a)
                TextBox12.Text = TextBox12.Text + Chr(13) + Chr(10) + sa(12, a)
            End If
        Next

        ' False overwrites any existing content. Each WriteLine adds a line break, so every value
        ' sits on its own line.
        file = My.Computer.FileSystem.OpenTextFileWriter(project_name, False)

        For a = 0 To 63 Step 1
            file.WriteLine(sa(1, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(2, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(3, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(4, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(5, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(6, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(7, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(8, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(9, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(10, a))
        Next

        For a = 0 To 63 Step 1
            file.WriteLine(sa(11, a))
        Next


        For a = 0 To 63 Step 1
            file.WriteLine(sa(12, a))
        Next

        file.Close()

        ToolStripStatusLabel1.Text = "Project Saved: " + project_name

    End Sub

    ''' <summary>
    ''' Loads a project file into the twelve boxes, 64 lines each, in the layout Save writes.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        Dim i As Integer
        Dim b As String
        Dim z(780) As String

        OpenFileDialog1.Title = "Please Select a File"
        OpenFileDialog1.InitialDirectory = "C:\RenleRex\Function Generator mkII\Saved Projects"
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.Filter = "Function Generator Project Files (*.FGP)|*.FGP"

        b = CStr(OpenFileDialog1.ShowDialog())

        If (b = DialogResult.OK) Then
            project_name = OpenFileDialog1.FileName

            ' Lines are read until end of file into z, which has 781 slots; that is enough for the
            ' 768 lines Save writes.
            FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)

            i = 0
            Do While Not EOF(1)
                z(i) = LineInput(1)
                'All information is read to the array then into the appropriate data form
                i = i + 1

            Loop
            FileClose(1)

            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox1.Text = Mid(z(i), 4)

                Else

                    TextBox1.Text = TextBox1.Text + Chr(13) + Chr(10) + z(i)
                End If
            Next


            ' Box k reads lines (k − 1) × 64 to (k − 1) × 64 + 63, here 64 to 127. The later boxes
            ' use offsets 128, 192 and so on, up to 704 for box 12.
            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox2.Text = z(i + 64)

                Else

                    TextBox2.Text = TextBox2.Text + Chr(13) + Chr(10) + z(i + 64)
                End If
            Next


            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox3.Text = z(i + 128)

                Else

                    TextBox3.Text = TextBox3.Text + Chr(13) + Chr(10) + z(i + 128)
                End If
            Next


            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox4.Text = z(i + 192)

                Else

                    TextBox4.Text = TextBox4.Text + Chr(13) + Chr(10) + z(i + 192)
                End If
            Next


            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox5.Text = z(i + 256)

                Else

                    TextBox5.Text = TextBox5.Text + Chr(13) + Chr(10) + z(i + 256)
                End If
            Next


            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox6.Text = z(i + 320)

                Else

                    TextBox6.Text = TextBox6.Text + Chr(13) + Chr(10) + z(i + 320)
                End If
            Next


            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox7.Text = z(i + 384)

                Else

                    TextBox7.Text = TextBox7.Text + Chr(13) + Chr(10) + z(i + 384)
                End If
            Next


            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox8.Text = z(i + 448)

                Else

                    TextBox8.Text = TextBox8.Text + Chr(13) + Chr(10) + z(i + 448)
                End If
            Next

            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox9.Text = z(i + 512)

                Else

                    TextBox9.Text = TextBox9.Text + Chr(13) + Chr(10) + z(i + 512)
                End If
            Next

            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox10.Text = z(i + 576)

                Else

                    TextBox10.Text = TextBox10.Text + Chr(13) + Chr(10) + z(i + 576)
                End If
            Next


            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox11.Text = z(i + 640)

                Else

                    TextBox11.Text = TextBox11.Text + Chr(13) + Chr(10) + z(i + 640)
                End If
            Next


            For i = 0 To 63 Step 1
                If (i = 0) Then

                    TextBox12.Text = z(i + 704)

                Else

                    TextBox12.Text = TextBox12.Text + Chr(13) + Chr(10) + z(i + 704)
                End If
            Next


            ToolStripStatusLabel1.Text = "Project loaded: " + project_name

        End If

    End Sub


    ''' <summary>
    ''' Sends the opening byte &amp;H46, pauses 1 s, then sends twelve 64-byte reports, one per box,
    ''' with 2 s after each. The UI thread is blocked for about 25 s in total.
    ''' </summary>
    Private Sub UploadPresetDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadPresetDataToolStripMenuItem.Click
        Dim x As Integer
        Dim y As Integer

        packet = 20

        BufferOut(1) = &H46
        hidWriteEx(VendorID, ProductID, BufferOut(0))

        ToolStripStatusLabel1.Text.Remove(0)
        ToolStripStatusLabel1.Text = "Transferring Presets"
        ' Thread.Sleep blocks the UI thread, so no window messages are handled during the pause.
        System.Threading.Thread.Sleep(1000)

        If (packet = 20) Then
            ' Every box needs at least 64 lines, each convertible to a byte from 0 to 255. A
            ' shorter box or an out-of-range value throws here, before any preset report is
            ' written.
            For x = 0 To 63
                send(1, x) = CByte(TextBox1.Lines(x))
                send(2, x) = CByte(TextBox2.Lines(x))
                send(3, x) = CByte(TextBox3.Lines(x))
                send(4, x) = CByte(TextBox4.Lines(x))
                send(5, x) = CByte(TextBox5.Lines(x))
                send(6, x) = CByte(TextBox6.Lines(x))
                send(7, x) = CByte(TextBox7.Lines(x))
                send(8, x) = CByte(TextBox8.Lines(x))
                send(9, x) = CByte(TextBox9.Lines(x))
                send(10, x) = CByte(TextBox10.Lines(x))
                send(11, x) = CByte(TextBox11.Lines(x))
                send(12, x) = CByte(TextBox12.Lines(x))
            Next

            ToolStripStatusLabel1.Text = "Transferring Preset 1"
            ToolStripProgressBar1.Value = 0

            ' Column c of row 1 goes to BufferOut(c + 1), filling payload bytes 1 to 64. The same
            ' pattern repeats for each preset, with progress values 0, 8, 16, 24, 32, 40, 52, 60,
            ' 68, 76, 90 and 98.
            For y = 1 To 64
                BufferOut(y) = send(1, y - 1)
            Next
            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 2"
            ToolStripProgressBar1.Value = 8

            For y = 1 To 64
                BufferOut(y) = send(2, y - 1)
            Next
            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 3"
            ToolStripProgressBar1.Value = 16

            For y = 1 To 64
                BufferOut(y) = send(3, y - 1)
            Next
            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 4"
            ToolStripProgressBar1.Value = 24

            For y = 1 To 64
                BufferOut(y) = send(4, y - 1)
            Next

            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 5"
            ToolStripProgressBar1.Value = 32

            For y = 1 To 64
                BufferOut(y) = send(5, y - 1)
            Next

            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 6"
            ToolStripProgressBar1.Value = 40

            For y = 1 To 64
                BufferOut(y) = send(6, y - 1)
            Next

            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 7"
            ToolStripProgressBar1.Value = 52

            For y = 1 To 64
                BufferOut(y) = send(7, y - 1)
            Next
            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 8"
            ToolStripProgressBar1.Value = 60

            For y = 1 To 64
                BufferOut(y) = send(8, y - 1)
            Next

            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)


            ToolStripStatusLabel1.Text = "Transferring Preset 9"
            ToolStripProgressBar1.Value = 68

            For y = 1 To 64
                BufferOut(y) = send(9, y - 1)
            Next

            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 10"
            ToolStripProgressBar1.Value = 76

            For y = 1 To 64
                BufferOut(y) = send(10, y - 1)
            Next

            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 11"
            ToolStripProgressBar1.Value = 90

            For y = 1 To 64
                BufferOut(y) = send(11, y - 1)
            Next

            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "Transferring Preset 12"
            ToolStripProgressBar1.Value = 98

            For y = 1 To 64
                BufferOut(y) = send(12, y - 1)
            Next

            hidWriteEx(VendorID, ProductID, BufferOut(0))
            System.Threading.Thread.Sleep(2000)

            ToolStripStatusLabel1.Text = "USB Data Transfer is complete"
            ToolStripProgressBar1.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Sets packet to 3 before writing &amp;H3C. OnRead then stores the next report as preset 1 and
    ''' the eleven after it as presets 2 to 12.
    ''' </summary>
    Private Sub GetWaveDataToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetWaveDataToolStripMenuItem1.Click
        packet = 3
        BufferOut(1) = &H3C
        hidWriteEx(VendorID, ProductID, BufferOut(0))

    End Sub

    ''' <summary>
    ''' Each tick of some_delay sets timepassed to 1; nothing here sets it back.
    ''' </summary>
    Private Sub some_delay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles some_delay.Tick
        timepassed = 1

    End Sub

    ''' <summary>
    ''' Copies TextBox1's first 64 lines into chart rows 1 to 64 and shows the chart form. Each line
    ''' is converted when assigned to Data, so it must be numeric text, and the box must have at
    ''' least 64 lines. The handlers for presets 2 to 12 below do the same for their own box.
    ''' </summary>
    Private Sub Preset1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset1ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 

        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox1.Lines(i)
        Next

        graphical_analysis.Show()
    End Sub

    ''' <summary>
    ''' Same as preset 1, reading TextBox2.
    ''' </summary>
    Private Sub Preset2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset2ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 

        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox2.Lines(i)
        Next
        graphical_analysis.Show()

    End Sub

    Private Sub Preset3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset3ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox3.Lines(i)
        Next
        graphical_analysis.Show()

    End Sub

    ''' <summary>
    ''' Same as preset 1, reading TextBox4.
    ''' </summary>
    Private Sub Preset4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset4ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 

        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox4.Lines(i)
        Next
        graphical_analysis.Show()
    End Sub

    Private Sub Preset5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset5ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox5.Lines(i)
        Next
        graphical_analysis.Show()
    End Sub

    Private Sub Preset6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset6ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox6.Lines(i)
        Next
        graphical_analysis.Show()
    End Sub

    Private Sub Preset7ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset7ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox7.Lines(i)
        Next
        graphical_analysis.Show()
    End Sub

    Private Sub Preset8ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset8ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox8.Lines(i)
        Next
        graphical_analysis.Show()

    End Sub

    ''' <summary>
    ''' Same as preset 1, reading TextBox9.
    ''' </summary>
    Private Sub Preset9ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset9ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox9.Lines(i)
        Next
        graphical_analysis.Show()

    End Sub

    Private Sub Preset10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset10ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox10.Lines(i)
        Next
        graphical_analysis.Show()

    End Sub

    Private Sub Preset11ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset11ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox11.Lines(i)
        Next
        graphical_analysis.Show()

    End Sub

    ''' <summary>
    ''' Same as preset 1, reading TextBox12, the last box.
    ''' </summary>
    Private Sub Preset12ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preset12ToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        For i = 0 To 63
            graphical_analysis.MSChar1.Row = i + 1
            graphical_analysis.MSChar1.Data = TextBox12.Lines(i)
        Next
        graphical_analysis.Show()

    End Sub

    ''' <summary>
    ''' The MsgBox result is kept in the field j. Cancel only updates the status. OK sets packet to
    ''' 30 before sending &amp;HC8, so OnRead checks the reply for &amp;HFF. The status already
    ''' reads as installing while the question is open.
    ''' </summary>
    Private Sub InstallFactoryPresetsToNVRAMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallFactoryPresetsToNVRAMToolStripMenuItem.Click
        ToolStripStatusLabel1.Text = "Factory Presets Installing...Please wait"
        j = MsgBox("This will install/re-install the factory presets to the NVRAM chip." + Chr(13) + Chr(10) + "This process will take approximately 20 seconds to complete, please click OK and wait for the completed message to show", vbOKCancel, "Function Generator mkII v1.0 - Install Factory Presets")
        If (j = vbCancel) Then
            ToolStripStatusLabel1.Text = "Factory Presets Installation Cancelled"
        Else
            packet = 30
            BufferOut(1) = &HC8
            hidWriteEx(VendorID, ProductID, BufferOut(0))
            ToolStripStatusLabel1.Text = "Factory Presets Installing...Please wait"
        End If
    End Sub

    Private Sub DACCalibrationToolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DACCalibrationToolToolStripMenuItem.Click
        'There are currently two DAC Calibration tools available one uses polynomial correction and the other linear interpolation


    End Sub

    ''' <summary>
    ''' Shows the polynomial tool form, then zeros its 256 chart rows: Chart1 columns 1 and 2, and
    ''' Chart2 column 1, with row labels cleared. Each row is selected before Data is set, so the
    ''' zero goes to that row.
    ''' </summary>
    Private Sub PolynomialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PolynomialToolStripMenuItem.Click
        Dim i As Integer
        'For this we load the preset data up 
        dac_calibration.Show()

        For i = 1 To 256
            With dac_calibration.Chart1
                .Column = 1
                .Row = i
                .RowLabel = ""
                .Data = 0
                .Column = 2
                .Row = i
                .Data = 0
            End With

            With dac_calibration.Chart2
                .Column = 1
                .Row = i
                .Data = 0
                .RowLabel = ""
            End With
        Next

    End Sub

    ''' <summary>
    ''' Zeros the same 256 rows on the linear tool's two charts before showing that form.
    ''' </summary>
    Private Sub LinearInterpolationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearInterpolationToolStripMenuItem.Click
        Dim i As Integer
        For i = 1 To 256
            With DAC_Calibration_Linear.Chart1
                .Column = 1
                .Row = i
                .RowLabel = ""
                .Data = 0
                .Column = 2
                .Row = i
                .Data = 0
            End With

            With DAC_Calibration_Linear.Chart2
                .Column = 1
                .Row = i
                .Data = 0
                .RowLabel = ""
            End With
        Next

        DAC_Calibration_Linear.Show()
    End Sub

    Private Sub AdjustPresetsToDACCalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdjustPresetsToDACCalibrationToolStripMenuItem.Click

        OpenFileDialog1.Title = "Please Select a File"
        OpenFileDialog1.InitialDirectory = "C:\RenleRex\Function Generator mkII\DAC Calibration Files"
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.Filter = "DAC Calibration Files (*.dcf)|*.dcf"

        results = CStr(OpenFileDialog1.ShowDialog())

        If (results = DialogResult.OK) Then

            calibration_name = OpenFileDialog1.FileName

            FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)

            z = 0
            Do While Not EOF(1)
                txt(z) = LineInput(1)
                'All information is read to the array then into the appropriate data form
                z = z + 1

            Loop
            ' FileClose with no argument closes every file opened with FileOpen, including number
            ' 1.
            FileClose()

            Select Case txt(0)
                Case "ï»¿1"
                    MsgBox("The Calibration file selected assumes a polynomial correction is in place", vbInformation, "Function Generator mkII v1.0 - Calibration File Loaded")
                    polynomial()
            End Select

            Select Case txt(0)
                Case "ï»¿2"
                    MsgBox("The Calibration file selected assumes a linear interpolation correction is in place", vbInformation, "Function Generator mkII v1.0 - Calibration File Loaded")
                    linear_interpolation()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Replaces each box's 64 samples with the inputs that make a quadratic curve built from four
    ''' calibration values reach each sample's scaled target. Results are rounded and written back
    ''' into the same box.
    ''' </summary>
    Private Sub polynomial()

        Dim i1 As Double
        Dim v0 As Double
        Dim check1 As Double
        Dim yerror As Double
        Dim check2 As Double

        Dim b3 As Integer
        Dim b1 As Integer
        Dim b2 As Integer

        Dim v2 As Double
        Dim v1 As Double
        Dim b0 As Integer

        Dim a As Double
        Dim i5 As Double
        Dim i6 As Double
        Dim i4 As Double
        Dim bx As Double
        Dim check3 As Double
        Dim delta_tot As Double
        Dim b As Double
        Dim discriminant As Double
        Dim quadr_root As Double
        Dim neg_b_x As Double
        Dim solution As Double
        Dim c As Double
        Dim i3 As Double
        Dim xline As Double
        Dim v3 As Double
        Dim check4 As Double
        Dim check5 As Double
        Dim e1 As Double
        Dim e2 As Double
        Dim e3 As Double
        Dim e4 As Double

        Dim i2 As Double
        Dim x As Integer

        Dim new_i(64) As Double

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

        xline = txt(15)
        yerror = txt(16)
        delta_tot = txt(17)
        discriminant = txt(18)
        quadr_root = txt(19)
        neg_b_x = txt(20)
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

        v3 = txt(34)
        v2 = txt(35)
        v1 = txt(36)
        v0 = txt(37)

        ' The steps below give a = (v3 − v0 − 3.95 × (v2 − v1)) / 60930, b = v1 − v0 and c = v0.
        ' These define the curve c + b·y − a·y² that the loops invert.
        i1 = v2 - v1
        i2 = 3.95
        i3 = i2 * i1

        i4 = v3 - v0
        i5 = i4 - i3


        'Quadriatic formula, x = (-b (+/-) (sqrt(x ^ 2 - 4 * a * y))) / (2 * a)

        'The formula solves in 4 parts

        'Part 1 solves b ^ 2 (b is the offset from the lowest value at 8)
        'Part 2 solves 4 * a * y where a is gradient and y is offset from the lowest number we are looking for 
        'Part 3 solves (sqrt(part 1 - part 2)) where part 1 is the x ^ 2 minus part 2
        'Part 4 solves part 3 by 2 times a


        'All is added together, (x=(-b + (-Part 4))) / (2 * a) gives us the angle that we can then input into the va to raster the dac system
        i6 = 60930

        a = (i5 / i6)

        b = v1 - v0
        c = v0

        For x = 0 To 63 Step 1

            ' For sample s, the target is xline = v3 × s / 255. new_i is the y where c + b·y −
            ' a·y² equals xline, found by the quadratic formula, negated and clamped at 0. With v3
            ' = 10, v2 = 2, v1 = 1 and v0 = 0: a ≈ 0.0000993, b = 1, c = 0. Then s = 255 gives a
            ' discriminant ≈ 0.99603 and y ≈ 10.01, shown as 10, and s = 0 gives 0.
            xline = v3 * TextBox1.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot
            ' If the value under the root is negative, Sqrt gives NaN. NaN fails the < 0 test
            ' below, so the box shows NaN for that sample. If a is 0, the division gives
            ' infinity or NaN instead of a number.
            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)
            new_i(x) = solution * -1
            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If
        Next

        ' Values are rounded to whole numbers with Math.Round, which rounds halves to even, and
        ' become the box's 64 lines in place of the input. The same compute-then-write pair
        ' repeats for each box and reuses new_i.
        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox1.Text = Math.Round(new_i(x), 0)
            Else
                TextBox1.Text = TextBox1.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next

        ' Box 2 uses the same a, b, c and v3 as box 1; only the input lines differ.
        For x = 0 To 63 Step 1
            xline = v3 * TextBox2.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox2.Text = Math.Round(new_i(x), 0)
            Else
                TextBox2.Text = TextBox2.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next

        For x = 0 To 63 Step 1
            xline = v3 * TextBox3.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox3.Text = Math.Round(new_i(x), 0)
            Else
                TextBox3.Text = TextBox3.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next
        ' Box 4 repeats the same inversion; every box must have at least 64 numeric lines, or the
        ' conversion throws.
        For x = 0 To 63 Step 1
            xline = v3 * TextBox4.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox4.Text = Math.Round(new_i(x), 0)
            Else
                TextBox4.Text = TextBox4.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next

        For x = 0 To 63 Step 1
            xline = v3 * TextBox5.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox5.Text = Math.Round(new_i(x), 0)
            Else
                TextBox5.Text = TextBox5.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next

        For x = 0 To 63 Step 1
            xline = v3 * TextBox6.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox6.Text = Math.Round(new_i(x), 0)
            Else
                TextBox6.Text = TextBox6.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next

        For x = 0 To 63 Step 1
            xline = v3 * TextBox7.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox7.Text = Math.Round(new_i(x), 0)
            Else
                TextBox7.Text = TextBox7.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next

        For x = 0 To 63 Step 1
            xline = v3 * TextBox8.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox8.Text = Math.Round(new_i(x), 0)
            Else
                TextBox8.Text = TextBox8.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next


        ' Box 9 repeats the inversion with the same curve constants.
        For x = 0 To 63 Step 1
            xline = v3 * TextBox9.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox9.Text = Math.Round(new_i(x), 0)
            Else
                TextBox9.Text = TextBox9.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next

        For x = 0 To 63 Step 1
            xline = v3 * TextBox10.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox10.Text = Math.Round(new_i(x), 0)
            Else
                TextBox10.Text = TextBox10.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next
        For x = 0 To 63 Step 1
            xline = v3 * TextBox11.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox11.Text = Math.Round(new_i(x), 0)
            Else
                TextBox11.Text = TextBox11.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next
        ' Box 12 is the last to be inverted and rewritten.
        For x = 0 To 63 Step 1
            xline = v3 * TextBox12.Lines(x) / 255
            yerror = c - xline
            delta_tot = 4 * a * yerror
            discriminant = Math.Pow(b, 2) + delta_tot

            quadr_root = Math.Sqrt(discriminant)
            neg_b_x = -b + quadr_root
            solution = neg_b_x / (2 * a)

            new_i(x) = solution * -1

            If (new_i(x) < 0) Then
                new_i(x) = 0
            End If

        Next

        For x = 0 To 63 Step 1
            If x = 0 Then
                TextBox12.Text = Math.Round(new_i(x), 0)
            Else
                TextBox12.Text = TextBox12.Text + Chr(13) + Chr(10) & Math.Round(new_i(x), 0)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Corrects each box's 64 samples with one of three straight-line segments, chosen by the
    ''' sample value, and writes whole numbers back into the box.
    ''' </summary>
    Private Sub linear_interpolation()
        Dim m0 As Double
        Dim x0 As Double
        Dim m1 As Double
        Dim x1 As Double
        Dim m2 As Double
        Dim x2 As Double
        Dim offset0 As Double
        Dim offset1 As Double
        Dim offset2 As Double
        Dim n As Double
        Dim x_out As Double
        Dim m_in As Double
        Dim offset_m As Double

        x_out = CDbl(txt(1))
        offset_m = CDbl(txt(2))
        m_in = CDbl(txt(3))
        n = CDbl(txt(4))

        x0 = CDbl(txt(5))
        offset0 = CDbl(txt(6))
        m0 = CDbl(txt(7))

        x1 = CDbl(txt(8))
        offset1 = CDbl(txt(9))
        m1 = CDbl(txt(10))

        x2 = CDbl(txt(11))
        offset2 = CDbl(txt(12))
        m2 = CDbl(txt(13))

        ' Every preset box is corrected, as the polynomial correction does.
        For Each box As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12}
            For a As Integer = 0 To 63 Step 1
                ' Segment choice: s ≤ 64 uses m0 and offset0, 64 < s ≤ 126 uses m1 and offset1,
                ' and s ≥ 127 uses m2 and offset2. A fraction between 126 and 127 matches none and
                ' keeps whatever iout(a) held. Example: x_out 255, s 51, m0 0 and offset0 0.01
                ' give (204 / 255 − 0) / 0.01 = 80.
                If (CDbl(box.Lines(a)) <= 64) Then
                    iout(a) = Math.Round(((x_out - CDbl(box.Lines(a))) / 255 - m0) / offset0, 0)
                    ' A negative result is made positive, so the magnitude is written. An offset
                    ' of 0 gives an infinite or NaN result instead of a number.
                    If iout(a) < 0 Then iout(a) = iout(a) * -1
                End If
                If (CDbl(box.Lines(a)) > 64 AndAlso CDbl(box.Lines(a)) <= 126) Then
                    iout(a) = Math.Round(((x_out - CDbl(box.Lines(a))) / 255 - m1) / offset1, 0)
                    If iout(a) < 0 Then iout(a) = iout(a) * -1
                End If
                If (CDbl(box.Lines(a)) >= 127) Then
                    iout(a) = Math.Round(((x_out - CDbl(box.Lines(a))) / 255 - m2) / offset2, 0)
                    If iout(a) < 0 Then iout(a) = iout(a) * -1
                End If
            Next

            ' The box is rewritten from iout(0) to iout(63) as 64 lines joined by CR LF, each
            ' shown as whole-number text.
            For a As Integer = 0 To 63 Step 1
                If (a = 0) Then
                    box.Text = CStr(iout(a))
                Else
                    box.Text = box.Text + Chr(13) + Chr(10) + CStr(iout(a))
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Asks for both ids and writes them as two lines to the config file Form1_Load reads. It then
    ''' ends the program, so the new ids take effect at the next start.
    ''' </summary>
    Private Sub VendorIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VendorIDToolStripMenuItem.Click
        Dim vendor_id As Integer
        Dim product_id As Integer
        Dim file As System.IO.StreamWriter

        ' A cancel or a non-number leaves before the file is opened, so the saved ids stay.
        If Not Integer.TryParse(InputBox("Please provide the vendor id number that you have choosen for the USB interface chip", "Function Generator mkII v1.0 - Vendor ID Number"), vendor_id) Then Exit Sub
        If Not Integer.TryParse(InputBox("Please provide the product id number that you have choosen for the USB interface chip", "Function Generator mkII v1.0 - Product ID Number"), product_id) Then Exit Sub
        file = My.Computer.FileSystem.OpenTextFileWriter("C:\RenleRex\Function Generator mkII\USBIDs.cfg", False)   'folder must be present on the C:\ drive and trying to open a file that does not exit returns an error.

        ' Each id is written as decimal text on its own line: vendor first, then product, matching
        ' the order Form1_Load expects.
        file.WriteLine(vendor_id)
        file.WriteLine(product_id)

        file.Close()

        MsgBox("Vendor and Product ID of your function generator has now been saved. - Please re-start the program", vbInformation, "Function Generator mkII v1.0 - Vendor and Product IDs Saved")
        End
    End Sub
End Class
