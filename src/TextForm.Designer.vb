Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TextForm))
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.TextBox = New System.Windows.Forms.TextBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.FontButton = New System.Windows.Forms.Button()
        Me.ScaleTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ResolutionTextBox = New System.Windows.Forms.TextBox()
        Me.IncrementColorsCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupLettersCheckBox = New System.Windows.Forms.CheckBox()
        Me.SatinRadioButton = New System.Windows.Forms.RadioButton()
        Me.FillRadioButton = New System.Windows.Forms.RadioButton()
        Me.AsDrawnQuadRadioButton = New System.Windows.Forms.RadioButton()
        Me.PlacementLineCheckBox = New System.Windows.Forms.CheckBox()
        Me.CutLineCheckBox = New System.Windows.Forms.CheckBox()
        Me.TackdownCheckBox = New System.Windows.Forms.CheckBox()
        Me.TopStitchesCheckBox = New System.Windows.Forms.CheckBox()
        Me.AppliqueRadioButton = New System.Windows.Forms.RadioButton()
        Me.YOffsetLabel = New System.Windows.Forms.Label()
        Me.LastYValueTextBox = New System.Windows.Forms.TextBox()
        Me.GetButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox
        '
        Me.TextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox.Font = New System.Drawing.Font("Arial", 72.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox.Location = New System.Drawing.Point(12, 12)
        Me.TextBox.Multiline = True
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(578, 163)
        Me.TextBox.TabIndex = 0
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(12, 223)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(95, 22)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'FontButton
        '
        Me.FontButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FontButton.Location = New System.Drawing.Point(12, 187)
        Me.FontButton.Name = "FontButton"
        Me.FontButton.Size = New System.Drawing.Size(95, 22)
        Me.FontButton.TabIndex = 2
        Me.FontButton.Text = "Font"
        Me.FontButton.UseVisualStyleBackColor = True
        '
        'ScaleTextBox
        '
        Me.ScaleTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ScaleTextBox.Location = New System.Drawing.Point(188, 189)
        Me.ScaleTextBox.Name = "ScaleTextBox"
        Me.ScaleTextBox.Size = New System.Drawing.Size(46, 20)
        Me.ScaleTextBox.TabIndex = 4
        Me.ScaleTextBox.Text = "2"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(148, 192)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Scale"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(125, 218)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Resolution"
        '
        'ResolutionTextBox
        '
        Me.ResolutionTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResolutionTextBox.Location = New System.Drawing.Point(188, 215)
        Me.ResolutionTextBox.Name = "ResolutionTextBox"
        Me.ResolutionTextBox.Size = New System.Drawing.Size(46, 20)
        Me.ResolutionTextBox.TabIndex = 6
        Me.ResolutionTextBox.Text = "1"
        '
        'IncrementColorsCheckBox
        '
        Me.IncrementColorsCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IncrementColorsCheckBox.AutoSize = True
        Me.IncrementColorsCheckBox.Checked = True
        Me.IncrementColorsCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.IncrementColorsCheckBox.Location = New System.Drawing.Point(250, 192)
        Me.IncrementColorsCheckBox.Name = "IncrementColorsCheckBox"
        Me.IncrementColorsCheckBox.Size = New System.Drawing.Size(105, 17)
        Me.IncrementColorsCheckBox.TabIndex = 8
        Me.IncrementColorsCheckBox.Text = "Increment Colors"
        Me.IncrementColorsCheckBox.UseVisualStyleBackColor = True
        '
        'GroupLettersCheckBox
        '
        Me.GroupLettersCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupLettersCheckBox.AutoSize = True
        Me.GroupLettersCheckBox.Checked = True
        Me.GroupLettersCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GroupLettersCheckBox.Location = New System.Drawing.Point(250, 218)
        Me.GroupLettersCheckBox.Name = "GroupLettersCheckBox"
        Me.GroupLettersCheckBox.Size = New System.Drawing.Size(90, 17)
        Me.GroupLettersCheckBox.TabIndex = 9
        Me.GroupLettersCheckBox.Text = "Group Letters"
        Me.GroupLettersCheckBox.UseVisualStyleBackColor = True
        '
        'SatinRadioButton
        '
        Me.SatinRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SatinRadioButton.AutoSize = True
        Me.SatinRadioButton.Location = New System.Drawing.Point(373, 200)
        Me.SatinRadioButton.Name = "SatinRadioButton"
        Me.SatinRadioButton.Size = New System.Drawing.Size(49, 17)
        Me.SatinRadioButton.TabIndex = 10
        Me.SatinRadioButton.Text = "Satin"
        Me.SatinRadioButton.UseVisualStyleBackColor = True
        '
        'FillRadioButton
        '
        Me.FillRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillRadioButton.AutoSize = True
        Me.FillRadioButton.Location = New System.Drawing.Point(373, 221)
        Me.FillRadioButton.Name = "FillRadioButton"
        Me.FillRadioButton.Size = New System.Drawing.Size(37, 17)
        Me.FillRadioButton.TabIndex = 11
        Me.FillRadioButton.Text = "Fill"
        Me.FillRadioButton.UseVisualStyleBackColor = True
        '
        'AsDrawnQuadRadioButton
        '
        Me.AsDrawnQuadRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AsDrawnQuadRadioButton.AutoSize = True
        Me.AsDrawnQuadRadioButton.Checked = True
        Me.AsDrawnQuadRadioButton.Location = New System.Drawing.Point(373, 181)
        Me.AsDrawnQuadRadioButton.Name = "AsDrawnQuadRadioButton"
        Me.AsDrawnQuadRadioButton.Size = New System.Drawing.Size(94, 17)
        Me.AsDrawnQuadRadioButton.TabIndex = 12
        Me.AsDrawnQuadRadioButton.TabStop = True
        Me.AsDrawnQuadRadioButton.Text = "AsDrawnTriple"
        Me.AsDrawnQuadRadioButton.UseVisualStyleBackColor = True
        '
        'PlacementLineCheckBox
        '
        Me.PlacementLineCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PlacementLineCheckBox.AutoSize = True
        Me.PlacementLineCheckBox.Location = New System.Drawing.Point(473, 182)
        Me.PlacementLineCheckBox.Name = "PlacementLineCheckBox"
        Me.PlacementLineCheckBox.Size = New System.Drawing.Size(96, 17)
        Me.PlacementLineCheckBox.TabIndex = 13
        Me.PlacementLineCheckBox.Text = "PlacementLine"
        Me.PlacementLineCheckBox.UseVisualStyleBackColor = True
        '
        'CutLineCheckBox
        '
        Me.CutLineCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CutLineCheckBox.AutoSize = True
        Me.CutLineCheckBox.Location = New System.Drawing.Point(473, 203)
        Me.CutLineCheckBox.Name = "CutLineCheckBox"
        Me.CutLineCheckBox.Size = New System.Drawing.Size(62, 17)
        Me.CutLineCheckBox.TabIndex = 14
        Me.CutLineCheckBox.Text = "CutLine"
        Me.CutLineCheckBox.UseVisualStyleBackColor = True
        '
        'TackdownCheckBox
        '
        Me.TackdownCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TackdownCheckBox.AutoSize = True
        Me.TackdownCheckBox.Location = New System.Drawing.Point(473, 224)
        Me.TackdownCheckBox.Name = "TackdownCheckBox"
        Me.TackdownCheckBox.Size = New System.Drawing.Size(77, 17)
        Me.TackdownCheckBox.TabIndex = 15
        Me.TackdownCheckBox.Text = "Tackdown"
        Me.TackdownCheckBox.UseVisualStyleBackColor = True
        '
        'TopStitchesCheckBox
        '
        Me.TopStitchesCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TopStitchesCheckBox.AutoSize = True
        Me.TopStitchesCheckBox.Location = New System.Drawing.Point(473, 245)
        Me.TopStitchesCheckBox.Name = "TopStitchesCheckBox"
        Me.TopStitchesCheckBox.Size = New System.Drawing.Size(83, 17)
        Me.TopStitchesCheckBox.TabIndex = 16
        Me.TopStitchesCheckBox.Text = "TopStitches"
        Me.TopStitchesCheckBox.UseVisualStyleBackColor = True
        '
        'AppliqueRadioButton
        '
        Me.AppliqueRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AppliqueRadioButton.AutoSize = True
        Me.AppliqueRadioButton.Location = New System.Drawing.Point(373, 243)
        Me.AppliqueRadioButton.Name = "AppliqueRadioButton"
        Me.AppliqueRadioButton.Size = New System.Drawing.Size(83, 17)
        Me.AppliqueRadioButton.TabIndex = 17
        Me.AppliqueRadioButton.Text = "Applique/Fill"
        Me.AppliqueRadioButton.UseVisualStyleBackColor = True
        '
        'YOffsetLabel
        '
        Me.YOffsetLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.YOffsetLabel.AutoSize = True
        Me.YOffsetLabel.Location = New System.Drawing.Point(372, 272)
        Me.YOffsetLabel.Name = "YOffsetLabel"
        Me.YOffsetLabel.Size = New System.Drawing.Size(42, 13)
        Me.YOffsetLabel.TabIndex = 19
        Me.YOffsetLabel.Text = "YOffset"
        '
        'LastYValueTextBox
        '
        Me.LastYValueTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LastYValueTextBox.Location = New System.Drawing.Point(435, 269)
        Me.LastYValueTextBox.Name = "LastYValueTextBox"
        Me.LastYValueTextBox.Size = New System.Drawing.Size(46, 20)
        Me.LastYValueTextBox.TabIndex = 18
        '
        'GetButton
        '
        Me.GetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GetButton.Location = New System.Drawing.Point(492, 268)
        Me.GetButton.Name = "GetButton"
        Me.GetButton.Size = New System.Drawing.Size(95, 22)
        Me.GetButton.TabIndex = 20
        Me.GetButton.Text = "Get"
        Me.GetButton.UseVisualStyleBackColor = True
        '
        'TextForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 297)
        Me.Controls.Add(Me.GetButton)
        Me.Controls.Add(Me.YOffsetLabel)
        Me.Controls.Add(Me.LastYValueTextBox)
        Me.Controls.Add(Me.AppliqueRadioButton)
        Me.Controls.Add(Me.TopStitchesCheckBox)
        Me.Controls.Add(Me.TackdownCheckBox)
        Me.Controls.Add(Me.CutLineCheckBox)
        Me.Controls.Add(Me.PlacementLineCheckBox)
        Me.Controls.Add(Me.AsDrawnQuadRadioButton)
        Me.Controls.Add(Me.FillRadioButton)
        Me.Controls.Add(Me.SatinRadioButton)
        Me.Controls.Add(Me.GroupLettersCheckBox)
        Me.Controls.Add(Me.IncrementColorsCheckBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ResolutionTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ScaleTextBox)
        Me.Controls.Add(Me.FontButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.TextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TextForm"
        Me.Text = "Text"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents FontButton As System.Windows.Forms.Button
    Friend WithEvents ScaleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ResolutionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IncrementColorsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupLettersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SatinRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FillRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AsDrawnQuadRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PlacementLineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CutLineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TackdownCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TopStitchesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AppliqueRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YOffsetLabel As System.Windows.Forms.Label
    Friend WithEvents LastYValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GetButton As System.Windows.Forms.Button
End Class
End Namespace
