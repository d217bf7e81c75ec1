<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DuplicateCustomersFoundInDbDialog
    Inherits Torritix.Journal.BaseForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DuplicateCustomersFoundInDbDialog))
        Me.LayoutControlDialog = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonOk = New DevExpress.XtraEditors.SimpleButton()
        Me.RadioGroupCustomerAlternatives = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlGroupDialog = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.SimpleLabelItemMessage = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleLabelItemSelect = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItemRadioGroup = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControlDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlDialog.SuspendLayout()
        CType(Me.RadioGroupCustomerAlternatives.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRadioGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlDialog
        '
        resources.ApplyResources(Me.LayoutControlDialog, "LayoutControlDialog")
        Me.LayoutControlDialog.Appearance.DisabledLayoutGroupCaption.GradientMode = CType(resources.GetObject("LayoutControlDialog.Appearance.DisabledLayoutGroupCaption.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
        Me.LayoutControlDialog.Appearance.DisabledLayoutGroupCaption.Image = CType(resources.GetObject("LayoutControlDialog.Appearance.DisabledLayoutGroupCaption.Image"), System.Drawing.Image)
        Me.LayoutControlDialog.Appearance.DisabledLayoutItem.GradientMode = CType(resources.GetObject("LayoutControlDialog.Appearance.DisabledLayoutItem.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
        Me.LayoutControlDialog.Appearance.DisabledLayoutItem.Image = CType(resources.GetObject("LayoutControlDialog.Appearance.DisabledLayoutItem.Image"), System.Drawing.Image)
        Me.LayoutControlDialog.Controls.Add(Me.SimpleButtonCancel)
        Me.LayoutControlDialog.Controls.Add(Me.SimpleButtonOk)
        Me.LayoutControlDialog.Controls.Add(Me.RadioGroupCustomerAlternatives)
        Me.LayoutControlDialog.Name = "LayoutControlDialog"
        Me.LayoutControlDialog.OptionsView.UseDefaultDragAndDropRendering = False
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
        'RadioGroupCustomerAlternatives
        '
        resources.ApplyResources(Me.RadioGroupCustomerAlternatives, "RadioGroupCustomerAlternatives")
        Me.RadioGroupCustomerAlternatives.Name = "RadioGroupCustomerAlternatives"
        Me.RadioGroupCustomerAlternatives.Properties.AccessibleDescription = resources.GetString("RadioGroupCustomerAlternatives.Properties.AccessibleDescription")
        Me.RadioGroupCustomerAlternatives.Properties.AccessibleName = resources.GetString("RadioGroupCustomerAlternatives.Properties.AccessibleName")
        Me.RadioGroupCustomerAlternatives.StyleController = Me.LayoutControlDialog
        '
        'LayoutControlGroupDialog
        '
        resources.ApplyResources(Me.LayoutControlGroupDialog, "LayoutControlGroupDialog")
        Me.LayoutControlGroupDialog.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupDialog.GroupBordersVisible = False
        Me.LayoutControlGroupDialog.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.SimpleLabelItemMessage, Me.SimpleLabelItemSelect, Me.LayoutControlItemRadioGroup, Me.EmptySpaceItem1, Me.LayoutControlItem1, Me.LayoutControlItem2})
        Me.LayoutControlGroupDialog.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupDialog.Name = "Root"
        Me.LayoutControlGroupDialog.Size = New System.Drawing.Size(435, 292)
        Me.LayoutControlGroupDialog.TextVisible = False
        '
        'SimpleLabelItemMessage
        '
        Me.SimpleLabelItemMessage.AllowHotTrack = False
        Me.SimpleLabelItemMessage.AppearanceItemCaption.GradientMode = CType(resources.GetObject("SimpleLabelItemMessage.AppearanceItemCaption.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
        Me.SimpleLabelItemMessage.AppearanceItemCaption.Image = CType(resources.GetObject("SimpleLabelItemMessage.AppearanceItemCaption.Image"), System.Drawing.Image)
        Me.SimpleLabelItemMessage.AppearanceItemCaption.Options.UseTextOptions = True
        Me.SimpleLabelItemMessage.AppearanceItemCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.SimpleLabelItemMessage, "SimpleLabelItemMessage")
        Me.SimpleLabelItemMessage.Location = New System.Drawing.Point(0, 0)
        Me.SimpleLabelItemMessage.MinSize = New System.Drawing.Size(404, 104)
        Me.SimpleLabelItemMessage.Name = "SimpleLabelItemMessage"
        Me.SimpleLabelItemMessage.Size = New System.Drawing.Size(415, 115)
        Me.SimpleLabelItemMessage.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SimpleLabelItemMessage.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.SimpleLabelItemMessage.TextSize = New System.Drawing.Size(400, 100)
        '
        'SimpleLabelItemSelect
        '
        Me.SimpleLabelItemSelect.AllowHotTrack = False
        resources.ApplyResources(Me.SimpleLabelItemSelect, "SimpleLabelItemSelect")
        Me.SimpleLabelItemSelect.Location = New System.Drawing.Point(0, 115)
        Me.SimpleLabelItemSelect.Name = "SimpleLabelItemSelect"
        Me.SimpleLabelItemSelect.Size = New System.Drawing.Size(415, 17)
        Me.SimpleLabelItemSelect.TextSize = New System.Drawing.Size(248, 13)
        '
        'LayoutControlItemRadioGroup
        '
        Me.LayoutControlItemRadioGroup.Control = Me.RadioGroupCustomerAlternatives
        resources.ApplyResources(Me.LayoutControlItemRadioGroup, "LayoutControlItemRadioGroup")
        Me.LayoutControlItemRadioGroup.Location = New System.Drawing.Point(0, 132)
        Me.LayoutControlItemRadioGroup.Name = "LayoutControlItemRadioGroup"
        Me.LayoutControlItemRadioGroup.Size = New System.Drawing.Size(415, 114)
        Me.LayoutControlItemRadioGroup.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemRadioGroup.TextToControlDistance = 0
        Me.LayoutControlItemRadioGroup.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem1, "EmptySpaceItem1")
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 246)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(249, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.SimpleButtonOk
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(249, 246)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(83, 26)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.SimpleButtonCancel
        resources.ApplyResources(Me.LayoutControlItem2, "LayoutControlItem2")
        Me.LayoutControlItem2.Location = New System.Drawing.Point(332, 246)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(83, 26)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'DuplicateCustomersFoundInDbDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlDialog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DuplicateCustomersFoundInDbDialog"
        Me.ShowInTaskbar = False
        CType(Me.LayoutControlDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlDialog.ResumeLayout(False)
        CType(Me.RadioGroupCustomerAlternatives.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRadioGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControlDialog As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupDialog As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SimpleLabelItemMessage As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents RadioGroupCustomerAlternatives As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents SimpleLabelItemSelect As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents LayoutControlItemRadioGroup As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleButtonOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleButtonCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
End Class
