' Stand-in for the USB HID interface DLL and for the function generator on the other end of the
' cable, neither of which can be had here. The DLL told the form of devices and reports through
' window messages; here they reach the form through its message loop (BeginInvoke), never inside
' hidWriteEx. Reports are 65 bytes, byte 0 the report id and bytes 1 to 64 the data; the callers
' hand over the first element of their buffer, as the DLL received a pointer. The device answers
' only to DeviceVendorID and DeviceProductID, counts as plugged in from ConnectToHID on, and keeps
' its twelve 64-sample presets in memory that starts at zero and lives for the run.
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Public Module HIDInterface
    Public Const DeviceVendorID As Integer = 1240
    Public Const DeviceProductID As Integer = 1
    Private Const DeviceHandle As Integer = 1
    Private Const ReportSize As UInteger = 65

    Private host As Form
    Private readNotify As Boolean
    Private ReadOnly pending As New Queue(Of Byte())

    ' The device's side
    Private connected As Boolean
    Private connections As Integer
    Private ReadOnly lastConnected(4) As Byte
    Private ReadOnly presets(11, 63) As Byte
    Private uploadLeft As Integer

    Public Sub ConnectToHID(ByVal form As Form)
        host = form
        form.BeginInvoke(New MethodInvoker(Sub()
                                               CObj(form).OnPlugged(DeviceHandle)
                                               CObj(form).OnChanged()
                                           End Sub))
    End Sub

    Public Sub DisconnectFromHID()
        host = Nothing
        readNotify = False
        pending.Clear()
    End Sub

    Public Function hidGetHandle(ByVal VendorID As Integer, ByVal ProductID As Integer) As Integer
        Return If(VendorID = DeviceVendorID AndAlso ProductID = DeviceProductID, DeviceHandle, 0)
    End Function

    Public Function hidGetVendorID(ByVal Handle As Integer) As Integer
        Return If(Handle = DeviceHandle, DeviceVendorID, 0)
    End Function

    Public Function hidGetProductID(ByVal Handle As Integer) As Integer
        Return If(Handle = DeviceHandle, DeviceProductID, 0)
    End Function

    Public Sub hidSetReadNotify(ByVal Handle As Integer, ByVal Value As Boolean)
        If Handle <> DeviceHandle Then Return
        readNotify = Value
        For n As Integer = 1 To pending.Count
            Notify()
        Next
    End Sub

    Public Function hidRead(ByVal Handle As Integer, ByRef Report As Byte) As Boolean
        If Handle <> DeviceHandle OrElse pending.Count = 0 Then Return False
        Dim data As Byte() = pending.Dequeue()
        Unsafe.CopyBlock(Report, data(0), ReportSize)
        Return True
    End Function

    Public Function hidWriteEx(ByVal VendorID As Integer, ByVal ProductID As Integer, ByRef Report As Byte) As Boolean
        If hidGetHandle(VendorID, ProductID) <> DeviceHandle Then Return False
        Dim data(CInt(ReportSize) - 1) As Byte
        Unsafe.CopyBlock(data(0), Report, ReportSize)
        Receive(data)
        Return True
    End Function

    ' Raises OnRead for one pending report once the form's message loop gets to it.
    Private Sub Notify()
        Dim form As Form = host
        If form Is Nothing Then Return
        form.BeginInvoke(New MethodInvoker(Sub()
                                               If readNotify AndAlso pending.Count > 0 Then CObj(form).OnRead(DeviceHandle)
                                           End Sub))
    End Sub

    Private Sub Reply(ByVal data As Byte())
        pending.Enqueue(data)
        If readNotify Then Notify()
    End Sub

    ' The function generator: 0x31 connects (answered by 0x32, the connection id and the date of
    ' the previous connection) or, while connected, disconnects (answered by 0x33); 0x3C sends the
    ' twelve presets; 0x46 takes the next twelve reports as presets 1 to 12; 0xC8 writes the
    ' factory presets and answers 0xFF.
    Private Sub Receive(ByVal data As Byte())
        Dim answer(CInt(ReportSize) - 1) As Byte
        If uploadLeft > 0 Then
            For x As Integer = 0 To 63
                presets(12 - uploadLeft, x) = data(x + 1)
            Next
            uploadLeft -= 1
            Return
        End If
        Select Case data(1)
            Case &H31
                If connected Then
                    answer(1) = &H33
                Else
                    connections += 1
                    answer(1) = &H32
                    answer(2) = CByte(connections And &HFF)
                    answer(3) = CByte((connections >> 8) And &HFF)
                    Array.Copy(lastConnected, 0, answer, 6, 5)
                    Array.Copy(data, 2, lastConnected, 0, 5)
                End If
                connected = Not connected
                Reply(answer)
            Case &H3C
                For p As Integer = 0 To 11
                    Dim preset(CInt(ReportSize) - 1) As Byte
                    For x As Integer = 0 To 63
                        preset(x + 1) = presets(p, x)
                    Next
                    Reply(preset)
                Next
            Case &H46
                uploadLeft = 12
            Case &HC8
                For p As Integer = 0 To 11
                    For x As Integer = 0 To 63
                        presets(p, x) = FactorySample(p Mod 6, x)
                    Next
                Next
                answer(1) = &HFF
                Reply(answer)
        End Select
    End Sub

    ' Sine, triangle, square, rising and falling sawtooth and rectified sine, one period in 64
    ' samples from 0 to 255; presets 7 to 12 repeat presets 1 to 6.
    Private Function FactorySample(ByVal kind As Integer, ByVal x As Integer) As Byte
        Select Case kind
            Case 0
                Return CByte(Math.Round(127.5 + 127.5 * Math.Sin(2 * Math.PI * x / 64)))
            Case 1
                Return CByte(Math.Round(255 * (1 - Math.Abs(x - 32) / 32)))
            Case 2
                Return If(x < 32, CByte(255), CByte(0))
            Case 3
                Return CByte(Math.Round(x * 255 / 63))
            Case 4
                Return CByte(255 - Math.Round(x * 255 / 63))
            Case Else
                Return CByte(Math.Round(255 * Math.Abs(Math.Sin(Math.PI * x / 32))))
        End Select
    End Function
End Module
