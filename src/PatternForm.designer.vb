Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PatternForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PatternForm))
        Me.Direction1NumberLabel = New System.Windows.Forms.Label()
        Me.Direction1NumberTextBox = New System.Windows.Forms.TextBox()
        Me.Direction1SpacingLabel = New System.Windows.Forms.Label()
        Me.Direction1SpacingTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Direction1AngleTextBox = New System.Windows.Forms.TextBox()
        Me.Direction1AngleLabel = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Direction2AngleTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Direction2NumberTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Direction2SpacingTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.ZoomInButton = New System.Windows.Forms.Button()
        Me.ZoomOutButton = New System.Windows.Forms.Button()
        Me.PanUpButton = New System.Windows.Forms.Button()
        Me.PanDownButton = New System.Windows.Forms.Button()
        Me.PanRightButton = New System.Windows.Forms.Button()
        Me.PanLeftButton = New System.Windows.Forms.Button()
        Me.DiamondPatternButton = New System.Windows.Forms.Button()
        Me.SquarePatternButton = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Direction1NumberLabel
        '
        Me.Direction1NumberLabel.AutoSize = True
        Me.Direction1NumberLabel.Location = New System.Drawing.Point(8, 22)
        Me.Direction1NumberLabel.Name = "Direction1NumberLabel"
        Me.Direction1NumberLabel.Size = New System.Drawing.Size(44, 13)
        Me.Direction1NumberLabel.TabIndex = 23
        Me.Direction1NumberLabel.Text = "Number"
        '
        'Direction1NumberTextBox
        '
        Me.Direction1NumberTextBox.Location = New System.Drawing.Point(71, 19)
        Me.Direction1NumberTextBox.Name = "Direction1NumberTextBox"
        Me.Direction1NumberTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction1NumberTextBox.TabIndex = 1
        '
        'Direction1SpacingLabel
        '
        Me.Direction1SpacingLabel.AutoSize = True
        Me.Direction1SpacingLabel.Location = New System.Drawing.Point(8, 48)
        Me.Direction1SpacingLabel.Name = "Direction1SpacingLabel"
        Me.Direction1SpacingLabel.Size = New System.Drawing.Size(46, 13)
        Me.Direction1SpacingLabel.TabIndex = 19
        Me.Direction1SpacingLabel.Text = "Spacing"
        '
        'Direction1SpacingTextBox
        '
        Me.Direction1SpacingTextBox.Location = New System.Drawing.Point(71, 45)
        Me.Direction1SpacingTextBox.Name = "Direction1SpacingTextBox"
        Me.Direction1SpacingTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction1SpacingTextBox.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Direction1AngleTextBox)
        Me.GroupBox1.Controls.Add(Me.Direction1AngleLabel)
        Me.GroupBox1.Controls.Add(Me.Direction1NumberTextBox)
        Me.GroupBox1.Controls.Add(Me.Direction1NumberLabel)
        Me.GroupBox1.Controls.Add(Me.Direction1SpacingTextBox)
        Me.GroupBox1.Controls.Add(Me.Direction1SpacingLabel)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(153, 106)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Direction 1"
        '
        'Direction1AngleTextBox
        '
        Me.Direction1AngleTextBox.Location = New System.Drawing.Point(71, 71)
        Me.Direction1AngleTextBox.Name = "Direction1AngleTextBox"
        Me.Direction1AngleTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction1AngleTextBox.TabIndex = 3
        '
        'Direction1AngleLabel
        '
        Me.Direction1AngleLabel.AutoSize = True
        Me.Direction1AngleLabel.Location = New System.Drawing.Point(8, 74)
        Me.Direction1AngleLabel.Name = "Direction1AngleLabel"
        Me.Direction1AngleLabel.Size = New System.Drawing.Size(34, 13)
        Me.Direction1AngleLabel.TabIndex = 25
        Me.Direction1AngleLabel.Text = "Angle"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Direction2AngleTextBox)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Direction2NumberTextBox)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Direction2SpacingTextBox)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(153, 104)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Direction 2"
        '
        'Direction2AngleTextBox
        '
        Me.Direction2AngleTextBox.Location = New System.Drawing.Point(71, 69)
        Me.Direction2AngleTextBox.Name = "Direction2AngleTextBox"
        Me.Direction2AngleTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction2AngleTextBox.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Angle"
        '
        'Direction2NumberTextBox
        '
        Me.Direction2NumberTextBox.Location = New System.Drawing.Point(71, 19)
        Me.Direction2NumberTextBox.Name = "Direction2NumberTextBox"
        Me.Direction2NumberTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction2NumberTextBox.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Number"
        '
        'Direction2SpacingTextBox
        '
        Me.Direction2SpacingTextBox.Location = New System.Drawing.Point(71, 44)
        Me.Direction2SpacingTextBox.Name = "Direction2SpacingTextBox"
        Me.Direction2SpacingTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction2SpacingTextBox.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Spacing"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(105, 234)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(95, 27)
        Me.OKButton.TabIndex = 7
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(9, 234)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(90, 27)
        Me.PreviewButton.TabIndex = 26
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'ZoomInButton
        '
        Me.ZoomInButton.BackgroundImage = CType(resources.GetObject("ZoomInButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomInButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomInButton.Location = New System.Drawing.Point(165, 293)
        Me.ZoomInButton.Name = "ZoomInButton"
        Me.ZoomInButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomInButton.TabIndex = 27
        Me.ZoomInButton.UseVisualStyleBackColor = True
        '
        'ZoomOutButton
        '
        Me.ZoomOutButton.BackgroundImage = CType(resources.GetObject("ZoomOutButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomOutButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomOutButton.Location = New System.Drawing.Point(127, 293)
        Me.ZoomOutButton.Name = "ZoomOutButton"
        Me.ZoomOutButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomOutButton.TabIndex = 28
        Me.ZoomOutButton.UseVisualStyleBackColor = True
        '
        'PanUpButton
        '
        Me.PanUpButton.BackgroundImage = CType(resources.GetObject("PanUpButton.BackgroundImage"), System.Drawing.Image)
        Me.PanUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanUpButton.Location = New System.Drawing.Point(44, 273)
        Me.PanUpButton.Name = "PanUpButton"
        Me.PanUpButton.Size = New System.Drawing.Size(34, 34)
        Me.PanUpButton.TabIndex = 29
        Me.PanUpButton.UseVisualStyleBackColor = True
        '
        'PanDownButton
        '
        Me.PanDownButton.BackgroundImage = CType(resources.GetObject("PanDownButton.BackgroundImage"), System.Drawing.Image)
        Me.PanDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanDownButton.Location = New System.Drawing.Point(44, 313)
        Me.PanDownButton.Name = "PanDownButton"
        Me.PanDownButton.Size = New System.Drawing.Size(34, 34)
        Me.PanDownButton.TabIndex = 30
        Me.PanDownButton.UseVisualStyleBackColor = True
        '
        'PanRightButton
        '
        Me.PanRightButton.BackgroundImage = CType(resources.GetObject("PanRightButton.BackgroundImage"), System.Drawing.Image)
        Me.PanRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanRightButton.Location = New System.Drawing.Point(83, 293)
        Me.PanRightButton.Name = "PanRightButton"
        Me.PanRightButton.Size = New System.Drawing.Size(34, 34)
        Me.PanRightButton.TabIndex = 31
        Me.PanRightButton.UseVisualStyleBackColor = True
        '
        'PanLeftButton
        '
        Me.PanLeftButton.BackgroundImage = CType(resources.GetObject("PanLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.PanLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanLeftButton.Location = New System.Drawing.Point(5, 293)
        Me.PanLeftButton.Name = "PanLeftButton"
        Me.PanLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.PanLeftButton.TabIndex = 32
        Me.PanLeftButton.UseVisualStyleBackColor = True
        '
        'DiamondPatternButton
        '
        Me.DiamondPatternButton.BackgroundImage = CType(resources.GetObject("DiamondPatternButton.BackgroundImage"), System.Drawing.Image)
        Me.DiamondPatternButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DiamondPatternButton.Location = New System.Drawing.Point(167, 55)
        Me.DiamondPatternButton.Name = "DiamondPatternButton"
        Me.DiamondPatternButton.Size = New System.Drawing.Size(34, 34)
        Me.DiamondPatternButton.TabIndex = 34
        Me.DiamondPatternButton.UseVisualStyleBackColor = True
        '
        'SquarePatternButton
        '
        Me.SquarePatternButton.BackgroundImage = CType(resources.GetObject("SquarePatternButton.BackgroundImage"), System.Drawing.Image)
        Me.SquarePatternButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SquarePatternButton.Location = New System.Drawing.Point(167, 15)
        Me.SquarePatternButton.Name = "SquarePatternButton"
        Me.SquarePatternButton.Size = New System.Drawing.Size(34, 34)
        Me.SquarePatternButton.TabIndex = 33
        Me.SquarePatternButton.UseVisualStyleBackColor = True
        '
        'PatternForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(210, 356)
        Me.Controls.Add(Me.DiamondPatternButton)
        Me.Controls.Add(Me.SquarePatternButton)
        Me.Controls.Add(Me.PanLeftButton)
        Me.Controls.Add(Me.PanRightButton)
        Me.Controls.Add(Me.PanDownButton)
        Me.Controls.Add(Me.PanUpButton)
        Me.Controls.Add(Me.ZoomOutButton)
        Me.Controls.Add(Me.ZoomInButton)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PatternForm"
        Me.Text = "Linear Pattern"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Direction1NumberLabel As System.Windows.Forms.Label
    Friend WithEvents Direction1NumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Direction1SpacingLabel As System.Windows.Forms.Label
    Friend WithEvents Direction1SpacingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Direction1AngleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Direction1AngleLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Direction2AngleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Direction2NumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Direction2SpacingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents ZoomInButton As System.Windows.Forms.Button
    Friend WithEvents ZoomOutButton As System.Windows.Forms.Button
    Friend WithEvents PanUpButton As System.Windows.Forms.Button
    Friend WithEvents PanDownButton As System.Windows.Forms.Button
    Friend WithEvents PanRightButton As System.Windows.Forms.Button
    Friend WithEvents PanLeftButton As System.Windows.Forms.Button
    Friend WithEvents DiamondPatternButton As System.Windows.Forms.Button
    Friend WithEvents SquarePatternButton As System.Windows.Forms.Button
End Class
End Namespace
