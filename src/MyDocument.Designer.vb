Partial Class MyDocument
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyDocument))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.MyPropertyGridToolStrip = New System.Windows.Forms.ToolStrip()
        Me.MoveDownInStitchOrderButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveUpInStitchOrderButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveDownToBottomOfStitchOrderButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveUpToTopOfStitchOrderButton = New System.Windows.Forms.ToolStripButton()
        Me.OrderGraphicObjectsButton = New System.Windows.Forms.ToolStripButton()
        Me.WalkThroughSelectedItemsMenu = New System.Windows.Forms.ToolStripButton()
        Me.OrderWithId = New System.Windows.Forms.ToolStripButton()
        Me.UnhideToIDButton = New System.Windows.Forms.ToolStripButton()
        Me.OrderGraphicByPickingButton = New System.Windows.Forms.ToolStripButton()
        Me.GraphicObjectThumbnailGrid = New System.Windows.Forms.DataGridView()
        Me.SelectedGraphic = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Hidden = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Fix = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.GraphicID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.App = New System.Windows.Forms.DataGridViewImageColumn()
        Me.GraphicThumbnail = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Comments = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MyPropertyGrid = New SettingsList.SettingsList()
        Me.MyCanvasControl = New CanvasControl()
        Me.MyMoveByDimensionControl = New MoveByDimensionControl()
        Me.MySectionOrderingControl = New SectionOrderingControlNew()
        Me.MyDynamicSplitControl = New DynamicSegmentExtractControl()
        Me.MyStitchSimulatorControl = New StitchSimulatorControl()
        Me.MyEditJumpStichesControl = New EditJumpStichesControl()
        Me.MyTransformControl = New TransformControl()
        Me.MyOffsetGraphicControl = New OffsetGraphicControl()
        Me.MyLinearPatternControl = New LinearPatternControl()
        Me.MyCircularPatternControl = New CircularPatternControl()
        Me.MyEmbossControl = New EmbossControl()
        Me.MyFillPatternSelectionControl = New FillPatternSelectionControl()
        Me.MyLetteringColorSelectionControl = New LetteringColorSelectionControl()
        Me.MyThreadColorPickerControl = New ThreadColorPickerControl()
        Me.MyEmbossedControlAbridged = New EmbossedControlAbridged()
        Me.MyPointEquationControl = New PointEquationControl()
        Me.MyLetteringFileSelectionControl = New LetteringFileSelectionControl()
        Me.MyRightClickConfigurationControl = New RightClickConfigurationControl()
        Me.MyMotifControl = New MotifControl()
        Me.MyStitchPatternSelectionControl = New StitchPatternSelectionControl()
        Me.MyEdgePatternSelectionControl = New EdgePatternSelectionControl()
        Me.MyLetteringSpacingControl = New LetteringSpacingControl()
        Me.MyEnvelopeLetteringControl = New EnvelopeLetteringSpacingControl()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.MyPropertyGridToolStrip.SuspendLayout()
        CType(Me.GraphicObjectThumbnailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.MyCanvasControl)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1213, 773)
        Me.SplitContainer1.SplitterDistance = 838
        Me.SplitContainer1.TabIndex = 14
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.MyPropertyGridToolStrip)
        Me.SplitContainer2.Panel1.Controls.Add(Me.GraphicObjectThumbnailGrid)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyPropertyGrid)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyMoveByDimensionControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MySectionOrderingControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyDynamicSplitControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyStitchSimulatorControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyEditJumpStichesControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyTransformControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyOffsetGraphicControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyLinearPatternControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyCircularPatternControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyEmbossControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyFillPatternSelectionControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyLetteringColorSelectionControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyThreadColorPickerControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyEmbossedControlAbridged)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyPointEquationControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyLetteringFileSelectionControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyRightClickConfigurationControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyMotifControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyStitchPatternSelectionControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyEdgePatternSelectionControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyLetteringSpacingControl)
        Me.SplitContainer2.Panel2.Controls.Add(Me.MyEnvelopeLetteringControl)
        Me.SplitContainer2.Size = New System.Drawing.Size(359, 763)
        Me.SplitContainer2.SplitterDistance = 390
        Me.SplitContainer2.TabIndex = 12
        '
        'MyPropertyGridToolStrip
        '
        Me.MyPropertyGridToolStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MyPropertyGridToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MyPropertyGridToolStrip.ImageScalingSize = New System.Drawing.Size(19, 19)
        Me.MyPropertyGridToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveDownInStitchOrderButton, Me.MoveUpInStitchOrderButton, Me.ToolStripSeparator1, Me.MoveDownToBottomOfStitchOrderButton, Me.MoveUpToTopOfStitchOrderButton, Me.OrderGraphicObjectsButton, Me.WalkThroughSelectedItemsMenu, Me.OrderGraphicByPickingButton, Me.OrderWithId, Me.UnhideToIDButton})
        Me.MyPropertyGridToolStrip.Location = New System.Drawing.Point(0, 364)
        Me.MyPropertyGridToolStrip.Name = "MyPropertyGridToolStrip"
        Me.MyPropertyGridToolStrip.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.MyPropertyGridToolStrip.Size = New System.Drawing.Size(359, 26)
        Me.MyPropertyGridToolStrip.TabIndex = 13
        Me.MyPropertyGridToolStrip.Text = "ToolStrip1"
        '
        'MoveDownInStitchOrderButton
        '
        Me.MoveDownInStitchOrderButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveDownInStitchOrderButton.Image = CType(resources.GetObject("MoveDownInStitchOrderButton.Image"), System.Drawing.Image)
        Me.MoveDownInStitchOrderButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveDownInStitchOrderButton.Name = "MoveDownInStitchOrderButton"
        Me.MoveDownInStitchOrderButton.Size = New System.Drawing.Size(23, 23)
        Me.MoveDownInStitchOrderButton.Text = "ToolStripButton1"
        Me.MoveDownInStitchOrderButton.ToolTipText = "Move Down In Stitch Order"
        '
        'MoveUpInStitchOrderButton
        '
        Me.MoveUpInStitchOrderButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveUpInStitchOrderButton.Image = CType(resources.GetObject("MoveUpInStitchOrderButton.Image"), System.Drawing.Image)
        Me.MoveUpInStitchOrderButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveUpInStitchOrderButton.Name = "MoveUpInStitchOrderButton"
        Me.MoveUpInStitchOrderButton.Size = New System.Drawing.Size(23, 23)
        Me.MoveUpInStitchOrderButton.Text = "ToolStripButton2"
        Me.MoveUpInStitchOrderButton.ToolTipText = "Move Up In Stitch Order"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 26)
        '
        'MoveDownToBottomOfStitchOrderButton
        '
        Me.MoveDownToBottomOfStitchOrderButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveDownToBottomOfStitchOrderButton.Image = CType(resources.GetObject("MoveDownToBottomOfStitchOrderButton.Image"), System.Drawing.Image)
        Me.MoveDownToBottomOfStitchOrderButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveDownToBottomOfStitchOrderButton.Name = "MoveDownToBottomOfStitchOrderButton"
        Me.MoveDownToBottomOfStitchOrderButton.Size = New System.Drawing.Size(23, 23)
        Me.MoveDownToBottomOfStitchOrderButton.Text = "ToolStripButton1"
        Me.MoveDownToBottomOfStitchOrderButton.ToolTipText = "Move To Bottom Of Stitch Order"
        '
        'MoveUpToTopOfStitchOrderButton
        '
        Me.MoveUpToTopOfStitchOrderButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveUpToTopOfStitchOrderButton.Image = CType(resources.GetObject("MoveUpToTopOfStitchOrderButton.Image"), System.Drawing.Image)
        Me.MoveUpToTopOfStitchOrderButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveUpToTopOfStitchOrderButton.Name = "MoveUpToTopOfStitchOrderButton"
        Me.MoveUpToTopOfStitchOrderButton.Size = New System.Drawing.Size(23, 23)
        Me.MoveUpToTopOfStitchOrderButton.Text = "ToolStripButton2"
        Me.MoveUpToTopOfStitchOrderButton.ToolTipText = "Move To Top Of Stitch Order"
        '
        'OrderGraphicObjectsButton
        '
        Me.OrderGraphicObjectsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrderGraphicObjectsButton.Image = CType(resources.GetObject("OrderGraphicObjectsButton.Image"), System.Drawing.Image)
        Me.OrderGraphicObjectsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OrderGraphicObjectsButton.Name = "OrderGraphicObjectsButton"
        Me.OrderGraphicObjectsButton.Size = New System.Drawing.Size(23, 23)
        Me.OrderGraphicObjectsButton.ToolTipText = "Order Graphic Objects"
        '
        'WalkThroughSelectedItemsMenu
        '
        Me.WalkThroughSelectedItemsMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WalkThroughSelectedItemsMenu.Image = CType(resources.GetObject("WalkThroughSelectedItemsMenu.Image"), System.Drawing.Image)
        Me.WalkThroughSelectedItemsMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WalkThroughSelectedItemsMenu.Name = "WalkThroughSelectedItemsMenu"
        Me.WalkThroughSelectedItemsMenu.Size = New System.Drawing.Size(23, 23)
        Me.WalkThroughSelectedItemsMenu.Text = "Walk Through Selected Items"
        '
        'OrderWithId
        '
        Me.OrderWithId.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrderWithId.Image = CType(resources.GetObject("OrderWithId.Image"), System.Drawing.Image)
        Me.OrderWithId.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OrderWithId.Name = "OrderWithId"
        Me.OrderWithId.Size = New System.Drawing.Size(23, 23)
        Me.OrderWithId.Text = "Order graphic objects with starting with ID entered"
        '
        'UnhideToIDButton
        '
        Me.UnhideToIDButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnhideToIDButton.Image = CType(resources.GetObject("UnhideToIDButton.Image"), System.Drawing.Image)
        Me.UnhideToIDButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnhideToIDButton.Name = "UnhideToIDButton"
        Me.UnhideToIDButton.Size = New System.Drawing.Size(23, 23)
        Me.UnhideToIDButton.Text = "Unhide to ID entered"
        '
        'OrderGraphicByPickingButton
        '
        Me.OrderGraphicByPickingButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrderGraphicByPickingButton.Image = CType(resources.GetObject("OrderGraphicByPickingButton.Image"), System.Drawing.Image)
        Me.OrderGraphicByPickingButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OrderGraphicByPickingButton.Name = "OrderGraphicByPickingButton"
        Me.OrderGraphicByPickingButton.Size = New System.Drawing.Size(23, 23)
        Me.OrderGraphicByPickingButton.Text = "Order by clicking"
        '
        'GraphicObjectThumbnailGrid
        '
        Me.GraphicObjectThumbnailGrid.AllowUserToAddRows = False
        Me.GraphicObjectThumbnailGrid.AllowUserToDeleteRows = False
        Me.GraphicObjectThumbnailGrid.AllowUserToResizeColumns = False
        Me.GraphicObjectThumbnailGrid.AllowUserToResizeRows = False
        Me.GraphicObjectThumbnailGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.GraphicObjectThumbnailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GraphicObjectThumbnailGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SelectedGraphic, Me.Hidden, Me.Fix, Me.GraphicID, Me.App, Me.GraphicThumbnail, Me.Comments})
        Me.GraphicObjectThumbnailGrid.Dock = System.Windows.Forms.DockStyle.Top
        Me.GraphicObjectThumbnailGrid.Location = New System.Drawing.Point(0, 0)
        Me.GraphicObjectThumbnailGrid.Name = "GraphicObjectThumbnailGrid"
        Me.GraphicObjectThumbnailGrid.RowHeadersWidth = 5
        Me.GraphicObjectThumbnailGrid.Size = New System.Drawing.Size(359, 361)
        Me.GraphicObjectThumbnailGrid.TabIndex = 0
        '
        'SelectedGraphic
        '
        Me.SelectedGraphic.HeaderText = "Select"
        Me.SelectedGraphic.MinimumWidth = 6
        Me.SelectedGraphic.Name = "SelectedGraphic"
        Me.SelectedGraphic.ReadOnly = True
        Me.SelectedGraphic.ToolTipText = "Select, clicking this title will select or deselect all, double clicking a group" &
    "ed graphic will select all in group."
        Me.SelectedGraphic.Width = 40
        '
        'Hidden
        '
        Me.Hidden.HeaderText = "Hide"
        Me.Hidden.MinimumWidth = 6
        Me.Hidden.Name = "Hidden"
        Me.Hidden.ReadOnly = True
        Me.Hidden.ToolTipText = "Hide, clicking this title will hide or unhide all"
        Me.Hidden.Width = 35
        '
        'Fix
        '
        Me.Fix.HeaderText = "Fix"
        Me.Fix.MinimumWidth = 6
        Me.Fix.Name = "Fix"
        Me.Fix.ReadOnly = True
        Me.Fix.ToolTipText = "Fixes in place, clicking this title will fix or unfix all"
        Me.Fix.Width = 35
        '
        'GraphicID
        '
        Me.GraphicID.HeaderText = "ID"
        Me.GraphicID.MinimumWidth = 6
        Me.GraphicID.Name = "GraphicID"
        Me.GraphicID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GraphicID.ToolTipText = "ID and the place in the stitch order"
        Me.GraphicID.Width = 30
        '
        'App
        '
        Me.App.HeaderText = "App"
        Me.App.MinimumWidth = 6
        Me.App.Name = "App"
        Me.App.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.App.Width = 34
        '
        'GraphicThumbnail
        '
        Me.GraphicThumbnail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.GraphicThumbnail.HeaderText = "Graphic Object"
        Me.GraphicThumbnail.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.GraphicThumbnail.MinimumWidth = 6
        Me.GraphicThumbnail.Name = "GraphicThumbnail"
        Me.GraphicThumbnail.ReadOnly = True
        Me.GraphicThumbnail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GraphicThumbnail.ToolTipText = "Clicking the graphic or title will set the insertion point after the item clicked" &
    ""
        Me.GraphicThumbnail.Width = 120
        '
        'Comments
        '
        Me.Comments.HeaderText = "Comments"
        Me.Comments.MinimumWidth = 6
        Me.Comments.Name = "Comments"
        Me.Comments.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Comments.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Comments.ToolTipText = "Comments for each graphic"
        Me.Comments.Width = 120
        '
        'MyPropertyGrid
        '
        Me.MyPropertyGrid.AutoSizeProperties = True
        Me.MyPropertyGrid.BackColor = System.Drawing.SystemColors.Control
        Me.MyPropertyGrid.DocCommentDescription.AutoEllipsis = True
        Me.MyPropertyGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.MyPropertyGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.MyPropertyGrid.DocCommentDescription.Name = ""
        Me.MyPropertyGrid.DocCommentDescription.Size = New System.Drawing.Size(353, 37)
        Me.MyPropertyGrid.DocCommentDescription.TabIndex = 1
        Me.MyPropertyGrid.DocCommentImage = Nothing
        Me.MyPropertyGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.MyPropertyGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MyPropertyGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.MyPropertyGrid.DocCommentTitle.Name = ""
        Me.MyPropertyGrid.DocCommentTitle.Size = New System.Drawing.Size(353, 15)
        Me.MyPropertyGrid.DocCommentTitle.TabIndex = 0
        Me.MyPropertyGrid.DocCommentTitle.UseMnemonic = False
        Me.MyPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyPropertyGrid.LineColor = System.Drawing.SystemColors.Control
        Me.MyPropertyGrid.Location = New System.Drawing.Point(0, 0)
        Me.MyPropertyGrid.Name = "MyPropertyGrid"
        Me.MyPropertyGrid.Size = New System.Drawing.Size(359, 369)
        Me.MyPropertyGrid.TabIndex = 11
        Me.MyPropertyGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.MyPropertyGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.MyPropertyGrid.ToolStrip.AllowMerge = False
        Me.MyPropertyGrid.ToolStrip.AutoSize = False
        Me.MyPropertyGrid.ToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.MyPropertyGrid.ToolStrip.CanOverflow = False
        Me.MyPropertyGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.MyPropertyGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MyPropertyGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.MyPropertyGrid.ToolStrip.Name = ""
        Me.MyPropertyGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.MyPropertyGrid.ToolStrip.Size = New System.Drawing.Size(359, 25)
        Me.MyPropertyGrid.ToolStrip.TabIndex = 1
        Me.MyPropertyGrid.ToolStrip.TabStop = True
        Me.MyPropertyGrid.ToolStrip.Text = "PropertyGridToolBar"
        Me.MyPropertyGrid.ViewBorderColor = System.Drawing.SystemColors.Control
        '
        'MyCanvasControl
        '
        Me.MyCanvasControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.MyCanvasControl.AutoSize = True
        Me.MyCanvasControl.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.MyCanvasControl.Location = New System.Drawing.Point(3, 3)
        Me.MyCanvasControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyCanvasControl.Name = "MyCanvasControl"
        Me.MyCanvasControl.Size = New System.Drawing.Size(828, 763)
        Me.MyCanvasControl.TabIndex = 13
        '
        'MyMoveByDimensionControl
        '
        Me.MyMoveByDimensionControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyMoveByDimensionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyMoveByDimensionControl.Location = New System.Drawing.Point(0, 0)
        Me.MyMoveByDimensionControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyMoveByDimensionControl.Name = "MyMoveByDimensionControl"
        Me.MyMoveByDimensionControl.Size = New System.Drawing.Size(359, 369)
        Me.MyMoveByDimensionControl.TabIndex = 15
        Me.MyMoveByDimensionControl.Visible = False
        '
        'MySectionOrderingControl
        '
        Me.MySectionOrderingControl.BackColor = System.Drawing.SystemColors.Control
        Me.MySectionOrderingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MySectionOrderingControl.Location = New System.Drawing.Point(0, 0)
        Me.MySectionOrderingControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MySectionOrderingControl.Name = "MySectionOrderingControl"
        Me.MySectionOrderingControl.Size = New System.Drawing.Size(359, 369)
        Me.MySectionOrderingControl.TabIndex = 14
        Me.MySectionOrderingControl.Visible = False
        '
        'MyDynamicSplitControl
        '
        Me.MyDynamicSplitControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyDynamicSplitControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyDynamicSplitControl.Location = New System.Drawing.Point(0, 0)
        Me.MyDynamicSplitControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyDynamicSplitControl.Name = "MyDynamicSplitControl"
        Me.MyDynamicSplitControl.Size = New System.Drawing.Size(359, 369)
        Me.MyDynamicSplitControl.TabIndex = 21
        Me.MyDynamicSplitControl.Visible = False
        '
        'MyStitchSimulatorControl
        '
        Me.MyStitchSimulatorControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyStitchSimulatorControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyStitchSimulatorControl.Location = New System.Drawing.Point(0, 0)
        Me.MyStitchSimulatorControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyStitchSimulatorControl.Name = "MyStitchSimulatorControl"
        Me.MyStitchSimulatorControl.Size = New System.Drawing.Size(359, 369)
        Me.MyStitchSimulatorControl.TabIndex = 20
        Me.MyStitchSimulatorControl.Visible = False
        '
        'MyEditJumpStichesControl
        '
        Me.MyEditJumpStichesControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyEditJumpStichesControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyEditJumpStichesControl.Location = New System.Drawing.Point(0, 0)
        Me.MyEditJumpStichesControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyEditJumpStichesControl.Name = "MyEditJumpStichesControl"
        Me.MyEditJumpStichesControl.Size = New System.Drawing.Size(359, 369)
        Me.MyEditJumpStichesControl.TabIndex = 14
        Me.MyEditJumpStichesControl.Visible = False
        '
        'MyTransformControl
        '
        Me.MyTransformControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyTransformControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyTransformControl.Location = New System.Drawing.Point(0, 0)
        Me.MyTransformControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyTransformControl.Name = "MyTransformControl"
        Me.MyTransformControl.Size = New System.Drawing.Size(359, 369)
        Me.MyTransformControl.TabIndex = 19
        Me.MyTransformControl.Visible = False
        '
        'MyOffsetGraphicControl
        '
        Me.MyOffsetGraphicControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyOffsetGraphicControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyOffsetGraphicControl.Location = New System.Drawing.Point(0, 0)
        Me.MyOffsetGraphicControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyOffsetGraphicControl.Name = "MyOffsetGraphicControl"
        Me.MyOffsetGraphicControl.Size = New System.Drawing.Size(359, 369)
        Me.MyOffsetGraphicControl.TabIndex = 18
        Me.MyOffsetGraphicControl.Visible = False
        '
        'MyLinearPatternControl
        '
        Me.MyLinearPatternControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyLinearPatternControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyLinearPatternControl.Location = New System.Drawing.Point(0, 0)
        Me.MyLinearPatternControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyLinearPatternControl.Name = "MyLinearPatternControl"
        Me.MyLinearPatternControl.Size = New System.Drawing.Size(359, 369)
        Me.MyLinearPatternControl.TabIndex = 17
        Me.MyLinearPatternControl.Visible = False
        '
        'MyCircularPatternControl
        '
        Me.MyCircularPatternControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyCircularPatternControl.Location = New System.Drawing.Point(0, 0)
        Me.MyCircularPatternControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyCircularPatternControl.Name = "MyCircularPatternControl"
        Me.MyCircularPatternControl.Size = New System.Drawing.Size(359, 369)
        Me.MyCircularPatternControl.TabIndex = 16
        Me.MyCircularPatternControl.Visible = False
        '
        'MyEmbossControl
        '
        Me.MyEmbossControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyEmbossControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyEmbossControl.Location = New System.Drawing.Point(0, 0)
        Me.MyEmbossControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyEmbossControl.Name = "MyEmbossControl"
        Me.MyEmbossControl.Size = New System.Drawing.Size(359, 369)
        Me.MyEmbossControl.TabIndex = 22
        Me.MyEmbossControl.Visible = False
        '
        'MyFillPatternSelectionControl
        '
        Me.MyFillPatternSelectionControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyFillPatternSelectionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyFillPatternSelectionControl.Location = New System.Drawing.Point(0, 0)
        Me.MyFillPatternSelectionControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyFillPatternSelectionControl.Name = "MyFillPatternSelectionControl"
        Me.MyFillPatternSelectionControl.Size = New System.Drawing.Size(359, 369)
        Me.MyFillPatternSelectionControl.TabIndex = 14
        Me.MyFillPatternSelectionControl.Visible = False
        '
        'MyLetteringColorSelectionControl
        '
        Me.MyLetteringColorSelectionControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyLetteringColorSelectionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyLetteringColorSelectionControl.Location = New System.Drawing.Point(0, 0)
        Me.MyLetteringColorSelectionControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyLetteringColorSelectionControl.Name = "MyLetteringColorSelectionControl"
        Me.MyLetteringColorSelectionControl.Size = New System.Drawing.Size(359, 369)
        Me.MyLetteringColorSelectionControl.TabIndex = 23
        Me.MyLetteringColorSelectionControl.Visible = False
        '
        'MyThreadColorPickerControl
        '
        Me.MyThreadColorPickerControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyThreadColorPickerControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyThreadColorPickerControl.Location = New System.Drawing.Point(0, 0)
        Me.MyThreadColorPickerControl.Margin = New System.Windows.Forms.Padding(4)
        Me.MyThreadColorPickerControl.Name = "MyThreadColorPickerControl"
        Me.MyThreadColorPickerControl.Size = New System.Drawing.Size(359, 369)
        Me.MyThreadColorPickerControl.TabIndex = 24
        Me.MyThreadColorPickerControl.Visible = False
        '
        'MyEmbossedControlAbridged
        '
        Me.MyEmbossedControlAbridged.BackColor = System.Drawing.SystemColors.Control
        Me.MyEmbossedControlAbridged.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyEmbossedControlAbridged.Location = New System.Drawing.Point(0, 0)
        Me.MyEmbossedControlAbridged.Margin = New System.Windows.Forms.Padding(4)
        Me.MyEmbossedControlAbridged.Name = "MyEmbossedControlAbridged"
        Me.MyEmbossedControlAbridged.Size = New System.Drawing.Size(359, 369)
        Me.MyEmbossedControlAbridged.TabIndex = 25
        Me.MyEmbossedControlAbridged.Visible = False
        '
        'MyPointEquationControl
        '
        Me.MyPointEquationControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyPointEquationControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyPointEquationControl.Location = New System.Drawing.Point(0, 0)
        Me.MyPointEquationControl.Name = "MyPointEquationControl"
        Me.MyPointEquationControl.Size = New System.Drawing.Size(359, 369)
        Me.MyPointEquationControl.TabIndex = 26
        Me.MyPointEquationControl.Visible = False
        '
        'MyLetteringFileSelectionControl
        '
        Me.MyLetteringFileSelectionControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyLetteringFileSelectionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyLetteringFileSelectionControl.Location = New System.Drawing.Point(0, 0)
        Me.MyLetteringFileSelectionControl.Name = "MyLetteringFileSelectionControl"
        Me.MyLetteringFileSelectionControl.Size = New System.Drawing.Size(359, 369)
        Me.MyLetteringFileSelectionControl.TabIndex = 27
        Me.MyLetteringFileSelectionControl.Visible = False
        '
        'MyRightClickConfigurationControl
        '
        Me.MyRightClickConfigurationControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyRightClickConfigurationControl.Location = New System.Drawing.Point(0, 0)
        Me.MyRightClickConfigurationControl.Name = "MyRightClickConfigurationControl"
        Me.MyRightClickConfigurationControl.Size = New System.Drawing.Size(359, 369)
        Me.MyRightClickConfigurationControl.TabIndex = 28
        Me.MyRightClickConfigurationControl.Visible = False
        '
        'MyMotifControl
        '
        Me.MyMotifControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyMotifControl.Location = New System.Drawing.Point(0, 0)
        Me.MyMotifControl.Name = "MyMotifControl"
        Me.MyMotifControl.Size = New System.Drawing.Size(359, 369)
        Me.MyMotifControl.TabIndex = 29
        Me.MyMotifControl.Visible = False
        '
        'MyStitchPatternSelectionControl
        '
        Me.MyStitchPatternSelectionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyStitchPatternSelectionControl.Location = New System.Drawing.Point(0, 0)
        Me.MyStitchPatternSelectionControl.Name = "MyStitchPatternSelectionControl"
        Me.MyStitchPatternSelectionControl.Size = New System.Drawing.Size(359, 369)
        Me.MyStitchPatternSelectionControl.TabIndex = 30
        Me.MyStitchPatternSelectionControl.Visible = False
        '
        'MyEdgePatternSelectionControl
        '
        Me.MyEdgePatternSelectionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyEdgePatternSelectionControl.Location = New System.Drawing.Point(0, 0)
        Me.MyEdgePatternSelectionControl.Name = "MyEdgePatternSelectionControl"
        Me.MyEdgePatternSelectionControl.Size = New System.Drawing.Size(359, 369)
        Me.MyEdgePatternSelectionControl.TabIndex = 31
        Me.MyEdgePatternSelectionControl.Visible = False
        '
        'MyLetteringSpacingControl
        '
        Me.MyLetteringSpacingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyLetteringSpacingControl.Location = New System.Drawing.Point(0, 0)
        Me.MyLetteringSpacingControl.Name = "MyLetteringSpacingControl"
        Me.MyLetteringSpacingControl.Size = New System.Drawing.Size(359, 369)
        Me.MyLetteringSpacingControl.TabIndex = 15
        Me.MyLetteringSpacingControl.Visible = False
        '
        'MyEnvelopeLetteringControl
        '
        Me.MyEnvelopeLetteringControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyEnvelopeLetteringControl.Location = New System.Drawing.Point(0, 0)
        Me.MyEnvelopeLetteringControl.Name = "MyEnvelopeLetteringControl"
        Me.MyEnvelopeLetteringControl.Size = New System.Drawing.Size(359, 369)
        Me.MyEnvelopeLetteringControl.TabIndex = 14
        Me.MyEnvelopeLetteringControl.Visible = False
        '
        'MyDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1213, 773)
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
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.MyPropertyGridToolStrip.ResumeLayout(False)
        Me.MyPropertyGridToolStrip.PerformLayout()
        CType(Me.GraphicObjectThumbnailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
