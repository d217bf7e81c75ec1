<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmployeesTotalHoursReportForm
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmployeesTotalHoursReportForm))
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.ImageCollectionRibon = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarButtonItemPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItemFrom = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.BarEditItemTo = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemDateEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.BarButtonItemRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItemClinic = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemComboBoxClinic = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItemDepartments = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemCheckedComboBoxEditDepartment = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.GridControlTotalHours = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionRibon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit2.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBoxClinic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckedComboBoxEditDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlTotalHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {CType(resources.GetObject("RibbonControl1.Categories"), DevExpress.XtraBars.BarManagerCategory), CType(resources.GetObject("RibbonControl1.Categories1"), DevExpress.XtraBars.BarManagerCategory)})
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.ExpandCollapseItem.Name = " "
        Me.RibbonControl1.Images = Me.ImageCollectionRibon
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.BarButtonItemPrint, Me.BarEditItemFrom, Me.BarEditItemTo, Me.BarButtonItemRefresh, Me.BarEditItemClinic, Me.BarEditItemDepartments, Me.BarButtonItem1})
        resources.ApplyResources(Me.RibbonControl1, "RibbonControl1")
        Me.RibbonControl1.MaxItemId = 11
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemDateEdit1, Me.RepositoryItemDateEdit2, Me.RepositoryItemComboBoxClinic, Me.RepositoryItemCheckedComboBoxEditDepartment})
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl1.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'ImageCollectionRibon
        '
        resources.ApplyResources(Me.ImageCollectionRibon, "ImageCollectionRibon")
        Me.ImageCollectionRibon.ImageStream = CType(resources.GetObject("ImageCollectionRibon.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionRibon.Images.SetKeyName(0, "preview-32x32.png")
        Me.ImageCollectionRibon.Images.SetKeyName(1, "print-32x32.png")
        Me.ImageCollectionRibon.Images.SetKeyName(2, "refresh-32x32.png")
        '
        'BarButtonItemPrint
        '
        resources.ApplyResources(Me.BarButtonItemPrint, "BarButtonItemPrint")
        Me.BarButtonItemPrint.Id = 0
        Me.BarButtonItemPrint.ImageIndex = 1
        Me.BarButtonItemPrint.Name = "BarButtonItemPrint"
        Me.BarButtonItemPrint.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarEditItemFrom
        '
        resources.ApplyResources(Me.BarEditItemFrom, "BarEditItemFrom")
        Me.BarEditItemFrom.CategoryGuid = New System.Guid("6bf4449e-4ffd-4516-b9f4-0075bb360d79")
        Me.BarEditItemFrom.Edit = Me.RepositoryItemDateEdit1
        Me.BarEditItemFrom.Id = 1
        Me.BarEditItemFrom.Name = "BarEditItemFrom"
        '
        'RepositoryItemDateEdit1
        '
        resources.ApplyResources(Me.RepositoryItemDateEdit1, "RepositoryItemDateEdit1")
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemDateEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        Me.RepositoryItemDateEdit1.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'BarEditItemTo
        '
        resources.ApplyResources(Me.BarEditItemTo, "BarEditItemTo")
        Me.BarEditItemTo.CategoryGuid = New System.Guid("6bf4449e-4ffd-4516-b9f4-0075bb360d79")
        Me.BarEditItemTo.Edit = Me.RepositoryItemDateEdit2
        Me.BarEditItemTo.Id = 2
        Me.BarEditItemTo.Name = "BarEditItemTo"
        '
        'RepositoryItemDateEdit2
        '
        resources.ApplyResources(Me.RepositoryItemDateEdit2, "RepositoryItemDateEdit2")
        Me.RepositoryItemDateEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemDateEdit2.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemDateEdit2.Name = "RepositoryItemDateEdit2"
        Me.RepositoryItemDateEdit2.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'BarButtonItemRefresh
        '
        resources.ApplyResources(Me.BarButtonItemRefresh, "BarButtonItemRefresh")
        Me.BarButtonItemRefresh.Id = 3
        Me.BarButtonItemRefresh.ImageIndex = 2
        Me.BarButtonItemRefresh.Name = "BarButtonItemRefresh"
        Me.BarButtonItemRefresh.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarEditItemClinic
        '
        resources.ApplyResources(Me.BarEditItemClinic, "BarEditItemClinic")
        Me.BarEditItemClinic.CategoryGuid = New System.Guid("36d531f5-99ac-4a81-8e78-ad4986f59fc2")
        Me.BarEditItemClinic.Edit = Me.RepositoryItemComboBoxClinic
        Me.BarEditItemClinic.Id = 4
        Me.BarEditItemClinic.Name = "BarEditItemClinic"
        '
        'RepositoryItemComboBoxClinic
        '
        resources.ApplyResources(Me.RepositoryItemComboBoxClinic, "RepositoryItemComboBoxClinic")
        Me.RepositoryItemComboBoxClinic.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemComboBoxClinic.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemComboBoxClinic.Name = "RepositoryItemComboBoxClinic"
        '
        'BarEditItemDepartments
        '
        resources.ApplyResources(Me.BarEditItemDepartments, "BarEditItemDepartments")
        Me.BarEditItemDepartments.CategoryGuid = New System.Guid("36d531f5-99ac-4a81-8e78-ad4986f59fc2")
        Me.BarEditItemDepartments.Edit = Me.RepositoryItemCheckedComboBoxEditDepartment
        Me.BarEditItemDepartments.Id = 5
        Me.BarEditItemDepartments.Name = "BarEditItemDepartments"
        '
        'RepositoryItemCheckedComboBoxEditDepartment
        '
        resources.ApplyResources(Me.RepositoryItemCheckedComboBoxEditDepartment, "RepositoryItemCheckedComboBoxEditDepartment")
        Me.RepositoryItemCheckedComboBoxEditDepartment.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemCheckedComboBoxEditDepartment.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemCheckedComboBoxEditDepartment.Name = "RepositoryItemCheckedComboBoxEditDepartment"
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 8
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        resources.ApplyResources(Me.RibbonPage1, "RibbonPage1")
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarEditItemFrom, True)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarEditItemTo)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarEditItemClinic, True)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarEditItemDepartments)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonItemRefresh)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemPrint)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        '
        'GridControlTotalHours
        '
        resources.ApplyResources(Me.GridControlTotalHours, "GridControlTotalHours")
        Me.GridControlTotalHours.MainView = Me.GridView1
        Me.GridControlTotalHours.MenuManager = Me.RibbonControl1
        Me.GridControlTotalHours.Name = "GridControlTotalHours"
        Me.GridControlTotalHours.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.GridControl = Me.GridControlTotalHours
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
        '
        'EmployeesTotalHoursReportForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControlTotalHours)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Name = "EmployeesTotalHoursReportForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionRibon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBoxClinic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckedComboBoxEditDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlTotalHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControlTotalHours As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarEditItemFrom As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarEditItemTo As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarButtonItemRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollectionRibon As DevExpress.Utils.ImageCollection
    Friend WithEvents BarEditItemClinic As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBoxClinic As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarEditItemDepartments As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemCheckedComboBoxEditDepartment As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
End Class
