Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickLetteringForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuickLetteringForm))
        Me.FontSelectionControl = New QuadaFen.FontSelectionControl()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.TextTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SpacingTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'FontSelectionControl
        '
        Me.FontSelectionControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FontSelectionControl.Location = New System.Drawing.Point(12, 12)
        Me.FontSelectionControl.Name = "FontSelectionControl"
        Me.FontSelectionControl.Size = New System.Drawing.Size(376, 379)
        Me.FontSelectionControl.TabIndex = 26
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(280, 397)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(108, 29)
        Me.OKButton.TabIndex = 25
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'TextTextBox
        '
        Me.TextTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextTextBox.Location = New System.Drawing.Point(50, 402)
        Me.TextTextBox.Name = "TextTextBox"
        Me.TextTextBox.Size = New System.Drawing.Size(217, 20)
        Me.TextTextBox.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 405)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Text"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 431)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Spacing"
        '
        'SpacingTextBox
        '
        Me.SpacingTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingTextBox.Location = New System.Drawing.Point(68, 428)
        Me.SpacingTextBox.Name = "SpacingTextBox"
        Me.SpacingTextBox.Size = New System.Drawing.Size(62, 20)
        Me.SpacingTextBox.TabIndex = 28
        Me.SpacingTextBox.Text = "10"
        '
        'QuickLetteringForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 465)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SpacingTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FontSelectionControl)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.TextTextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "QuickLetteringForm"
        Me.Text = "Quick Lettering"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FontSelectionControl As QuadaFen.FontSelectionControl
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents TextTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SpacingTextBox As System.Windows.Forms.TextBox
End Class
End Namespace
