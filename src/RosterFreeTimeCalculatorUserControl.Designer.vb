<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RosterFreeTimeCalculatorUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RosterFreeTimeCalculatorUserControl))
        Me.TimeEditDuration = New DevExpress.XtraEditors.TimeEdit()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.PictureEditClose = New DevExpress.XtraEditors.PictureEdit()
        Me.SimpleButtonSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.DateEditEndDate = New DevExpress.XtraEditors.DateEdit()
        Me.LookUpEditResource = New DevExpress.XtraEditors.LookUpEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemDuration = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemResource = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemSearch = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItemSearchResult = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.TimeEditDuration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.PictureEditClose.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEndDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEndDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditResource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemResource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItemSearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TimeEditDuration
        '
        resources.ApplyResources(Me.TimeEditDuration, "TimeEditDuration")
        Me.TimeEditDuration.Name = "TimeEditDuration"
        Me.TimeEditDuration.Properties.AutoHeight = CType(resources.GetObject("TimeEditDuration.Properties.AutoHeight"), Boolean)
        Me.TimeEditDuration.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditDuration.Properties.EditValueChangedFiringMode = Global.DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.[Default]
        Me.TimeEditDuration.Properties.Mask.EditMask = resources.GetString("TimeEditDuration.Properties.Mask.EditMask")
        Me.TimeEditDuration.StyleController = Me.LayoutControl1
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.PictureEditClose)
        Me.LayoutControl1.Controls.Add(Me.SimpleButtonSearch)
        Me.LayoutControl1.Controls.Add(Me.DateEditEndDate)
        Me.LayoutControl1.Controls.Add(Me.LookUpEditResource)
        Me.LayoutControl1.Controls.Add(Me.TimeEditDuration)
        Me.LayoutControl1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.LayoutControl1, "LayoutControl1")
        Me.LayoutControl1.MaximumSize = New System.Drawing.Size(0, 46)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(457, 467, 250, 350)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        '
        'PictureEditClose
        '
        resources.ApplyResources(Me.PictureEditClose, "PictureEditClose")
        Me.PictureEditClose.Name = "PictureEditClose"
        Me.PictureEditClose.Properties.Appearance.BackColor = CType(resources.GetObject("PictureEditClose.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.PictureEditClose.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEditClose.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEditClose.StyleController = Me.LayoutControl1
        '
        'SimpleButtonSearch
        '
        resources.ApplyResources(Me.SimpleButtonSearch, "SimpleButtonSearch")
        Me.SimpleButtonSearch.Name = "SimpleButtonSearch"
        Me.SimpleButtonSearch.StyleController = Me.LayoutControl1
        '
        'DateEditEndDate
        '
        resources.ApplyResources(Me.DateEditEndDate, "DateEditEndDate")
        Me.DateEditEndDate.Name = "DateEditEndDate"
        Me.DateEditEndDate.Properties.AutoHeight = CType(resources.GetObject("DateEditEndDate.Properties.AutoHeight"), Boolean)
        Me.DateEditEndDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditEndDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditEndDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditEndDate.StyleController = Me.LayoutControl1
        '
        'LookUpEditResource
        '
        resources.ApplyResources(Me.LookUpEditResource, "LookUpEditResource")
        Me.LookUpEditResource.Name = "LookUpEditResource"
        Me.LookUpEditResource.Properties.AutoHeight = CType(resources.GetObject("LookUpEditResource.Properties.AutoHeight"), Boolean)
        Me.LookUpEditResource.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LookUpEditResource.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LookUpEditResource.Properties.NullText = resources.GetString("LookUpEditResource.Properties.NullText")
        Me.LookUpEditResource.StyleController = Me.LayoutControl1
        '
        'LayoutControlGroup1
        '
        resources.ApplyResources(Me.LayoutControlGroup1, "LayoutControlGroup1")
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemDuration, Me.LayoutControlItemResource, Me.LayoutControlItemEndDate, Me.LayoutControlItemSearch, Me.LayoutControlItem1, Me.EmptySpaceItemSearchResult})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1118, 46)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItemDuration
        '
        Me.LayoutControlItemDuration.Control = Me.TimeEditDuration
        resources.ApplyResources(Me.LayoutControlItemDuration, "LayoutControlItemDuration")
        Me.LayoutControlItemDuration.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemDuration.MaxSize = New System.Drawing.Size(207, 26)
        Me.LayoutControlItemDuration.MinSize = New System.Drawing.Size(207, 26)
        Me.LayoutControlItemDuration.Name = "LayoutControlItemDuration"
        Me.LayoutControlItemDuration.Size = New System.Drawing.Size(207, 26)
        Me.LayoutControlItemDuration.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemDuration.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemDuration.TextSize = New System.Drawing.Size(125, 13)
        Me.LayoutControlItemDuration.TextToControlDistance = 5
        '
        'LayoutControlItemResource
        '
        Me.LayoutControlItemResource.Control = Me.LookUpEditResource
        resources.ApplyResources(Me.LayoutControlItemResource, "LayoutControlItemResource")
        Me.LayoutControlItemResource.Location = New System.Drawing.Point(207, 0)
        Me.LayoutControlItemResource.MaxSize = New System.Drawing.Size(284, 26)
        Me.LayoutControlItemResource.MinSize = New System.Drawing.Size(284, 26)
        Me.LayoutControlItemResource.Name = "LayoutControlItemResource"
        Me.LayoutControlItemResource.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItemResource.Size = New System.Drawing.Size(284, 26)
        Me.LayoutControlItemResource.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemResource.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.LayoutControlItemResource.TextSize = New System.Drawing.Size(49, 13)
        Me.LayoutControlItemResource.TextToControlDistance = 5
        '
        'LayoutControlItemEndDate
        '
        Me.LayoutControlItemEndDate.Control = Me.DateEditEndDate
        resources.ApplyResources(Me.LayoutControlItemEndDate, "LayoutControlItemEndDate")
        Me.LayoutControlItemEndDate.Location = New System.Drawing.Point(491, 0)
        Me.LayoutControlItemEndDate.MaxSize = New System.Drawing.Size(158, 26)
        Me.LayoutControlItemEndDate.MinSize = New System.Drawing.Size(158, 26)
        Me.LayoutControlItemEndDate.Name = "LayoutControlItemEndDate"
        Me.LayoutControlItemEndDate.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItemEndDate.Size = New System.Drawing.Size(158, 26)
        Me.LayoutControlItemEndDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemEndDate.TextSize = New System.Drawing.Size(48, 13)
        '
        'LayoutControlItemSearch
        '
        Me.LayoutControlItemSearch.Control = Me.SimpleButtonSearch
        resources.ApplyResources(Me.LayoutControlItemSearch, "LayoutControlItemSearch")
        Me.LayoutControlItemSearch.Location = New System.Drawing.Point(649, 0)
        Me.LayoutControlItemSearch.MaxSize = New System.Drawing.Size(96, 26)
        Me.LayoutControlItemSearch.MinSize = New System.Drawing.Size(96, 26)
        Me.LayoutControlItemSearch.Name = "LayoutControlItemSearch"
        Me.LayoutControlItemSearch.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItemSearch.Size = New System.Drawing.Size(96, 26)
        Me.LayoutControlItemSearch.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemSearch.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemSearch.TextToControlDistance = 0
        Me.LayoutControlItemSearch.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.PictureEditClose
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(1073, 0)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(25, 26)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(25, 26)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(25, 26)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'EmptySpaceItemSearchResult
        '
        Me.EmptySpaceItemSearchResult.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItemSearchResult, "EmptySpaceItemSearchResult")
        Me.EmptySpaceItemSearchResult.Location = New System.Drawing.Point(745, 0)
        Me.EmptySpaceItemSearchResult.Name = "EmptySpaceItemSearchResult"
        Me.EmptySpaceItemSearchResult.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 2, 2)
        Me.EmptySpaceItemSearchResult.Size = New System.Drawing.Size(328, 26)
        Me.EmptySpaceItemSearchResult.TextSize = New System.Drawing.Size(48, 0)
        Me.EmptySpaceItemSearchResult.TextVisible = True
        '
        'RosterFreeTimeCalculatorUserControl
        '
        Me.Appearance.BackColor = CType(resources.GetObject("RosterFreeTimeCalculatorUserControl.Appearance.BackColor"), System.Drawing.Color)
        Me.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControl1)
        Me.Name = "RosterFreeTimeCalculatorUserControl"
        CType(Me.TimeEditDuration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.PictureEditClose.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEndDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEndDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditResource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemResource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItemSearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents TimeEditDuration As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SimpleButtonSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DateEditEndDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LookUpEditResource As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemDuration As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemResource As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemEndDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemSearch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PictureEditClose As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItemSearchResult As DevExpress.XtraLayout.EmptySpaceItem
End Class
