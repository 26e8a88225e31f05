Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program in a working folder of its own, where its fixed C:\RenleRex paths land under
''' MONO_IOMAP=all.
''' </summary>
Public Module Bench
    Public ReadOnly Folder As String = Prepare()
    Public ReadOnly Config As String = Path("USBIDs.cfg")

    Private Function Prepare() As String
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), "fgmkii-" + Guid.NewGuid().ToString("N"))
        Dim home As String = IO.Path.Combine(root, "C:", "RenleRex", "Function Generator mkII")
        IO.Directory.CreateDirectory(IO.Path.Combine(home, "Saved Projects"))
        IO.Directory.CreateDirectory(IO.Path.Combine(home, "DAC Calibration Files"))
        Environment.CurrentDirectory = root
        Return home
    End Function

    Public Function Path(ByVal name As String) As String
        Return IO.Path.Combine(Folder, name)
    End Function

    ''' <summary>Writes USBIDs.cfg as the program writes it: UTF-8 with a byte-order mark.</summary>
    Public Sub WriteIds(ByVal vendor As Integer, ByVal product As Integer)
        IO.File.WriteAllText(Config, vendor & vbCrLf & product & vbCrLf, New UTF8Encoding(True))
    End Sub

    ''' <summary>Opens the main window with the stand-in device's ids, or other ids.</summary>
    Friend Function Start(ByVal device As Boolean) As frmUSB
        WriteIds(If(device, HIDInterface.DeviceVendorID, 4660), If(device, HIDInterface.DeviceProductID, 2))
        Return Start()
    End Function

    ''' <summary>Opens the main window on the USBIDs.cfg that is there.</summary>
    Friend Function Start() As frmUSB
        Dim form As New frmUSB
        form.Show()
        Settle()
        Return form
    End Function

    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 5)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Not condition()
            If Date.Now > until Then Throw New TimeoutException("the program did not get there")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Lets the message loop run for a while, for what may or may not come.</summary>
    Public Sub Settle(Optional ByVal seconds As Double = 0.5)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        WaitFor(Function() Date.Now > until, seconds + 1)
    End Sub

    ''' <summary>The program's default form instances, as its own code reaches them.</summary>
    Friend ReadOnly Property Forms As Function_Generator_mkII.My.MyProject.MyForms
        Get
            Return Function_Generator_mkII.My.MyProject.Forms
        End Get
    End Property

    Friend Function Field(ByVal form As Object, ByVal name As String) As Object
        Return form.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    Friend Function Lines(ByVal values As IEnumerable(Of Integer)) As String
        Return String.Join(vbCrLf, values)
    End Function

    ''' <summary>
    ''' Starts this program as "child job" and gives the exit code that it ended with, as it
    ''' reports it; Mono's own clean-up may fail after that.
    ''' </summary>
    Public Function RunChild(ByVal job As String) As Integer
        Dim start As New ProcessStartInfo("mono", """" + Assembly.GetExecutingAssembly().Location + """ " + job) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using child As Process = Process.Start(start)
            Dim ended As Match = Regex.Match(child.StandardOutput.ReadToEnd(), "ended (\d+)")
            child.WaitForExit()
            Return If(ended.Success, CInt(ended.Groups(1).Value), -1)
        End Using
    End Function

End Module

''' <summary>
''' This test program's own start, for the jobs whose handlers end the process with End:
''' "child job" starts the program as its start does, in the working folder of the parent,
''' and works the job from a timer once the main window shows.
''' </summary>
Public Module ChildProgram
    ''' <summary>Exit code 0 is the program's own End; 2 means the job did not end it.</summary>
    Public Sub Main(ByVal args() As String)
        Dim answers As String(), job As Action(Of frmUSB)
        Select Case args(0)
            Case "exit"
                answers = {"Are you sure", "Yes"}
                job = Sub(form) form.ExitToolStripMenuItem.PerformClick()
            Case "close"
                answers = {"Are you sure", "Yes"}
                job = Sub(form) form.Close()
            Case Else
                answers = {"vendor id", "=" & args(1), "product id", "=" & args(2)}
                job = Sub(form) form.VendorIDToolStripMenuItem.PerformClick()
        End Select
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.WriteLine("ended " & Environment.ExitCode)
        Dim dialogs As New Dialogs(answers)
        Dim script As New Timer With {.Interval = 200}
        AddHandler script.Tick, Sub()
                                    Dim form As frmUSB = Application.OpenForms.OfType(Of frmUSB)().FirstOrDefault()
                                    If form Is Nothing OrElse Not form.Visible Then Return
                                    script.Stop()
                                    job(form)
                                    Environment.Exit(2)
                                End Sub
        script.Start()
        Function_Generator_mkII.My.MyApplication.Main(args)
    End Sub
End Module

''' <summary>Steps of the device jobs, through the main window's menus.</summary>
Friend Module Steps
    Friend Function Boxes(ByVal form As frmUSB) As TextBox()
        Return {form.TextBox1, form.TextBox2, form.TextBox3, form.TextBox4, form.TextBox5, form.TextBox6,
                form.TextBox7, form.TextBox8, form.TextBox9, form.TextBox10, form.TextBox11, form.TextBox12}
    End Function

    ''' <summary>Connects and gives the connection id from the title.</summary>
    Friend Function Connect(ByVal form As frmUSB) As Integer
        form.ConnectToolStripMenuItem.PerformClick()
        WaitFor(Function() form.DisconnectToolStripMenuItem.Enabled)
        Dim title As Match = Regex.Match(form.Text, "^Function Generator mkII v1.0 - Connection id: (\d+)    Last connected: \d+/\d+/\d+  \d+:\d+$")
        Assert.True(title.Success, form.Text)
        Return CInt(title.Groups(1).Value)
    End Function

    ''' <summary>Disconnects, lets the acknowledgement come in and puts the window away.</summary>
    Friend Sub Disconnect(ByVal form As frmUSB)
        form.DisconnectToolStripMenuItem.PerformClick()
        Settle()
        form.Hide()
    End Sub

    Friend Sub GetWaveData(ByVal form As frmUSB)
        form.GetWaveDataToolStripMenuItem1.PerformClick()
        WaitFor(Function() form.ToolStripStatusLabel1.Text = "USB preset data transfer is complete")
    End Sub
End Module
