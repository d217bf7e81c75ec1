Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LinkedAppointmentsChangeDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LinkedAppointmentsChangeDialog))
        Me.LayoutControlDialog = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonOk = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckedListBoxControlAffectLinkedAppointments = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.RadioGroupAffectLinkedAppointments = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlGroupDialog = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemAffectLinkedAppointments = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemSelectAppointmentsCheckboxes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleLabelItemDialogHeader = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItemButtons = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControlDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlDialog.SuspendLayout()
        CType(Me.CheckedListBoxControlAffectLinkedAppointments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroupAffectLinkedAppointments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAffectLinkedAppointments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSelectAppointmentsCheckboxes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemDialogHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItemButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlDialog
        '
        resources.ApplyResources(Me.LayoutControlDialog, "LayoutControlDialog")
        Me.LayoutControlDialog.Controls.Add(Me.SimpleButtonCancel)
        Me.LayoutControlDialog.Controls.Add(Me.SimpleButtonOk)
        Me.LayoutControlDialog.Controls.Add(Me.CheckedListBoxControlAffectLinkedAppointments)
        Me.LayoutControlDialog.Controls.Add(Me.RadioGroupAffectLinkedAppointments)
        Me.LayoutControlDialog.Name = "LayoutControlDialog"
        Me.LayoutControlDialog.Root = Me.LayoutControlGroupDialog
        '
        'SimpleButtonCancel
        '
        resources.ApplyResources(Me.SimpleButtonCancel, "SimpleButtonCancel")
        Me.SimpleButtonCancel.Name = "SimpleButtonCancel"
        Me.SimpleButtonCancel.StyleController = Me.LayoutControlDialog
        '
        'SimpleButtonOk
        '
        resources.ApplyResources(Me.SimpleButtonOk, "SimpleButtonOk")
        Me.SimpleButtonOk.Name = "SimpleButtonOk"
        Me.SimpleButtonOk.StyleController = Me.LayoutControlDialog
        '
        'CheckedListBoxControlAffectLinkedAppointments
        '
        resources.ApplyResources(Me.CheckedListBoxControlAffectLinkedAppointments, "CheckedListBoxControlAffectLinkedAppointments")
        Me.CheckedListBoxControlAffectLinkedAppointments.Name = "CheckedListBoxControlAffectLinkedAppointments"
        Me.CheckedListBoxControlAffectLinkedAppointments.StyleController = Me.LayoutControlDialog
        '
        'RadioGroupAffectLinkedAppointments
        '
        resources.ApplyResources(Me.RadioGroupAffectLinkedAppointments, "RadioGroupAffectLinkedAppointments")
        Me.RadioGroupAffectLinkedAppointments.Name = "RadioGroupAffectLinkedAppointments"
        Me.RadioGroupAffectLinkedAppointments.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroupAffectLinkedAppointments.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroupAffectLinkedAppointments.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("RadioGroupAffectLinkedAppointments.Properties.Items"), resources.GetString("RadioGroupAffectLinkedAppointments.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("RadioGroupAffectLinkedAppointments.Properties.Items2"), resources.GetString("RadioGroupAffectLinkedAppointments.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("RadioGroupAffectLinkedAppointments.Properties.Items4"), resources.GetString("RadioGroupAffectLinkedAppointments.Properties.Items5"))})
        Me.RadioGroupAffectLinkedAppointments.StyleController = Me.LayoutControlDialog
        '
        'LayoutControlGroupDialog
        '
        resources.ApplyResources(Me.LayoutControlGroupDialog, "LayoutControlGroupDialog")
        Me.LayoutControlGroupDialog.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupDialog.GroupBordersVisible = False
        Me.LayoutControlGroupDialog.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemAffectLinkedAppointments, Me.LayoutControlItemSelectAppointmentsCheckboxes, Me.EmptySpaceItem1, Me.EmptySpaceItem2, Me.SimpleLabelItemDialogHeader, Me.EmptySpaceItem3, Me.EmptySpaceItemButtons, Me.LayoutControlItem1, Me.LayoutControlItem2})
        Me.LayoutControlGroupDialog.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupDialog.Name = "Root"
        Me.LayoutControlGroupDialog.Size = New System.Drawing.Size(408, 282)
        Me.LayoutControlGroupDialog.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroupDialog.TextVisible = False
        '
        'LayoutControlItemAffectLinkedAppointments
        '
        Me.LayoutControlItemAffectLinkedAppointments.Control = Me.RadioGroupAffectLinkedAppointments
        resources.ApplyResources(Me.LayoutControlItemAffectLinkedAppointments, "LayoutControlItemAffectLinkedAppointments")
        Me.LayoutControlItemAffectLinkedAppointments.Location = New System.Drawing.Point(0, 33)
        Me.LayoutControlItemAffectLinkedAppointments.MaxSize = New System.Drawing.Size(0, 86)
        Me.LayoutControlItemAffectLinkedAppointments.MinSize = New System.Drawing.Size(54, 86)
        Me.LayoutControlItemAffectLinkedAppointments.Name = "LayoutControlItemAffectLinkedAppointments"
        Me.LayoutControlItemAffectLinkedAppointments.Size = New System.Drawing.Size(388, 86)
        Me.LayoutControlItemAffectLinkedAppointments.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemAffectLinkedAppointments.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemAffectLinkedAppointments.TextToControlDistance = 0
        Me.LayoutControlItemAffectLinkedAppointments.TextVisible = False
        '
        'LayoutControlItemSelectAppointmentsCheckboxes
        '
        Me.LayoutControlItemSelectAppointmentsCheckboxes.Control = Me.CheckedListBoxControlAffectLinkedAppointments
        resources.ApplyResources(Me.LayoutControlItemSelectAppointmentsCheckboxes, "LayoutControlItemSelectAppointmentsCheckboxes")
        Me.LayoutControlItemSelectAppointmentsCheckboxes.Location = New System.Drawing.Point(0, 120)
        Me.LayoutControlItemSelectAppointmentsCheckboxes.MaxSize = New System.Drawing.Size(0, 102)
        Me.LayoutControlItemSelectAppointmentsCheckboxes.MinSize = New System.Drawing.Size(54, 102)
        Me.LayoutControlItemSelectAppointmentsCheckboxes.Name = "LayoutControlItemSelectAppointmentsCheckboxes"
        Me.LayoutControlItemSelectAppointmentsCheckboxes.Size = New System.Drawing.Size(388, 102)
        Me.LayoutControlItemSelectAppointmentsCheckboxes.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemSelectAppointmentsCheckboxes.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemSelectAppointmentsCheckboxes.TextToControlDistance = 0
        Me.LayoutControlItemSelectAppointmentsCheckboxes.TextVisible = False
        Me.LayoutControlItemSelectAppointmentsCheckboxes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'EmptySpaceItem1
        '
        resources.ApplyResources(Me.EmptySpaceItem1, "EmptySpaceItem1")
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 32)
        Me.EmptySpaceItem1.MaxSize = New System.Drawing.Size(0, 14)
        Me.EmptySpaceItem1.MinSize = New System.Drawing.Size(10, 1)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(388, 1)
        Me.EmptySpaceItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        resources.ApplyResources(Me.EmptySpaceItem2, "EmptySpaceItem2")
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 119)
        Me.EmptySpaceItem2.MaxSize = New System.Drawing.Size(0, 14)
        Me.EmptySpaceItem2.MinSize = New System.Drawing.Size(10, 1)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(388, 1)
        Me.EmptySpaceItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'SimpleLabelItemDialogHeader
        '
        Me.SimpleLabelItemDialogHeader.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SimpleLabelItemDialogHeader.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleLabelItemDialogHeader.AppearanceItemCaption.Options.UseTextOptions = True
        Me.SimpleLabelItemDialogHeader.AppearanceItemCaption.TextOptions.Trimming = DevExpress.Utils.Trimming.None
        Me.SimpleLabelItemDialogHeader.AppearanceItemCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        resources.ApplyResources(Me.SimpleLabelItemDialogHeader, "SimpleLabelItemDialogHeader")
        Me.SimpleLabelItemDialogHeader.Location = New System.Drawing.Point(0, 0)
        Me.SimpleLabelItemDialogHeader.MaxSize = New System.Drawing.Size(500, 32)
        Me.SimpleLabelItemDialogHeader.MinSize = New System.Drawing.Size(1, 32)
        Me.SimpleLabelItemDialogHeader.Name = "SimpleLabelItemDialogHeader"
        Me.SimpleLabelItemDialogHeader.Size = New System.Drawing.Size(388, 32)
        Me.SimpleLabelItemDialogHeader.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SimpleLabelItemDialogHeader.TextSize = New System.Drawing.Size(651, 13)
        '
        'EmptySpaceItem3
        '
        resources.ApplyResources(Me.EmptySpaceItem3, "EmptySpaceItem3")
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 222)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(388, 10)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItemButtons
        '
        resources.ApplyResources(Me.EmptySpaceItemButtons, "EmptySpaceItemButtons")
        Me.EmptySpaceItemButtons.Location = New System.Drawing.Point(0, 232)
        Me.EmptySpaceItemButtons.MaxSize = New System.Drawing.Size(0, 30)
        Me.EmptySpaceItemButtons.MinSize = New System.Drawing.Size(10, 30)
        Me.EmptySpaceItemButtons.Name = "EmptySpaceItemButtons"
        Me.EmptySpaceItemButtons.Size = New System.Drawing.Size(248, 30)
        Me.EmptySpaceItemButtons.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItemButtons.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.SimpleButtonOk
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(248, 232)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(70, 30)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.SimpleButtonCancel
        resources.ApplyResources(Me.LayoutControlItem2, "LayoutControlItem2")
        Me.LayoutControlItem2.Location = New System.Drawing.Point(318, 232)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(70, 30)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'LinkedAppointmentsChangeDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlDialog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LinkedAppointmentsChangeDialog"
        Me.ShowInTaskbar = False
        CType(Me.LayoutControlDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlDialog.ResumeLayout(False)
        CType(Me.CheckedListBoxControlAffectLinkedAppointments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroupAffectLinkedAppointments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAffectLinkedAppointments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSelectAppointmentsCheckboxes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemDialogHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItemButtons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControlDialog As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupDialog As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents RadioGroupAffectLinkedAppointments As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItemAffectLinkedAppointments As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckedListBoxControlAffectLinkedAppointments As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents LayoutControlItemSelectAppointmentsCheckboxes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleLabelItemDialogHeader As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItemButtons As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleButtonCancel As SimpleButton
    Friend WithEvents SimpleButtonOk As SimpleButton
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
End Class
