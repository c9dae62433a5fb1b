Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColorsForm))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ChangeButton = New System.Windows.Forms.Button()
        Me.CanvasColorPictureBox = New System.Windows.Forms.PictureBox()
        Me.SetToDefaultButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.StitchStartLabel = New System.Windows.Forms.Label()
        Me.StartTrackBar = New System.Windows.Forms.TrackBar()
        Me.SetToDefaultButton2 = New System.Windows.Forms.Button()
        CType(Me.CanvasColorPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.StartTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChangeButton
        '
        Me.ChangeButton.Location = New System.Drawing.Point(147, 19)
        Me.ChangeButton.Name = "ChangeButton"
        Me.ChangeButton.Size = New System.Drawing.Size(148, 38)
        Me.ChangeButton.TabIndex = 0
        Me.ChangeButton.Text = "Change"
        Me.ChangeButton.UseVisualStyleBackColor = True
        '
        'CanvasColorPictureBox
        '
        Me.CanvasColorPictureBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.CanvasColorPictureBox.Location = New System.Drawing.Point(6, 19)
        Me.CanvasColorPictureBox.Name = "CanvasColorPictureBox"
        Me.CanvasColorPictureBox.Size = New System.Drawing.Size(125, 116)
        Me.CanvasColorPictureBox.TabIndex = 1
        Me.CanvasColorPictureBox.TabStop = False
        '
        'SetToDefaultButton
        '
        Me.SetToDefaultButton.Location = New System.Drawing.Point(147, 63)
        Me.SetToDefaultButton.Name = "SetToDefaultButton"
        Me.SetToDefaultButton.Size = New System.Drawing.Size(148, 38)
        Me.SetToDefaultButton.TabIndex = 2
        Me.SetToDefaultButton.Text = "Set to default"
        Me.SetToDefaultButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CanvasColorPictureBox)
        Me.GroupBox1.Controls.Add(Me.SetToDefaultButton)
        Me.GroupBox1.Controls.Add(Me.ChangeButton)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(308, 146)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Canvas Color"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.StitchStartLabel)
        Me.GroupBox2.Controls.Add(Me.StartTrackBar)
        Me.GroupBox2.Controls.Add(Me.SetToDefaultButton2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 173)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(308, 117)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "3D Shadow Color"
        '
        'StitchStartLabel
        '
        Me.StitchStartLabel.AutoSize = True
        Me.StitchStartLabel.Location = New System.Drawing.Point(10, 32)
        Me.StitchStartLabel.Name = "StitchStartLabel"
        Me.StitchStartLabel.Size = New System.Drawing.Size(116, 13)
        Me.StitchStartLabel.TabIndex = 10
        Me.StitchStartLabel.Text = "Percentage of Color (0)"
        '
        'StartTrackBar
        '
        Me.StartTrackBar.Location = New System.Drawing.Point(15, 68)
        Me.StartTrackBar.Maximum = 100
        Me.StartTrackBar.Name = "StartTrackBar"
        Me.StartTrackBar.Size = New System.Drawing.Size(280, 45)
        Me.StartTrackBar.TabIndex = 9
        Me.StartTrackBar.TickFrequency = 20
        Me.StartTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.StartTrackBar.Value = 20
        '
        'SetToDefaultButton2
        '
        Me.SetToDefaultButton2.Location = New System.Drawing.Point(147, 19)
        Me.SetToDefaultButton2.Name = "SetToDefaultButton2"
        Me.SetToDefaultButton2.Size = New System.Drawing.Size(148, 38)
        Me.SetToDefaultButton2.TabIndex = 2
        Me.SetToDefaultButton2.Text = "Set to default"
        Me.SetToDefaultButton2.UseVisualStyleBackColor = True
        '
        'ColorsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(333, 332)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ColorsForm"
        Me.Text = "Change Colors"
        CType(Me.CanvasColorPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.StartTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ChangeButton As System.Windows.Forms.Button
    Friend WithEvents CanvasColorPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SetToDefaultButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SetToDefaultButton2 As System.Windows.Forms.Button
    Friend WithEvents StitchStartLabel As System.Windows.Forms.Label
    Friend WithEvents StartTrackBar As System.Windows.Forms.TrackBar
End Class
End Namespace
