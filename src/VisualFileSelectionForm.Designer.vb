Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VisualFileSelectionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VisualFileSelectionForm))
        Me.CustomFileThumbnailGrid = New System.Windows.Forms.DataGridView()
        Me.GraphicID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GraphicThumbnail = New System.Windows.Forms.DataGridViewImageColumn()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RebuildListButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CanvasControl1 = New QuadaFen.CanvasControl()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.CustomFileThumbnailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomFileThumbnailGrid
        '
        Me.CustomFileThumbnailGrid.AllowUserToAddRows = False
        Me.CustomFileThumbnailGrid.AllowUserToDeleteRows = False
        Me.CustomFileThumbnailGrid.AllowUserToResizeColumns = False
        Me.CustomFileThumbnailGrid.AllowUserToResizeRows = False
        Me.CustomFileThumbnailGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomFileThumbnailGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.CustomFileThumbnailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFileThumbnailGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GraphicID, Me.GraphicThumbnail})
        Me.CustomFileThumbnailGrid.Location = New System.Drawing.Point(8, 8)
        Me.CustomFileThumbnailGrid.Name = "CustomFileThumbnailGrid"
        Me.CustomFileThumbnailGrid.ReadOnly = True
        Me.CustomFileThumbnailGrid.RowHeadersWidth = 5
        Me.CustomFileThumbnailGrid.RowTemplate.Height = 200
        Me.CustomFileThumbnailGrid.Size = New System.Drawing.Size(392, 480)
        Me.CustomFileThumbnailGrid.TabIndex = 1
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
        Me.GraphicThumbnail.HeaderText = "Fill Pattern"
        Me.GraphicThumbnail.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.GraphicThumbnail.Name = "GraphicThumbnail"
        Me.GraphicThumbnail.ReadOnly = True
        Me.GraphicThumbnail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GraphicThumbnail.Width = 200
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(309, 507)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(91, 25)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "Browse"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileNameTextBox.Location = New System.Drawing.Point(69, 510)
        Me.FileNameTextBox.Name = "FileNameTextBox"
        Me.FileNameTextBox.Size = New System.Drawing.Size(234, 20)
        Me.FileNameTextBox.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 544)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "         "
        '
        'RebuildListButton
        '
        Me.RebuildListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RebuildListButton.Location = New System.Drawing.Point(8, 538)
        Me.RebuildListButton.Name = "RebuildListButton"
        Me.RebuildListButton.Size = New System.Drawing.Size(91, 25)
        Me.RebuildListButton.TabIndex = 6
        Me.RebuildListButton.Text = "Rebuild List"
        Me.RebuildListButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(309, 538)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(91, 25)
        Me.OKButton.TabIndex = 7
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CanvasControl1
        '
        Me.CanvasControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CanvasControl1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CanvasControl1.Enabled = False
        Me.CanvasControl1.Location = New System.Drawing.Point(287, 543)
        Me.CanvasControl1.Name = "CanvasControl1"
        Me.CanvasControl1.Size = New System.Drawing.Size(16, 17)
        Me.CanvasControl1.TabIndex = 4
        Me.CanvasControl1.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 514)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "File Name"
        '
        'VisualFileSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 572)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.RebuildListButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CanvasControl1)
        Me.Controls.Add(Me.FileNameTextBox)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.CustomFileThumbnailGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "VisualFileSelectionForm"
        Me.Text = "Select Item"
        CType(Me.CustomFileThumbnailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CustomFileThumbnailGrid As System.Windows.Forms.DataGridView
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CanvasControl1 As QuadaFen.CanvasControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RebuildListButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents GraphicID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GraphicThumbnail As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
End Namespace
