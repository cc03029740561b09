<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolBarForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.CaptureRectangleTSB = New System.Windows.Forms.ToolStripButton()
        Me.wLabel = New System.Windows.Forms.ToolStripLabel()
        Me.xLabel = New System.Windows.Forms.ToolStripLabel()
        Me.hLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CaptureRectangleTSB, Me.wLabel, Me.xLabel, Me.hLabel})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 0
        '
        'CaptureRectangleTSB
        '
        Me.CaptureRectangleTSB.Name = "CaptureRectangleTSB"
        Me.CaptureRectangleTSB.Text = "Capture"
        '
        'wLabel
        '
        Me.wLabel.Name = "wLabel"
        '
        'xLabel
        '
        Me.xLabel.Name = "xLabel"
        Me.xLabel.Text = "x"
        '
        'hLabel
        '
        Me.hLabel.Name = "hLabel"
        '
        'ToolBarForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' Before ClientSize: Mono keeps the Size when the border changes.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.ClientSize = New System.Drawing.Size(150, 25)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ToolBarForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents CaptureRectangleTSB As System.Windows.Forms.ToolStripButton
    Friend WithEvents wLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents xLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents hLabel As System.Windows.Forms.ToolStripLabel
End Class
