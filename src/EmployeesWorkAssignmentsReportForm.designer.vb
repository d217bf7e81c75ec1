<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmployeesWorkAssignmentsReportForm
    Inherits Journal.BaseForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmployeesWorkAssignmentsReportForm))
        Me.RepositoryItemComboBoxClinic = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.ImageCollectionRibon = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridControlWorkAssignment = New DevExpress.XtraGrid.GridControl()
        Me.GridViewEmployees = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.XtraTabControlFilter = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPageFilter = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1ConvertedLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.CheckedComboBoxEditEmployees = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CheckedComboBoxEditFunctions = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.ComboBoxEditClinics = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CheckedComboBoxEditDepartments = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.DateEditDateFrom = New DevExpress.XtraEditors.DateEdit()
        Me.DateEditDateTo = New DevExpress.XtraEditors.DateEdit()
        Me.LayoutControlGroupFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemEmployees = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFunctions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemClinic = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDepartment = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDateFrom = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDateTo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelToolbar = New System.Windows.Forms.Panel()
        Me.PanelGridView = New System.Windows.Forms.Panel()
        Me.BarManagerMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarMain = New DevExpress.XtraBars.Bar()
        Me.BarButtonItemGroupBy = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.RepositoryItemComboBoxClinic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionRibon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlWorkAssignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControlFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlFilter.SuspendLayout()
        Me.XtraTabPageFilter.SuspendLayout()
        CType(Me.PanelControl1ConvertedLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1ConvertedLayout.SuspendLayout()
        CType(Me.CheckedComboBoxEditEmployees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedComboBoxEditFunctions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditClinics.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedComboBoxEditDepartments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditDateFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditDateFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditDateTo.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditDateTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemClinic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDateFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDateTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelToolbar.SuspendLayout()
        Me.PanelGridView.SuspendLayout()
        CType(Me.BarManagerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemComboBoxClinic
        '
        resources.ApplyResources(Me.RepositoryItemComboBoxClinic, "RepositoryItemComboBoxClinic")
        Me.RepositoryItemComboBoxClinic.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemComboBoxClinic.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemComboBoxClinic.Name = "RepositoryItemComboBoxClinic"
        '
        'ImageCollectionRibon
        '
        resources.ApplyResources(Me.ImageCollectionRibon, "ImageCollectionRibon")
        Me.ImageCollectionRibon.ImageStream = CType(resources.GetObject("ImageCollectionRibon.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionRibon.Images.SetKeyName(0, "category-32x32.png")
        Me.ImageCollectionRibon.Images.SetKeyName(1, "realvista_text_print_32.png")
        '
        'GridControlWorkAssignment
        '
        resources.ApplyResources(Me.GridControlWorkAssignment, "GridControlWorkAssignment")
        Me.GridControlWorkAssignment.MainView = Me.GridViewEmployees
        Me.GridControlWorkAssignment.Name = "GridControlWorkAssignment"
        Me.GridControlWorkAssignment.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewEmployees})
        '
        'GridViewEmployees
        '
        Me.GridViewEmployees.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridViewEmployees.GridControl = Me.GridControlWorkAssignment
        Me.GridViewEmployees.Name = "GridViewEmployees"
        Me.GridViewEmployees.OptionsBehavior.Editable = False
        Me.GridViewEmployees.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridViewEmployees.OptionsView.ShowGroupPanel = False
        '
        'BarEditItem1
        '
        resources.ApplyResources(Me.BarEditItem1, "BarEditItem1")
        Me.BarEditItem1.CategoryGuid = New System.Guid("36d531f5-99ac-4a81-8e78-ad4986f59fc2")
        Me.BarEditItem1.Edit = Me.RepositoryItemComboBoxClinic
        Me.BarEditItem1.Id = 4
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'XtraTabControlFilter
        '
        resources.ApplyResources(Me.XtraTabControlFilter, "XtraTabControlFilter")
        Me.XtraTabControlFilter.Name = "XtraTabControlFilter"
        Me.XtraTabControlFilter.SelectedTabPage = Me.XtraTabPageFilter
        Me.XtraTabControlFilter.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageFilter})
        '
        'XtraTabPageFilter
        '
        Me.XtraTabPageFilter.Controls.Add(Me.PanelControl1ConvertedLayout)
        Me.XtraTabPageFilter.Name = "XtraTabPageFilter"
        resources.ApplyResources(Me.XtraTabPageFilter, "XtraTabPageFilter")
        '
        'PanelControl1ConvertedLayout
        '
        resources.ApplyResources(Me.PanelControl1ConvertedLayout, "PanelControl1ConvertedLayout")
        Me.PanelControl1ConvertedLayout.Controls.Add(Me.CheckedComboBoxEditEmployees)
        Me.PanelControl1ConvertedLayout.Controls.Add(Me.CheckedComboBoxEditFunctions)
        Me.PanelControl1ConvertedLayout.Controls.Add(Me.ComboBoxEditClinics)
        Me.PanelControl1ConvertedLayout.Controls.Add(Me.CheckedComboBoxEditDepartments)
        Me.PanelControl1ConvertedLayout.Controls.Add(Me.DateEditDateFrom)
        Me.PanelControl1ConvertedLayout.Controls.Add(Me.DateEditDateTo)
        Me.PanelControl1ConvertedLayout.Name = "PanelControl1ConvertedLayout"
        Me.PanelControl1ConvertedLayout.OptionsView.UseDefaultDragAndDropRendering = False
        Me.PanelControl1ConvertedLayout.Root = Me.LayoutControlGroupFilter
        '
        'CheckedComboBoxEditEmployees
        '
        resources.ApplyResources(Me.CheckedComboBoxEditEmployees, "CheckedComboBoxEditEmployees")
        Me.CheckedComboBoxEditEmployees.Name = "CheckedComboBoxEditEmployees"
        Me.CheckedComboBoxEditEmployees.Properties.AutoHeight = CType(resources.GetObject("CheckedComboBoxEditEmployees.Properties.AutoHeight"), Boolean)
        Me.CheckedComboBoxEditEmployees.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CheckedComboBoxEditEmployees.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CheckedComboBoxEditEmployees.StyleController = Me.PanelControl1ConvertedLayout
        '
        'CheckedComboBoxEditFunctions
        '
        resources.ApplyResources(Me.CheckedComboBoxEditFunctions, "CheckedComboBoxEditFunctions")
        Me.CheckedComboBoxEditFunctions.Name = "CheckedComboBoxEditFunctions"
        Me.CheckedComboBoxEditFunctions.Properties.AutoHeight = CType(resources.GetObject("CheckedComboBoxEditFunctions.Properties.AutoHeight"), Boolean)
        Me.CheckedComboBoxEditFunctions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CheckedComboBoxEditFunctions.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CheckedComboBoxEditFunctions.StyleController = Me.PanelControl1ConvertedLayout
        '
        'ComboBoxEditClinics
        '
        resources.ApplyResources(Me.ComboBoxEditClinics, "ComboBoxEditClinics")
        Me.ComboBoxEditClinics.Name = "ComboBoxEditClinics"
        Me.ComboBoxEditClinics.Properties.AutoHeight = CType(resources.GetObject("ComboBoxEditClinics.Properties.AutoHeight"), Boolean)
        Me.ComboBoxEditClinics.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ComboBoxEditClinics.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ComboBoxEditClinics.StyleController = Me.PanelControl1ConvertedLayout
        '
        'CheckedComboBoxEditDepartments
        '
        resources.ApplyResources(Me.CheckedComboBoxEditDepartments, "CheckedComboBoxEditDepartments")
        Me.CheckedComboBoxEditDepartments.Name = "CheckedComboBoxEditDepartments"
        Me.CheckedComboBoxEditDepartments.Properties.AutoHeight = CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.AutoHeight"), Boolean)
        Me.CheckedComboBoxEditDepartments.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CheckedComboBoxEditDepartments.StyleController = Me.PanelControl1ConvertedLayout
        '
        'DateEditDateFrom
        '
        resources.ApplyResources(Me.DateEditDateFrom, "DateEditDateFrom")
        Me.DateEditDateFrom.Name = "DateEditDateFrom"
        Me.DateEditDateFrom.Properties.AutoHeight = CType(resources.GetObject("DateEditDateFrom.Properties.AutoHeight"), Boolean)
        Me.DateEditDateFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditDateFrom.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditDateFrom.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditDateFrom.StyleController = Me.PanelControl1ConvertedLayout
        '
        'DateEditDateTo
        '
        resources.ApplyResources(Me.DateEditDateTo, "DateEditDateTo")
        Me.DateEditDateTo.Name = "DateEditDateTo"
        Me.DateEditDateTo.Properties.AutoHeight = CType(resources.GetObject("DateEditDateTo.Properties.AutoHeight"), Boolean)
        Me.DateEditDateTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditDateTo.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditDateTo.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditDateTo.StyleController = Me.PanelControl1ConvertedLayout
        '
        'LayoutControlGroupFilter
        '
        resources.ApplyResources(Me.LayoutControlGroupFilter, "LayoutControlGroupFilter")
        Me.LayoutControlGroupFilter.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupFilter.GroupBordersVisible = False
        Me.LayoutControlGroupFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemEmployees, Me.LayoutControlItemFunctions, Me.LayoutControlItemClinic, Me.LayoutControlItemDepartment, Me.LayoutControlItemDateFrom, Me.LayoutControlItemDateTo})
        Me.LayoutControlGroupFilter.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupFilter.Name = "LayoutControlGroupFilter"
        Me.LayoutControlGroupFilter.Size = New System.Drawing.Size(860, 84)
        Me.LayoutControlGroupFilter.TextVisible = False
        '
        'LayoutControlItemEmployees
        '
        Me.LayoutControlItemEmployees.Control = Me.CheckedComboBoxEditEmployees
        resources.ApplyResources(Me.LayoutControlItemEmployees, "LayoutControlItemEmployees")
        Me.LayoutControlItemEmployees.Location = New System.Drawing.Point(560, 32)
        Me.LayoutControlItemEmployees.Name = "LayoutControlItemEmployees"
        Me.LayoutControlItemEmployees.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemEmployees.Size = New System.Drawing.Size(280, 32)
        Me.LayoutControlItemEmployees.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItemFunctions
        '
        Me.LayoutControlItemFunctions.Control = Me.CheckedComboBoxEditFunctions
        resources.ApplyResources(Me.LayoutControlItemFunctions, "LayoutControlItemFunctions")
        Me.LayoutControlItemFunctions.Location = New System.Drawing.Point(560, 0)
        Me.LayoutControlItemFunctions.Name = "LayoutControlItemFunctions"
        Me.LayoutControlItemFunctions.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemFunctions.Size = New System.Drawing.Size(280, 32)
        Me.LayoutControlItemFunctions.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItemClinic
        '
        Me.LayoutControlItemClinic.Control = Me.ComboBoxEditClinics
        resources.ApplyResources(Me.LayoutControlItemClinic, "LayoutControlItemClinic")
        Me.LayoutControlItemClinic.Location = New System.Drawing.Point(280, 0)
        Me.LayoutControlItemClinic.Name = "LayoutControlItemClinic"
        Me.LayoutControlItemClinic.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemClinic.Size = New System.Drawing.Size(280, 32)
        Me.LayoutControlItemClinic.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItemDepartment
        '
        Me.LayoutControlItemDepartment.Control = Me.CheckedComboBoxEditDepartments
        resources.ApplyResources(Me.LayoutControlItemDepartment, "LayoutControlItemDepartment")
        Me.LayoutControlItemDepartment.Location = New System.Drawing.Point(280, 32)
        Me.LayoutControlItemDepartment.Name = "LayoutControlItemDepartment"
        Me.LayoutControlItemDepartment.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemDepartment.Size = New System.Drawing.Size(280, 32)
        Me.LayoutControlItemDepartment.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItemDateFrom
        '
        Me.LayoutControlItemDateFrom.Control = Me.DateEditDateFrom
        resources.ApplyResources(Me.LayoutControlItemDateFrom, "LayoutControlItemDateFrom")
        Me.LayoutControlItemDateFrom.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemDateFrom.Name = "LayoutControlItemDateFrom"
        Me.LayoutControlItemDateFrom.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemDateFrom.Size = New System.Drawing.Size(280, 32)
        Me.LayoutControlItemDateFrom.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItemDateTo
        '
        Me.LayoutControlItemDateTo.Control = Me.DateEditDateTo
        resources.ApplyResources(Me.LayoutControlItemDateTo, "LayoutControlItemDateTo")
        Me.LayoutControlItemDateTo.Location = New System.Drawing.Point(0, 32)
        Me.LayoutControlItemDateTo.Name = "LayoutControlItemDateTo"
        Me.LayoutControlItemDateTo.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemDateTo.Size = New System.Drawing.Size(280, 32)
        Me.LayoutControlItemDateTo.TextSize = New System.Drawing.Size(61, 13)
        '
        'PanelToolbar
        '
        Me.PanelToolbar.Controls.Add(Me.XtraTabControlFilter)
        resources.ApplyResources(Me.PanelToolbar, "PanelToolbar")
        Me.PanelToolbar.Name = "PanelToolbar"
        '
        'PanelGridView
        '
        Me.PanelGridView.Controls.Add(Me.GridControlWorkAssignment)
        resources.ApplyResources(Me.PanelGridView, "PanelGridView")
        Me.PanelGridView.Name = "PanelGridView"
        '
        'BarManagerMain
        '
        Me.BarManagerMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarMain})
        Me.BarManagerMain.DockControls.Add(Me.barDockControlTop)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlBottom)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlLeft)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlRight)
        Me.BarManagerMain.Form = Me
        Me.BarManagerMain.Images = Me.ImageCollectionRibon
        Me.BarManagerMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemGroupBy, Me.BarButtonItemPrint})
        Me.BarManagerMain.MainMenu = Me.BarMain
        Me.BarManagerMain.MaxItemId = 2
        '
        'BarMain
        '
        Me.BarMain.BarName = "Main menu"
        Me.BarMain.DockCol = 0
        Me.BarMain.DockRow = 0
        Me.BarMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemGroupBy), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemPrint)})
        Me.BarMain.OptionsBar.AllowQuickCustomization = False
        Me.BarMain.OptionsBar.DisableClose = True
        Me.BarMain.OptionsBar.DrawDragBorder = False
        Me.BarMain.OptionsBar.MultiLine = True
        Me.BarMain.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.BarMain, "BarMain")
        '
        'BarButtonItemGroupBy
        '
        resources.ApplyResources(Me.BarButtonItemGroupBy, "BarButtonItemGroupBy")
        Me.BarButtonItemGroupBy.CausesValidation = True
        Me.BarButtonItemGroupBy.Id = 0
        Me.BarButtonItemGroupBy.ImageIndex = 0
        Me.BarButtonItemGroupBy.Name = "BarButtonItemGroupBy"
        Me.BarButtonItemGroupBy.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItemPrint
        '
        resources.ApplyResources(Me.BarButtonItemPrint, "BarButtonItemPrint")
        Me.BarButtonItemPrint.Id = 1
        Me.BarButtonItemPrint.ImageIndex = 1
        Me.BarButtonItemPrint.Name = "BarButtonItemPrint"
        Me.BarButtonItemPrint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        '
        'EmployeesWorkAssignmentsReportForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelGridView)
        Me.Controls.Add(Me.PanelToolbar)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "EmployeesWorkAssignmentsReportForm"
        Me.ShowInTaskbar = False
        CType(Me.RepositoryItemComboBoxClinic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionRibon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlWorkAssignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControlFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControlFilter.ResumeLayout(False)
        Me.XtraTabPageFilter.ResumeLayout(False)
        CType(Me.PanelControl1ConvertedLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1ConvertedLayout.ResumeLayout(False)
        CType(Me.CheckedComboBoxEditEmployees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedComboBoxEditFunctions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditClinics.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedComboBoxEditDepartments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditDateFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditDateFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditDateTo.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditDateTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemClinic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDateFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDateTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelToolbar.ResumeLayout(False)
        Me.PanelGridView.ResumeLayout(False)
        CType(Me.BarManagerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridControlWorkAssignment As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewEmployees As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ImageCollectionRibon As DevExpress.Utils.ImageCollection
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents XtraTabControlFilter As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPageFilter As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents RepositoryItemComboBoxClinic As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents PanelToolbar As System.Windows.Forms.Panel
    Friend WithEvents PanelGridView As System.Windows.Forms.Panel
    Friend WithEvents BarManagerMain As DevExpress.XtraBars.BarManager
    Friend WithEvents BarMain As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItemGroupBy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents PanelControl1ConvertedLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents CheckedComboBoxEditEmployees As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CheckedComboBoxEditFunctions As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ComboBoxEditClinics As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CheckedComboBoxEditDepartments As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents DateEditDateFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DateEditDateTo As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlGroupFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemEmployees As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemFunctions As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemClinic As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDepartment As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDateFrom As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDateTo As DevExpress.XtraLayout.LayoutControlItem
End Class
