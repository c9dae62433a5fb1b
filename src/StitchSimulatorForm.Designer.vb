Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StitchSimulatorForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StitchSimulatorForm))
        Me.PlayButton = New System.Windows.Forms.Button()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.PauseButton = New System.Windows.Forms.Button()
        Me.SpeedTrackBar = New System.Windows.Forms.TrackBar()
        Me.StitchSpeedLabel = New System.Windows.Forms.Label()
        Me.StitchEndLabel = New System.Windows.Forms.Label()
        Me.EndTrackBar = New System.Windows.Forms.TrackBar()
        Me.StitchStartLabel = New System.Windows.Forms.Label()
        Me.StartTrackBar = New System.Windows.Forms.TrackBar()
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.SpeedTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PlayButton
        '
        Me.PlayButton.Image = CType(resources.GetObject("PlayButton.Image"), System.Drawing.Image)
        Me.PlayButton.Location = New System.Drawing.Point(100, 9)
        Me.PlayButton.Name = "PlayButton"
        Me.PlayButton.Size = New System.Drawing.Size(75, 23)
        Me.PlayButton.TabIndex = 0
        Me.PlayButton.UseVisualStyleBackColor = True
        '
        'StopButton
        '
        Me.StopButton.Image = CType(resources.GetObject("StopButton.Image"), System.Drawing.Image)
        Me.StopButton.Location = New System.Drawing.Point(19, 9)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(75, 23)
        Me.StopButton.TabIndex = 1
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'PauseButton
        '
        Me.PauseButton.Image = CType(resources.GetObject("PauseButton.Image"), System.Drawing.Image)
        Me.PauseButton.Location = New System.Drawing.Point(181, 9)
        Me.PauseButton.Name = "PauseButton"
        Me.PauseButton.Size = New System.Drawing.Size(75, 23)
        Me.PauseButton.TabIndex = 2
        Me.PauseButton.UseVisualStyleBackColor = True
        '
        'SpeedTrackBar
        '
        Me.SpeedTrackBar.Location = New System.Drawing.Point(15, 181)
        Me.SpeedTrackBar.Maximum = 1000
        Me.SpeedTrackBar.Minimum = 5
        Me.SpeedTrackBar.Name = "SpeedTrackBar"
        Me.SpeedTrackBar.Size = New System.Drawing.Size(248, 45)
        Me.SpeedTrackBar.TabIndex = 3
        Me.SpeedTrackBar.TickFrequency = 20
        Me.SpeedTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.SpeedTrackBar.Value = 5
        '
        'StitchSpeedLabel
        '
        Me.StitchSpeedLabel.AutoSize = True
        Me.StitchSpeedLabel.Location = New System.Drawing.Point(12, 165)
        Me.StitchSpeedLabel.Name = "StitchSpeedLabel"
        Me.StitchSpeedLabel.Size = New System.Drawing.Size(111, 13)
        Me.StitchSpeedLabel.TabIndex = 4
        Me.StitchSpeedLabel.Text = "Speed (  stitches/sec)"
        '
        'StitchEndLabel
        '
        Me.StitchEndLabel.AutoSize = True
        Me.StitchEndLabel.Location = New System.Drawing.Point(12, 105)
        Me.StitchEndLabel.Name = "StitchEndLabel"
        Me.StitchEndLabel.Size = New System.Drawing.Size(41, 13)
        Me.StitchEndLabel.TabIndex = 6
        Me.StitchEndLabel.Text = "End (0)"
        '
        'EndTrackBar
        '
        Me.EndTrackBar.Location = New System.Drawing.Point(15, 121)
        Me.EndTrackBar.Maximum = 1000
        Me.EndTrackBar.Minimum = 5
        Me.EndTrackBar.Name = "EndTrackBar"
        Me.EndTrackBar.Size = New System.Drawing.Size(248, 45)
        Me.EndTrackBar.TabIndex = 5
        Me.EndTrackBar.TickFrequency = 20
        Me.EndTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.EndTrackBar.Value = 5
        '
        'StitchStartLabel
        '
        Me.StitchStartLabel.AutoSize = True
        Me.StitchStartLabel.Location = New System.Drawing.Point(12, 41)
        Me.StitchStartLabel.Name = "StitchStartLabel"
        Me.StitchStartLabel.Size = New System.Drawing.Size(44, 13)
        Me.StitchStartLabel.TabIndex = 8
        Me.StitchStartLabel.Text = "Start (0)"
        '
        'StartTrackBar
        '
        Me.StartTrackBar.Location = New System.Drawing.Point(15, 57)
        Me.StartTrackBar.Maximum = 1000
        Me.StartTrackBar.Minimum = 5
        Me.StartTrackBar.Name = "StartTrackBar"
        Me.StartTrackBar.Size = New System.Drawing.Size(248, 45)
        Me.StartTrackBar.TabIndex = 7
        Me.StartTrackBar.TickFrequency = 20
        Me.StartTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.StartTrackBar.Value = 5
        '
        'ThreeDModeCheckBox
        '
        Me.ThreeDModeCheckBox.AutoSize = True
        Me.ThreeDModeCheckBox.Checked = True
        Me.ThreeDModeCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(19, 219)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(122, 17)
        Me.ThreeDModeCheckBox.TabIndex = 9
        Me.ThreeDModeCheckBox.Text = "3D Rendering Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'StitchSimulatorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(282, 248)
        Me.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Controls.Add(Me.StitchStartLabel)
        Me.Controls.Add(Me.StartTrackBar)
        Me.Controls.Add(Me.StitchEndLabel)
        Me.Controls.Add(Me.EndTrackBar)
        Me.Controls.Add(Me.StitchSpeedLabel)
        Me.Controls.Add(Me.SpeedTrackBar)
        Me.Controls.Add(Me.PauseButton)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.PlayButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StitchSimulatorForm"
        Me.Text = "Stitch Simulator"
        CType(Me.SpeedTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PlayButton As System.Windows.Forms.Button
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents PauseButton As System.Windows.Forms.Button
    Friend WithEvents SpeedTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents StitchSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents StitchEndLabel As System.Windows.Forms.Label
    Friend WithEvents EndTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents StitchStartLabel As System.Windows.Forms.Label
    Friend WithEvents StartTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents ThreeDModeCheckBox As System.Windows.Forms.CheckBox
End Class
End Namespace
