<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class graphical_analysis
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
        Me.MSChar1 = New AxMSChart20Lib.AxMSChart()
        CType(Me.MSChar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MSChar1
        '
        Me.MSChar1.Location = New System.Drawing.Point(12, 12)
        Me.MSChar1.Name = "MSChar1"
        Me.MSChar1.Size = New System.Drawing.Size(601, 329)
        Me.MSChar1.TabIndex = 0
        '
        'graphical_analysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 353)
        Me.Controls.Add(Me.MSChar1)
        Me.Name = "graphical_analysis"
        Me.Text = "Function Generator mkII v1.0 - Graphical Analysis"
        CType(Me.MSChar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MSChar1 As AxMSChart20Lib.AxMSChart
End Class
