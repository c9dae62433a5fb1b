Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StitchPatternControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.CustomFileThumbnailGrid = New System.Windows.Forms.DataGridView()
        Me.GraphicID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GraphicThumbnail = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CanvasControl1 = New QuadaFen.CanvasControl()
        CType(Me.CustomFileThumbnailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomFileThumbnailGrid
        '
        Me.CustomFileThumbnailGrid.AllowUserToAddRows = False
        Me.CustomFileThumbnailGrid.AllowUserToDeleteRows = False
        Me.CustomFileThumbnailGrid.AllowUserToResizeColumns = False
        Me.CustomFileThumbnailGrid.AllowUserToResizeRows = False
        Me.CustomFileThumbnailGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomFileThumbnailGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.CustomFileThumbnailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFileThumbnailGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GraphicID, Me.GraphicThumbnail})
        Me.CustomFileThumbnailGrid.Location = New System.Drawing.Point(3, -2)
        Me.CustomFileThumbnailGrid.Name = "CustomFileThumbnailGrid"
        Me.CustomFileThumbnailGrid.ReadOnly = True
        Me.CustomFileThumbnailGrid.RowHeadersWidth = 5
        Me.CustomFileThumbnailGrid.RowTemplate.Height = 200
        Me.CustomFileThumbnailGrid.Size = New System.Drawing.Size(430, 373)
        Me.CustomFileThumbnailGrid.TabIndex = 25
        '
        'GraphicID
        '
        Me.GraphicID.HeaderText = "Name"
        Me.GraphicID.Name = "GraphicID"
        Me.GraphicID.ReadOnly = True
        Me.GraphicID.Width = 150
        '
        'GraphicThumbnail
        '
        Me.GraphicThumbnail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.GraphicThumbnail.HeaderText = "Stitch Pattern"
        Me.GraphicThumbnail.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.GraphicThumbnail.Name = "GraphicThumbnail"
        Me.GraphicThumbnail.ReadOnly = True
        Me.GraphicThumbnail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GraphicThumbnail.Width = 200
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 386)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 27
        '
        'CanvasControl1
        '
        Me.CanvasControl1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CanvasControl1.Location = New System.Drawing.Point(320, 290)
        Me.CanvasControl1.Name = "CanvasControl1"
        Me.CanvasControl1.Size = New System.Drawing.Size(104, 34)
        Me.CanvasControl1.TabIndex = 26
        Me.CanvasControl1.Visible = False
        '
        'StitchPatternControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CustomFileThumbnailGrid)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CanvasControl1)
        Me.Name = "StitchPatternControl"
        Me.Size = New System.Drawing.Size(436, 412)
        CType(Me.CustomFileThumbnailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents CustomFileThumbnailGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GraphicID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GraphicThumbnail As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CanvasControl1 As CanvasControl

End Class
End Namespace
