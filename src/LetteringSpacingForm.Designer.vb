Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LetteringSpacingForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LetteringSpacingForm))
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.RedoButton = New System.Windows.Forms.Button()
        Me.ManualRadioButton = New System.Windows.Forms.RadioButton()
        Me.AutoRadioButton = New System.Windows.Forms.RadioButton()
        Me.PanLeftButton = New System.Windows.Forms.Button()
        Me.PanRightButton = New System.Windows.Forms.Button()
        Me.PanDownButton = New System.Windows.Forms.Button()
        Me.PanUpButton = New System.Windows.Forms.Button()
        Me.ZoomOutButton = New System.Windows.Forms.Button()
        Me.ZoomInButton = New System.Windows.Forms.Button()
        Me.LettingSpacingDataGridView = New System.Windows.Forms.DataGridView()
        Me.Stitch = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SpacingX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YOffset = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SkewX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SkewY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rotation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.NudgeLeftButton = New System.Windows.Forms.Button()
        Me.NudgeRightButton = New System.Windows.Forms.Button()
        Me.SpacingIncrementTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NudgeUpButton = New System.Windows.Forms.Button()
        Me.NudgeDownButton = New System.Windows.Forms.Button()
        Me.NudgeRotateCWButton = New System.Windows.Forms.Button()
        Me.NudgeRotateCCWButton = New System.Windows.Forms.Button()
        Me.SpacingXTextBox = New System.Windows.Forms.TextBox()
        Me.SpacingYTextBox = New System.Windows.Forms.TextBox()
        Me.SkewXTextBox = New System.Windows.Forms.TextBox()
        Me.SkewYTextBox = New System.Windows.Forms.TextBox()
        Me.RotationTextBox = New System.Windows.Forms.TextBox()
        CType(Me.LettingSpacingDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'UndoButton
        Me.UndoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UndoButton.BackgroundImage = CType(resources.GetObject("UndoButton.BackgroundImage"), System.Drawing.Image)
        Me.UndoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UndoButton.Location = New System.Drawing.Point(418, 361)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(34, 34)
        Me.UndoButton.TabIndex = 56
        Me.UndoButton.UseVisualStyleBackColor = True
        'RedoButton
        Me.RedoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RedoButton.BackgroundImage = CType(resources.GetObject("RedoButton.BackgroundImage"), System.Drawing.Image)
        Me.RedoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RedoButton.Location = New System.Drawing.Point(456, 361)
        Me.RedoButton.Name = "RedoButton"
        Me.RedoButton.Size = New System.Drawing.Size(34, 34)
        Me.RedoButton.TabIndex = 55
        Me.RedoButton.UseVisualStyleBackColor = True
        'ManualRadioButton
        Me.ManualRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ManualRadioButton.AutoSize = True
        Me.ManualRadioButton.Location = New System.Drawing.Point(174, 347)
        Me.ManualRadioButton.Name = "ManualRadioButton"
        Me.ManualRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.ManualRadioButton.TabIndex = 54
        Me.ManualRadioButton.Text = "Manual"
        Me.ManualRadioButton.UseVisualStyleBackColor = True
        'AutoRadioButton
        Me.AutoRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoRadioButton.AutoSize = True
        Me.AutoRadioButton.Checked = True
        Me.AutoRadioButton.Location = New System.Drawing.Point(121, 347)
        Me.AutoRadioButton.Name = "AutoRadioButton"
        Me.AutoRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.AutoRadioButton.TabIndex = 53
        Me.AutoRadioButton.TabStop = True
        Me.AutoRadioButton.Text = "Auto"
        Me.AutoRadioButton.UseVisualStyleBackColor = True
        'PanLeftButton
        Me.PanLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanLeftButton.BackgroundImage = CType(resources.GetObject("PanLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.PanLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanLeftButton.Location = New System.Drawing.Point(296, 338)
        Me.PanLeftButton.Name = "PanLeftButton"
        Me.PanLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.PanLeftButton.TabIndex = 52
        Me.PanLeftButton.UseVisualStyleBackColor = True
        'PanRightButton
        Me.PanRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanRightButton.BackgroundImage = CType(resources.GetObject("PanRightButton.BackgroundImage"), System.Drawing.Image)
        Me.PanRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanRightButton.Location = New System.Drawing.Point(374, 338)
        Me.PanRightButton.Name = "PanRightButton"
        Me.PanRightButton.Size = New System.Drawing.Size(34, 34)
        Me.PanRightButton.TabIndex = 51
        Me.PanRightButton.UseVisualStyleBackColor = True
        'PanDownButton
        Me.PanDownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanDownButton.BackgroundImage = CType(resources.GetObject("PanDownButton.BackgroundImage"), System.Drawing.Image)
        Me.PanDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanDownButton.Location = New System.Drawing.Point(335, 358)
        Me.PanDownButton.Name = "PanDownButton"
        Me.PanDownButton.Size = New System.Drawing.Size(34, 34)
        Me.PanDownButton.TabIndex = 50
        Me.PanDownButton.UseVisualStyleBackColor = True
        'PanUpButton
        Me.PanUpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanUpButton.BackgroundImage = CType(resources.GetObject("PanUpButton.BackgroundImage"), System.Drawing.Image)
        Me.PanUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanUpButton.Location = New System.Drawing.Point(335, 318)
        Me.PanUpButton.Name = "PanUpButton"
        Me.PanUpButton.Size = New System.Drawing.Size(34, 34)
        Me.PanUpButton.TabIndex = 49
        Me.PanUpButton.UseVisualStyleBackColor = True
        'ZoomOutButton
        Me.ZoomOutButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomOutButton.BackgroundImage = CType(resources.GetObject("ZoomOutButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomOutButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomOutButton.Location = New System.Drawing.Point(418, 321)
        Me.ZoomOutButton.Name = "ZoomOutButton"
        Me.ZoomOutButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomOutButton.TabIndex = 48
        Me.ZoomOutButton.UseVisualStyleBackColor = True
        'ZoomInButton
        Me.ZoomInButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomInButton.BackgroundImage = CType(resources.GetObject("ZoomInButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomInButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomInButton.Location = New System.Drawing.Point(456, 321)
        Me.ZoomInButton.Name = "ZoomInButton"
        Me.ZoomInButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomInButton.TabIndex = 47
        Me.ZoomInButton.UseVisualStyleBackColor = True
        'LettingSpacingDataGridView
        Me.LettingSpacingDataGridView.AllowDrop = True
        Me.LettingSpacingDataGridView.AllowUserToAddRows = False
        Me.LettingSpacingDataGridView.AllowUserToDeleteRows = False
        Me.LettingSpacingDataGridView.AllowUserToResizeColumns = False
        Me.LettingSpacingDataGridView.AllowUserToResizeRows = False
        Me.LettingSpacingDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LettingSpacingDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LettingSpacingDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Stitch, Me.Column1, Me.SpacingX, Me.YOffset, Me.SkewX, Me.SkewY, Me.Rotation})
        Me.LettingSpacingDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.LettingSpacingDataGridView.Location = New System.Drawing.Point(12, 12)
        Me.LettingSpacingDataGridView.MultiSelect = False
        Me.LettingSpacingDataGridView.Name = "LettingSpacingDataGridView"
        Me.LettingSpacingDataGridView.Size = New System.Drawing.Size(498, 227)
        Me.LettingSpacingDataGridView.TabIndex = 46
        'Stitch
        Me.Stitch.HeaderText = "Stitched"
        Me.Stitch.Name = "Stitch"
        Me.Stitch.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Stitch.Width = 50
        'Column1
        Me.Column1.HeaderText = "Letter"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 60
        'SpacingX
        Me.SpacingX.HeaderText = "Spacing X"
        Me.SpacingX.Name = "SpacingX"
        Me.SpacingX.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SpacingX.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SpacingX.Width = 70
        'YOffset
        Me.YOffset.HeaderText = "Spacing Y"
        Me.YOffset.Name = "YOffset"
        Me.YOffset.Width = 70
        'SkewX
        Me.SkewX.HeaderText = "Skew X"
        Me.SkewX.Name = "SkewX"
        Me.SkewX.Width = 70
        'SkewY
        Me.SkewY.HeaderText = "Skew Y"
        Me.SkewY.Name = "SkewY"
        Me.SkewY.Width = 70
        'Rotation
        Me.Rotation.HeaderText = "Rotation"
        Me.Rotation.Name = "Rotation"
        Me.Rotation.Width = 60
        'UpdateButton
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(32, 344)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(60, 23)
        Me.UpdateButton.TabIndex = 57
        Me.UpdateButton.Text = "Update"
        'NudgeLeftButton
        Me.NudgeLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeLeftButton.BackgroundImage = CType(resources.GetObject("NudgeLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftButton.Location = New System.Drawing.Point(168, 270)
        Me.NudgeLeftButton.Name = "NudgeLeftButton"
        Me.NudgeLeftButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeLeftButton.TabIndex = 60
        Me.NudgeLeftButton.UseVisualStyleBackColor = True
        'NudgeRightButton
        Me.NudgeRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeRightButton.BackgroundImage = CType(resources.GetObject("NudgeRightButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightButton.Location = New System.Drawing.Point(197, 270)
        Me.NudgeRightButton.Name = "NudgeRightButton"
        Me.NudgeRightButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeRightButton.TabIndex = 59
        Me.NudgeRightButton.UseVisualStyleBackColor = True
        'SpacingIncrementTextBox
        Me.SpacingIncrementTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingIncrementTextBox.Location = New System.Drawing.Point(85, 273)
        Me.SpacingIncrementTextBox.Name = "SpacingIncrementTextBox"
        Me.SpacingIncrementTextBox.Size = New System.Drawing.Size(52, 20)
        Me.SpacingIncrementTextBox.TabIndex = 61
        'Label1
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 276)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "Increment"
        'NudgeUpButton
        Me.NudgeUpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeUpButton.BackgroundImage = CType(resources.GetObject("NudgeUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeUpButton.Location = New System.Drawing.Point(266, 270)
        Me.NudgeUpButton.Name = "NudgeUpButton"
        Me.NudgeUpButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeUpButton.TabIndex = 66
        Me.NudgeUpButton.UseVisualStyleBackColor = True
        'NudgeDownButton
        Me.NudgeDownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeDownButton.BackgroundImage = CType(resources.GetObject("NudgeDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeDownButton.Location = New System.Drawing.Point(238, 270)
        Me.NudgeDownButton.Name = "NudgeDownButton"
        Me.NudgeDownButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeDownButton.TabIndex = 65
        Me.NudgeDownButton.UseVisualStyleBackColor = True
        'NudgeRotateCWButton
        Me.NudgeRotateCWButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeRotateCWButton.BackgroundImage = CType(resources.GetObject("NudgeRotateCWButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRotateCWButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRotateCWButton.Location = New System.Drawing.Point(444, 268)
        Me.NudgeRotateCWButton.Name = "NudgeRotateCWButton"
        Me.NudgeRotateCWButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeRotateCWButton.TabIndex = 68
        Me.NudgeRotateCWButton.UseVisualStyleBackColor = True
        'NudgeRotateCCWButton
        Me.NudgeRotateCCWButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeRotateCCWButton.BackgroundImage = CType(resources.GetObject("NudgeRotateCCWButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRotateCCWButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRotateCCWButton.Location = New System.Drawing.Point(472, 268)
        Me.NudgeRotateCCWButton.Name = "NudgeRotateCCWButton"
        Me.NudgeRotateCCWButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeRotateCCWButton.TabIndex = 67
        Me.NudgeRotateCCWButton.UseVisualStyleBackColor = True
        'SpacingXTextBox
        Me.SpacingXTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingXTextBox.Location = New System.Drawing.Point(164, 245)
        Me.SpacingXTextBox.Name = "SpacingXTextBox"
        Me.SpacingXTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SpacingXTextBox.TabIndex = 69
        'SpacingYTextBox
        Me.SpacingYTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingYTextBox.Location = New System.Drawing.Point(235, 245)
        Me.SpacingYTextBox.Name = "SpacingYTextBox"
        Me.SpacingYTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SpacingYTextBox.TabIndex = 70
        'SkewXTextBox
        Me.SkewXTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SkewXTextBox.Location = New System.Drawing.Point(305, 245)
        Me.SkewXTextBox.Name = "SkewXTextBox"
        Me.SkewXTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SkewXTextBox.TabIndex = 71
        'SkewYTextBox
        Me.SkewYTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SkewYTextBox.Location = New System.Drawing.Point(375, 245)
        Me.SkewYTextBox.Name = "SkewYTextBox"
        Me.SkewYTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SkewYTextBox.TabIndex = 72
        'RotationTextBox
        Me.RotationTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RotationTextBox.Location = New System.Drawing.Point(443, 245)
        Me.RotationTextBox.Name = "RotationTextBox"
        Me.RotationTextBox.Size = New System.Drawing.Size(55, 20)
        Me.RotationTextBox.TabIndex = 73
        'LetteringSpacingForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 405)
        Me.Controls.Add(Me.RotationTextBox)
        Me.Controls.Add(Me.SkewYTextBox)
        Me.Controls.Add(Me.SkewXTextBox)
        Me.Controls.Add(Me.SpacingYTextBox)
        Me.Controls.Add(Me.SpacingXTextBox)
        Me.Controls.Add(Me.NudgeRotateCWButton)
        Me.Controls.Add(Me.NudgeRotateCCWButton)
        Me.Controls.Add(Me.NudgeUpButton)
        Me.Controls.Add(Me.NudgeDownButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpacingIncrementTextBox)
        Me.Controls.Add(Me.NudgeLeftButton)
        Me.Controls.Add(Me.NudgeRightButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.UndoButton)
        Me.Controls.Add(Me.RedoButton)
        Me.Controls.Add(Me.ManualRadioButton)
        Me.Controls.Add(Me.AutoRadioButton)
        Me.Controls.Add(Me.PanLeftButton)
        Me.Controls.Add(Me.PanRightButton)
        Me.Controls.Add(Me.PanDownButton)
        Me.Controls.Add(Me.PanUpButton)
        Me.Controls.Add(Me.ZoomOutButton)
        Me.Controls.Add(Me.ZoomInButton)
        Me.Controls.Add(Me.LettingSpacingDataGridView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LetteringSpacingForm"
        Me.Text = "Lettering Spacing"
        CType(Me.LettingSpacingDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UndoButton As System.Windows.Forms.Button
    Friend WithEvents RedoButton As System.Windows.Forms.Button
    Friend WithEvents ManualRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AutoRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PanLeftButton As System.Windows.Forms.Button
    Friend WithEvents PanRightButton As System.Windows.Forms.Button
    Friend WithEvents PanDownButton As System.Windows.Forms.Button
    Friend WithEvents PanUpButton As System.Windows.Forms.Button
    Friend WithEvents ZoomOutButton As System.Windows.Forms.Button
    Friend WithEvents ZoomInButton As System.Windows.Forms.Button
    Friend WithEvents LettingSpacingDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents NudgeLeftButton As System.Windows.Forms.Button
    Friend WithEvents NudgeRightButton As System.Windows.Forms.Button
    Friend WithEvents SpacingIncrementTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NudgeUpButton As System.Windows.Forms.Button
    Friend WithEvents NudgeDownButton As System.Windows.Forms.Button
    Friend WithEvents Stitch As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SpacingX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YOffset As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SkewX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SkewY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rotation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NudgeRotateCWButton As System.Windows.Forms.Button
    Friend WithEvents NudgeRotateCCWButton As System.Windows.Forms.Button
    Friend WithEvents SpacingXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SpacingYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SkewXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SkewYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RotationTextBox As System.Windows.Forms.TextBox
End Class
End Namespace
