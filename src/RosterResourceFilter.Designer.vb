<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RosterResourceFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RosterResourceFilter))
        Me.LayoutControlItemResourceSelect = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ComboBoxEditResource = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlResourceFilter = New DevExpress.XtraLayout.LayoutControl()
        Me.ComboBoxEditClinics = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CheckedComboBoxEditDepartments = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlGroupResourceFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemEditResource = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDepartment = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemClinic = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDeptsSelect = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemClinics = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControlItemResourceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditResource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlResourceFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlResourceFilter.SuspendLayout()
        CType(Me.ComboBoxEditClinics.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedComboBoxEditDepartments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupResourceFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEditResource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemClinic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDeptsSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemClinics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlItemResourceSelect
        '
        Me.LayoutControlItemResourceSelect.Control = Me.ComboBoxEditResource
        resources.ApplyResources(Me.LayoutControlItemResourceSelect, "LayoutControlItemResourceSelect")
        Me.LayoutControlItemResourceSelect.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemResourceSelect.Name = "LayoutControlItemResourceSelect"
        Me.LayoutControlItemResourceSelect.Size = New System.Drawing.Size(190, 24)
        Me.LayoutControlItemResourceSelect.TextSize = New System.Drawing.Size(50, 13)
        Me.LayoutControlItemResourceSelect.TextToControlDistance = 5
        '
        'ComboBoxEditResource
        '
        resources.ApplyResources(Me.ComboBoxEditResource, "ComboBoxEditResource")
        Me.ComboBoxEditResource.Name = "ComboBoxEditResource"
        Me.ComboBoxEditResource.Properties.AutoComplete = False
        Me.ComboBoxEditResource.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ComboBoxEditResource.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ComboBoxEditResource.Properties.ImmediatePopup = True
        Me.ComboBoxEditResource.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.ComboBoxEditResource.StyleController = Me.LayoutControlResourceFilter
        '
        'LayoutControlResourceFilter
        '
        Me.LayoutControlResourceFilter.Controls.Add(Me.ComboBoxEditClinics)
        Me.LayoutControlResourceFilter.Controls.Add(Me.ComboBoxEditResource)
        Me.LayoutControlResourceFilter.Controls.Add(Me.CheckedComboBoxEditDepartments)
        resources.ApplyResources(Me.LayoutControlResourceFilter, "LayoutControlResourceFilter")
        Me.LayoutControlResourceFilter.Name = "LayoutControlResourceFilter"
        Me.LayoutControlResourceFilter.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlResourceFilter.Root = Me.LayoutControlGroupResourceFilter
        '
        'ComboBoxEditClinics
        '
        resources.ApplyResources(Me.ComboBoxEditClinics, "ComboBoxEditClinics")
        Me.ComboBoxEditClinics.Name = "ComboBoxEditClinics"
        Me.ComboBoxEditClinics.Properties.AutoComplete = False
        Me.ComboBoxEditClinics.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ComboBoxEditClinics.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ComboBoxEditClinics.Properties.ImmediatePopup = True
        Me.ComboBoxEditClinics.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.ComboBoxEditClinics.StyleController = Me.LayoutControlResourceFilter
        '
        'CheckedComboBoxEditDepartments
        '
        resources.ApplyResources(Me.CheckedComboBoxEditDepartments, "CheckedComboBoxEditDepartments")
        Me.CheckedComboBoxEditDepartments.Name = "CheckedComboBoxEditDepartments"
        Me.CheckedComboBoxEditDepartments.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CheckedComboBoxEditDepartments.StyleController = Me.LayoutControlResourceFilter
        '
        'LayoutControlGroupResourceFilter
        '
        resources.ApplyResources(Me.LayoutControlGroupResourceFilter, "LayoutControlGroupResourceFilter")
        Me.LayoutControlGroupResourceFilter.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupResourceFilter.GroupBordersVisible = False
        Me.LayoutControlGroupResourceFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemEditResource, Me.LayoutControlItemDepartment, Me.LayoutControlItemClinic})
        Me.LayoutControlGroupResourceFilter.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupResourceFilter.Name = "LayoutControlGroupResourceFilter"
        Me.LayoutControlGroupResourceFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroupResourceFilter.Size = New System.Drawing.Size(238, 77)
        Me.LayoutControlGroupResourceFilter.TextVisible = False
        '
        'LayoutControlItemEditResource
        '
        Me.LayoutControlItemEditResource.Control = Me.ComboBoxEditResource
        resources.ApplyResources(Me.LayoutControlItemEditResource, "LayoutControlItemEditResource")
        Me.LayoutControlItemEditResource.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemEditResource.Name = "LayoutControlItemEditResource"
        Me.LayoutControlItemEditResource.Size = New System.Drawing.Size(234, 24)
        Me.LayoutControlItemEditResource.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItemDepartment
        '
        Me.LayoutControlItemDepartment.Control = Me.CheckedComboBoxEditDepartments
        resources.ApplyResources(Me.LayoutControlItemDepartment, "LayoutControlItemDepartment")
        Me.LayoutControlItemDepartment.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItemDepartment.Name = "LayoutControlItemDepartment"
        Me.LayoutControlItemDepartment.Size = New System.Drawing.Size(234, 25)
        Me.LayoutControlItemDepartment.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItemClinic
        '
        Me.LayoutControlItemClinic.Control = Me.ComboBoxEditClinics
        resources.ApplyResources(Me.LayoutControlItemClinic, "LayoutControlItemClinic")
        Me.LayoutControlItemClinic.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemClinic.Name = "LayoutControlItemClinic"
        Me.LayoutControlItemClinic.Size = New System.Drawing.Size(234, 24)
        Me.LayoutControlItemClinic.TextSize = New System.Drawing.Size(61, 13)
        '
        'LayoutControlItemDeptsSelect
        '
        Me.LayoutControlItemDeptsSelect.Control = Me.CheckedComboBoxEditDepartments
        resources.ApplyResources(Me.LayoutControlItemDeptsSelect, "LayoutControlItemDeptsSelect")
        Me.LayoutControlItemDeptsSelect.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItemDeptsSelect.Name = "LayoutControlItemDeptsSelect"
        Me.LayoutControlItemDeptsSelect.Size = New System.Drawing.Size(190, 24)
        Me.LayoutControlItemDeptsSelect.TextSize = New System.Drawing.Size(50, 13)
        Me.LayoutControlItemDeptsSelect.TextToControlDistance = 5
        '
        'LayoutControlItemClinics
        '
        Me.LayoutControlItemClinics.Control = Me.ComboBoxEditClinics
        resources.ApplyResources(Me.LayoutControlItemClinics, "LayoutControlItemClinics")
        Me.LayoutControlItemClinics.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemClinics.Name = "LayoutControlItemClinics"
        Me.LayoutControlItemClinics.Size = New System.Drawing.Size(190, 24)
        Me.LayoutControlItemClinics.TextSize = New System.Drawing.Size(50, 13)
        Me.LayoutControlItemClinics.TextToControlDistance = 5
        '
        'RosterResourceFilter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlResourceFilter)
        Me.Name = "RosterResourceFilter"
        CType(Me.LayoutControlItemResourceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditResource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlResourceFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlResourceFilter.ResumeLayout(False)
        CType(Me.ComboBoxEditClinics.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedComboBoxEditDepartments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupResourceFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEditResource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemClinic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDeptsSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemClinics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControlItemResourceSelect As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ComboBoxEditResource As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlResourceFilter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ComboBoxEditClinics As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CheckedComboBoxEditDepartments As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlGroupResourceFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemEditResource As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDepartment As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemClinic As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDeptsSelect As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemClinics As DevExpress.XtraLayout.LayoutControlItem

End Class
