Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyDocument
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyDocument))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.MyCanvasControl = New QuadaFen.CanvasControl()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GraphicObjectThumbnailGrid = New System.Windows.Forms.DataGridView()
        Me.SelectedGraphic = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Hidden = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.GraphicID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GraphicThumbnail = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.MoveDownInStitchOrderButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveUpInStitchOrderButton = New System.Windows.Forms.ToolStripButton()
        Me.OrderGraphicObjectsButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MakeObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.ExplodeObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.EditObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveObjectChangesButton = New System.Windows.Forms.ToolStripButton()
        Me.UpdateObjects = New System.Windows.Forms.ToolStripButton()
        Me.SaveObjectToFileButton = New System.Windows.Forms.ToolStripButton()
        Me.InsertObjectFromFileButton = New System.Windows.Forms.ToolStripButton()
        Me.PropertyGrid1 = New SettingsList.SettingsList()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.GraphicObjectThumbnailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 2)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.MyCanvasControl)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(928, 479)
        Me.SplitContainer1.SplitterDistance = 661
        Me.SplitContainer1.TabIndex = 14
        '
        'MyCanvasControl
        '
        Me.MyCanvasControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyCanvasControl.AutoSize = True
        Me.MyCanvasControl.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.MyCanvasControl.Location = New System.Drawing.Point(3, 3)
        Me.MyCanvasControl.Name = "MyCanvasControl"
        Me.MyCanvasControl.Size = New System.Drawing.Size(651, 469)
        Me.MyCanvasControl.TabIndex = 13
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GraphicObjectThumbnailGrid)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.PropertyGrid1)
        Me.SplitContainer2.Size = New System.Drawing.Size(253, 469)
        Me.SplitContainer2.SplitterDistance = 182
        Me.SplitContainer2.TabIndex = 12
        '
        'GraphicObjectThumbnailGrid
        '
        Me.GraphicObjectThumbnailGrid.AllowUserToAddRows = False
        Me.GraphicObjectThumbnailGrid.AllowUserToDeleteRows = False
        Me.GraphicObjectThumbnailGrid.AllowUserToResizeColumns = False
        Me.GraphicObjectThumbnailGrid.AllowUserToResizeRows = False
        Me.GraphicObjectThumbnailGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.GraphicObjectThumbnailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GraphicObjectThumbnailGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SelectedGraphic, Me.Hidden, Me.GraphicID, Me.GraphicThumbnail})
        Me.GraphicObjectThumbnailGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GraphicObjectThumbnailGrid.Location = New System.Drawing.Point(0, 0)
        Me.GraphicObjectThumbnailGrid.Name = "GraphicObjectThumbnailGrid"
        Me.GraphicObjectThumbnailGrid.ReadOnly = True
        Me.GraphicObjectThumbnailGrid.RowHeadersWidth = 5
        Me.GraphicObjectThumbnailGrid.Size = New System.Drawing.Size(253, 182)
        Me.GraphicObjectThumbnailGrid.TabIndex = 0
        '
        'SelectedGraphic
        '
        Me.SelectedGraphic.HeaderText = "Select"
        Me.SelectedGraphic.Name = "SelectedGraphic"
        Me.SelectedGraphic.ReadOnly = True
        Me.SelectedGraphic.Width = 40
        '
        'Hidden
        '
        Me.Hidden.HeaderText = "Hide"
        Me.Hidden.Name = "Hidden"
        Me.Hidden.ReadOnly = True
        Me.Hidden.Width = 35
        '
        'GraphicID
        '
        Me.GraphicID.HeaderText = "ID"
        Me.GraphicID.Name = "GraphicID"
        Me.GraphicID.ReadOnly = True
        Me.GraphicID.Width = 30
        '
        'GraphicThumbnail
        '
        Me.GraphicThumbnail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.GraphicThumbnail.HeaderText = "Graphic Object"
        Me.GraphicThumbnail.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.GraphicThumbnail.Name = "GraphicThumbnail"
        Me.GraphicThumbnail.ReadOnly = True
        Me.GraphicThumbnail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GraphicThumbnail.Width = 120
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveDownInStitchOrderButton, Me.MoveUpInStitchOrderButton, Me.OrderGraphicObjectsButton, Me.ToolStripSeparator1, Me.MakeObjectButton, Me.ExplodeObjectButton, Me.EditObjectButton, Me.SaveObjectChangesButton, Me.UpdateObjects, Me.SaveObjectToFileButton, Me.InsertObjectFromFileButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(4, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(248, 25)
        Me.ToolStrip1.TabIndex = 13
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'MoveDownInStitchOrderButton
        '
        Me.MoveDownInStitchOrderButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveDownInStitchOrderButton.Image = CType(resources.GetObject("MoveDownInStitchOrderButton.Image"), System.Drawing.Image)
        Me.MoveDownInStitchOrderButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveDownInStitchOrderButton.Name = "MoveDownInStitchOrderButton"
        Me.MoveDownInStitchOrderButton.Size = New System.Drawing.Size(23, 22)
        Me.MoveDownInStitchOrderButton.Text = "ToolStripButton1"
        Me.MoveDownInStitchOrderButton.ToolTipText = "Move Down In Stitch Order"
        '
        'MoveUpInStitchOrderButton
        '
        Me.MoveUpInStitchOrderButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveUpInStitchOrderButton.Image = CType(resources.GetObject("MoveUpInStitchOrderButton.Image"), System.Drawing.Image)
        Me.MoveUpInStitchOrderButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveUpInStitchOrderButton.Name = "MoveUpInStitchOrderButton"
        Me.MoveUpInStitchOrderButton.Size = New System.Drawing.Size(23, 22)
        Me.MoveUpInStitchOrderButton.Text = "ToolStripButton2"
        Me.MoveUpInStitchOrderButton.ToolTipText = "Move Up In Stitch Order"
        '
        'OrderGraphicObjectsButton
        '
        Me.OrderGraphicObjectsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrderGraphicObjectsButton.Image = CType(resources.GetObject("OrderGraphicObjectsButton.Image"), System.Drawing.Image)
        Me.OrderGraphicObjectsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OrderGraphicObjectsButton.Name = "OrderGraphicObjectsButton"
        Me.OrderGraphicObjectsButton.Size = New System.Drawing.Size(23, 22)
        Me.OrderGraphicObjectsButton.ToolTipText = "Order Graphic Objects"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'MakeObjectButton
        '
        Me.MakeObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MakeObjectButton.Image = CType(resources.GetObject("MakeObjectButton.Image"), System.Drawing.Image)
        Me.MakeObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MakeObjectButton.Name = "MakeObjectButton"
        Me.MakeObjectButton.Size = New System.Drawing.Size(23, 22)
        Me.MakeObjectButton.ToolTipText = "Make Object"
        '
        'ExplodeObjectButton
        '
        Me.ExplodeObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExplodeObjectButton.Image = CType(resources.GetObject("ExplodeObjectButton.Image"), System.Drawing.Image)
        Me.ExplodeObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExplodeObjectButton.Name = "ExplodeObjectButton"
        Me.ExplodeObjectButton.Size = New System.Drawing.Size(23, 22)
        Me.ExplodeObjectButton.ToolTipText = "Explode Object"
        '
        'EditObjectButton
        '
        Me.EditObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditObjectButton.Image = CType(resources.GetObject("EditObjectButton.Image"), System.Drawing.Image)
        Me.EditObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditObjectButton.Name = "EditObjectButton"
        Me.EditObjectButton.Size = New System.Drawing.Size(23, 22)
        Me.EditObjectButton.ToolTipText = "Edit Object"
        '
        'SaveObjectChangesButton
        '
        Me.SaveObjectChangesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveObjectChangesButton.Image = CType(resources.GetObject("SaveObjectChangesButton.Image"), System.Drawing.Image)
        Me.SaveObjectChangesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveObjectChangesButton.Name = "SaveObjectChangesButton"
        Me.SaveObjectChangesButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveObjectChangesButton.ToolTipText = "Return From Edit"
        '
        'UpdateObjects
        '
        Me.UpdateObjects.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UpdateObjects.Image = CType(resources.GetObject("UpdateObjects.Image"), System.Drawing.Image)
        Me.UpdateObjects.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpdateObjects.Name = "UpdateObjects"
        Me.UpdateObjects.Size = New System.Drawing.Size(23, 22)
        Me.UpdateObjects.ToolTipText = "Update Objects"
        '
        'SaveObjectToFileButton
        '
        Me.SaveObjectToFileButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveObjectToFileButton.Image = CType(resources.GetObject("SaveObjectToFileButton.Image"), System.Drawing.Image)
        Me.SaveObjectToFileButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveObjectToFileButton.Name = "SaveObjectToFileButton"
        Me.SaveObjectToFileButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveObjectToFileButton.ToolTipText = "Save object to file"
        '
        'InsertObjectFromFileButton
        '
        Me.InsertObjectFromFileButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InsertObjectFromFileButton.Image = CType(resources.GetObject("InsertObjectFromFileButton.Image"), System.Drawing.Image)
        Me.InsertObjectFromFileButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InsertObjectFromFileButton.Name = "InsertObjectFromFileButton"
        Me.InsertObjectFromFileButton.Size = New System.Drawing.Size(23, 22)
        Me.InsertObjectFromFileButton.Text = "Insert object from file"
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.AutoSizeProperties = True
        '
        '
        '
        Me.PropertyGrid1.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGrid1.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGrid1.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGrid1.DocCommentDescription.Name = ""
        Me.PropertyGrid1.DocCommentDescription.Size = New System.Drawing.Size(247, 37)
        Me.PropertyGrid1.DocCommentDescription.TabIndex = 1
        Me.PropertyGrid1.DocCommentImage = Nothing
        '
        '
        '
        Me.PropertyGrid1.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGrid1.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGrid1.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGrid1.DocCommentTitle.Name = ""
        Me.PropertyGrid1.DocCommentTitle.Size = New System.Drawing.Size(247, 15)
        Me.PropertyGrid1.DocCommentTitle.TabIndex = 0
        Me.PropertyGrid1.DocCommentTitle.UseMnemonic = False
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(253, 283)
        Me.PropertyGrid1.TabIndex = 11
        '
        '
        '
        Me.PropertyGrid1.ToolStrip.AccessibleName = "ToolBar"
        Me.PropertyGrid1.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PropertyGrid1.ToolStrip.AllowMerge = False
        Me.PropertyGrid1.ToolStrip.AutoSize = False
        Me.PropertyGrid1.ToolStrip.CanOverflow = False
        Me.PropertyGrid1.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PropertyGrid1.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PropertyGrid1.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGrid1.ToolStrip.Name = ""
        Me.PropertyGrid1.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PropertyGrid1.ToolStrip.Size = New System.Drawing.Size(253, 25)
        Me.PropertyGrid1.ToolStrip.TabIndex = 1
        Me.PropertyGrid1.ToolStrip.TabStop = True
        Me.PropertyGrid1.ToolStrip.Text = "PropertyGridToolBar"
        '
        'MyDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(934, 484)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "MyDocument"
        Me.Text = "Form1"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.GraphicObjectThumbnailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PropertyGrid1 As SettingsList.SettingsList
    Friend WithEvents MyCanvasControl As CanvasControl
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MoveDownInStitchOrderButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveUpInStitchOrderButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GraphicObjectThumbnailGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SelectedGraphic As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Hidden As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents GraphicID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GraphicThumbnail As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents MakeObjectButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExplodeObjectButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditObjectButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveObjectChangesButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UpdateObjects As System.Windows.Forms.ToolStripButton
    Friend WithEvents InsertObjectFromFileButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveObjectToFileButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrderGraphicObjectsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
End Namespace
