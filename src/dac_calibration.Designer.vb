<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dac_calibration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dac_calibration))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.v3b = New System.Windows.Forms.TextBox()
        Me.v2b = New System.Windows.Forms.TextBox()
        Me.v1b = New System.Windows.Forms.TextBox()
        Me.v0b = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Chart1 = New AxMSChart20Lib.AxMSChart()
        Me.Chart2 = New AxMSChart20Lib.AxMSChart()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 117)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Binary Value        DAC Output Voltage" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     255" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "       64" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "         1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "         0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'v3b
        '
        Me.v3b.Location = New System.Drawing.Point(111, 53)
        Me.v3b.Name = "v3b"
        Me.v3b.Size = New System.Drawing.Size(85, 20)
        Me.v3b.TabIndex = 1
        '
        'v2b
        '
        Me.v2b.Location = New System.Drawing.Point(111, 79)
        Me.v2b.Name = "v2b"
        Me.v2b.Size = New System.Drawing.Size(85, 20)
        Me.v2b.TabIndex = 2
        '
        'v1b
        '
        Me.v1b.Location = New System.Drawing.Point(111, 105)
        Me.v1b.Name = "v1b"
        Me.v1b.Size = New System.Drawing.Size(85, 20)
        Me.v1b.TabIndex = 3
        '
        'v0b
        '
        Me.v0b.Location = New System.Drawing.Point(111, 131)
        Me.v0b.Name = "v0b"
        Me.v0b.Size = New System.Drawing.Size(85, 20)
        Me.v0b.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(28, 169)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(182, 27)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Calibration"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Chart1
        '
        Me.Chart1.DataSource = Nothing
        Me.Chart1.Location = New System.Drawing.Point(352, 12)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.OcxState = CType(resources.GetObject("Chart1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Chart1.Size = New System.Drawing.Size(601, 329)
        Me.Chart1.TabIndex = 6
        '
        'Chart2
        '
        Me.Chart2.DataSource = Nothing
        Me.Chart2.Location = New System.Drawing.Point(352, 347)
        Me.Chart2.Name = "Chart2"
        Me.Chart2.OcxState = CType(resources.GetObject("Chart2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Chart2.Size = New System.Drawing.Size(601, 324)
        Me.Chart2.TabIndex = 7
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(29, 202)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(182, 27)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Save Calibration"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(29, 235)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(182, 27)
        Me.Button3.TabIndex = 9
        Me.Button3.Text = "Load Calibration"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "c:\RenleRex\Function Generator mkII\DAC Calibration Files"
        Me.SaveFileDialog1.InitialDirectory = "c:\RenleRex\Function Generator mkII\DAC Calibration Files"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'dac_calibration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(965, 683)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Chart2)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.v0b)
        Me.Controls.Add(Me.v1b)
        Me.Controls.Add(Me.v2b)
        Me.Controls.Add(Me.v3b)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "dac_calibration"
        Me.Text = "Function Generator mkII v1.0 - 8 Bit DAC Calibration (Polynomial)"
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents v3b As System.Windows.Forms.TextBox
    Friend WithEvents v2b As System.Windows.Forms.TextBox
    Friend WithEvents v1b As System.Windows.Forms.TextBox
    Friend WithEvents v0b As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Chart1 As AxMSChart20Lib.AxMSChart
    Friend WithEvents Chart2 As AxMSChart20Lib.AxMSChart
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
