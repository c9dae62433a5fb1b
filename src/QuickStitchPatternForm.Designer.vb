Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickStitchPatternForm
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
        Me.StitchPatternControl = New QuadaFen.StitchPatternControl()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.ReversePointOrderButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'StitchPatternControl
        '
        Me.StitchPatternControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StitchPatternControl.Location = New System.Drawing.Point(12, 12)
        Me.StitchPatternControl.Name = "StitchPatternControl"
        Me.StitchPatternControl.Size = New System.Drawing.Size(383, 498)
        Me.StitchPatternControl.TabIndex = 17
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(302, 516)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(91, 25)
        Me.OKButton.TabIndex = 16
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ReversePointOrderButton
        '
        Me.ReversePointOrderButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReversePointOrderButton.Location = New System.Drawing.Point(17, 516)
        Me.ReversePointOrderButton.Name = "ReversePointOrderButton"
        Me.ReversePointOrderButton.Size = New System.Drawing.Size(126, 25)
        Me.ReversePointOrderButton.TabIndex = 18
        Me.ReversePointOrderButton.Text = "Reverse Point Order"
        Me.ReversePointOrderButton.UseVisualStyleBackColor = True
        '
        'QuickStitchPatternForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(405, 553)
        Me.Controls.Add(Me.ReversePointOrderButton)
        Me.Controls.Add(Me.StitchPatternControl)
        Me.Controls.Add(Me.OKButton)
        Me.Name = "QuickStitchPatternForm"
        Me.Text = "QuickStitchPatternForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StitchPatternControl As QuadaFen.StitchPatternControl
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents ReversePointOrderButton As System.Windows.Forms.Button
End Class
End Namespace
