<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HolidayAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HolidayAppointmentEditForm))
        Me.LayoutControlAppointment = New DevExpress.XtraLayout.LayoutControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SimpleButtonOk = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonRecurrence = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.DateEditEndDate = New DevExpress.XtraEditors.DateEdit()
        Me.DateEditStartDate = New DevExpress.XtraEditors.DateEdit()
        Me.MemoEditDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.AppointmentStatusEdit1 = New DevExpress.XtraScheduler.UI.AppointmentStatusEdit()
        Me.TextEditSubject = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroupAppointment = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemSubject = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItemBeforeDescription = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleLabelItemInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleLabelItemCloseInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemStartDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PopupMenuButton = New DevExpress.XtraBars.PopupMenu(Me.components)
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlAppointment.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DateEditEndDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEndDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentStatusEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItemBeforeDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlAppointment
        '
        Me.LayoutControlAppointment.Controls.Add(Me.Panel1)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditEndDate)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditStartDate)
        Me.LayoutControlAppointment.Controls.Add(Me.MemoEditDescription)
        Me.LayoutControlAppointment.Controls.Add(Me.AppointmentStatusEdit1)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditSubject)
        resources.ApplyResources(Me.LayoutControlAppointment, "LayoutControlAppointment")
        Me.LayoutControlAppointment.Name = "LayoutControlAppointment"
        Me.LayoutControlAppointment.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlAppointment.Root = Me.LayoutControlGroupAppointment
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SimpleButtonOk)
        Me.Panel1.Controls.Add(Me.SimpleButtonCancel)
        Me.Panel1.Controls.Add(Me.SimpleButtonRecurrence)
        Me.Panel1.Controls.Add(Me.SimpleButtonDelete)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'SimpleButtonOk
        '
        resources.ApplyResources(Me.SimpleButtonOk, "SimpleButtonOk")
        Me.SimpleButtonOk.Name = "SimpleButtonOk"
        '
        'SimpleButtonCancel
        '
        resources.ApplyResources(Me.SimpleButtonCancel, "SimpleButtonCancel")
        Me.SimpleButtonCancel.Name = "SimpleButtonCancel"
        '
        'SimpleButtonRecurrence
        '
        resources.ApplyResources(Me.SimpleButtonRecurrence, "SimpleButtonRecurrence")
        Me.SimpleButtonRecurrence.Name = "SimpleButtonRecurrence"
        '
        'SimpleButtonDelete
        '
        resources.ApplyResources(Me.SimpleButtonDelete, "SimpleButtonDelete")
        Me.SimpleButtonDelete.Name = "SimpleButtonDelete"
        '
        'DateEditEndDate
        '
        resources.ApplyResources(Me.DateEditEndDate, "DateEditEndDate")
        Me.DateEditEndDate.Name = "DateEditEndDate"
        Me.DateEditEndDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditEndDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditEndDate.Properties.Mask.MaskType = CType(resources.GetObject("DateEditEndDate.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.DateEditEndDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditEndDate.StyleController = Me.LayoutControlAppointment
        '
        'DateEditStartDate
        '
        resources.ApplyResources(Me.DateEditStartDate, "DateEditStartDate")
        Me.DateEditStartDate.Name = "DateEditStartDate"
        Me.DateEditStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditStartDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditStartDate.Properties.Mask.MaskType = CType(resources.GetObject("DateEditStartDate.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.DateEditStartDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditStartDate.StyleController = Me.LayoutControlAppointment
        '
        'MemoEditDescription
        '
        resources.ApplyResources(Me.MemoEditDescription, "MemoEditDescription")
        Me.MemoEditDescription.Name = "MemoEditDescription"
        Me.MemoEditDescription.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("MemoEditDescription.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.MemoEditDescription.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.MemoEditDescription.StyleController = Me.LayoutControlAppointment
        '
        'AppointmentStatusEdit1
        '
        Me.AppointmentStatusEdit1.EnterMoveNextControl = True
        resources.ApplyResources(Me.AppointmentStatusEdit1, "AppointmentStatusEdit1")
        Me.AppointmentStatusEdit1.Name = "AppointmentStatusEdit1"
        Me.AppointmentStatusEdit1.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("AppointmentStatusEdit1.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.AppointmentStatusEdit1.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.AppointmentStatusEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("AppointmentStatusEdit1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.AppointmentStatusEdit1.StyleController = Me.LayoutControlAppointment
        '
        'TextEditSubject
        '
        Me.TextEditSubject.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditSubject, "TextEditSubject")
        Me.TextEditSubject.Name = "TextEditSubject"
        Me.TextEditSubject.Properties.Appearance.BackColor = CType(resources.GetObject("TextEditSubject.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.TextEditSubject.Properties.Appearance.Options.UseBackColor = True
        Me.TextEditSubject.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditSubject.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditSubject.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditSubject.StyleController = Me.LayoutControlAppointment
        '
        'LayoutControlGroupAppointment
        '
        resources.ApplyResources(Me.LayoutControlGroupAppointment, "LayoutControlGroupAppointment")
        Me.LayoutControlGroupAppointment.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupAppointment.GroupBordersVisible = False
        Me.LayoutControlGroupAppointment.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemSubject, Me.LayoutControlItemDescription, Me.EmptySpaceItemBeforeDescription, Me.SimpleLabelItemInfo, Me.SimpleLabelItemCloseInfo, Me.LayoutControlItemStatus, Me.LayoutControlItemEndDate, Me.LayoutControlItemStartDate, Me.LayoutControlItem1})
        Me.LayoutControlGroupAppointment.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupAppointment.Name = "Root"
        Me.LayoutControlGroupAppointment.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.LayoutControlGroupAppointment.OptionsItemText.TextToControlDistance = 15
        Me.LayoutControlGroupAppointment.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 10)
        Me.LayoutControlGroupAppointment.Size = New System.Drawing.Size(567, 341)
        Me.LayoutControlGroupAppointment.TextVisible = False
        '
        'LayoutControlItemSubject
        '
        Me.LayoutControlItemSubject.Control = Me.TextEditSubject
        resources.ApplyResources(Me.LayoutControlItemSubject, "LayoutControlItemSubject")
        Me.LayoutControlItemSubject.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemSubject.Name = "LayoutControlItemSubject"
        Me.LayoutControlItemSubject.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 5)
        Me.LayoutControlItemSubject.Size = New System.Drawing.Size(537, 27)
        Me.LayoutControlItemSubject.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemDescription
        '
        Me.LayoutControlItemDescription.Control = Me.MemoEditDescription
        resources.ApplyResources(Me.LayoutControlItemDescription, "LayoutControlItemDescription")
        Me.LayoutControlItemDescription.Location = New System.Drawing.Point(0, 109)
        Me.LayoutControlItemDescription.Name = "LayoutControlItemDescription"
        Me.LayoutControlItemDescription.Size = New System.Drawing.Size(537, 168)
        Me.LayoutControlItemDescription.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDescription.TextToControlDistance = 0
        Me.LayoutControlItemDescription.TextVisible = False
        '
        'EmptySpaceItemBeforeDescription
        '
        Me.EmptySpaceItemBeforeDescription.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItemBeforeDescription, "EmptySpaceItemBeforeDescription")
        Me.EmptySpaceItemBeforeDescription.Location = New System.Drawing.Point(0, 99)
        Me.EmptySpaceItemBeforeDescription.MaxSize = New System.Drawing.Size(0, 10)
        Me.EmptySpaceItemBeforeDescription.MinSize = New System.Drawing.Size(10, 10)
        Me.EmptySpaceItemBeforeDescription.Name = "EmptySpaceItemBeforeDescription"
        Me.EmptySpaceItemBeforeDescription.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.EmptySpaceItemBeforeDescription.Size = New System.Drawing.Size(537, 10)
        Me.EmptySpaceItemBeforeDescription.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItemBeforeDescription.TextSize = New System.Drawing.Size(0, 0)
        '
        'SimpleLabelItemInfo
        '
        Me.SimpleLabelItemInfo.AllowHotTrack = False
        Me.SimpleLabelItemInfo.AppearanceItemCaption.BackColor = CType(resources.GetObject("SimpleLabelItemInfo.AppearanceItemCaption.BackColor"), System.Drawing.Color)
        Me.SimpleLabelItemInfo.AppearanceItemCaption.Options.UseBackColor = True
        resources.ApplyResources(Me.SimpleLabelItemInfo, "SimpleLabelItemInfo")
        Me.SimpleLabelItemInfo.Location = New System.Drawing.Point(0, 0)
        Me.SimpleLabelItemInfo.MinSize = New System.Drawing.Size(54, 24)
        Me.SimpleLabelItemInfo.Name = "SimpleLabelItemInfo"
        Me.SimpleLabelItemInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 0, 2, 2)
        Me.SimpleLabelItemInfo.Size = New System.Drawing.Size(485, 24)
        Me.SimpleLabelItemInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SimpleLabelItemInfo.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.SimpleLabelItemInfo.TextSize = New System.Drawing.Size(50, 20)
        Me.SimpleLabelItemInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'SimpleLabelItemCloseInfo
        '
        Me.SimpleLabelItemCloseInfo.AllowHotTrack = False
        Me.SimpleLabelItemCloseInfo.AppearanceItemCaption.BackColor = CType(resources.GetObject("SimpleLabelItemCloseInfo.AppearanceItemCaption.BackColor"), System.Drawing.Color)
        Me.SimpleLabelItemCloseInfo.AppearanceItemCaption.Options.UseBackColor = True
        Me.SimpleLabelItemCloseInfo.AppearanceItemCaption.Options.UseTextOptions = True
        Me.SimpleLabelItemCloseInfo.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.SimpleLabelItemCloseInfo, "SimpleLabelItemCloseInfo")
        Me.SimpleLabelItemCloseInfo.FillControlToClientArea = False
        Me.SimpleLabelItemCloseInfo.ImageToTextDistance = 0
        Me.SimpleLabelItemCloseInfo.Location = New System.Drawing.Point(485, 0)
        Me.SimpleLabelItemCloseInfo.Name = "SimpleLabelItemCloseInfo"
        Me.SimpleLabelItemCloseInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.SimpleLabelItemCloseInfo.Size = New System.Drawing.Size(52, 24)
        Me.SimpleLabelItemCloseInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.SupportHorzAlignment
        Me.SimpleLabelItemCloseInfo.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.SimpleLabelItemCloseInfo.TextSize = New System.Drawing.Size(50, 20)
        Me.SimpleLabelItemCloseInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItemStatus
        '
        Me.LayoutControlItemStatus.AllowHide = False
        Me.LayoutControlItemStatus.Control = Me.AppointmentStatusEdit1
        resources.ApplyResources(Me.LayoutControlItemStatus, "LayoutControlItemStatus")
        Me.LayoutControlItemStatus.Location = New System.Drawing.Point(264, 51)
        Me.LayoutControlItemStatus.Name = "LayoutControlItemStatus"
        Me.LayoutControlItemStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItemStatus.Size = New System.Drawing.Size(273, 48)
        Me.LayoutControlItemStatus.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemEndDate
        '
        Me.LayoutControlItemEndDate.Control = Me.DateEditEndDate
        resources.ApplyResources(Me.LayoutControlItemEndDate, "LayoutControlItemEndDate")
        Me.LayoutControlItemEndDate.Location = New System.Drawing.Point(0, 75)
        Me.LayoutControlItemEndDate.MinSize = New System.Drawing.Size(165, 24)
        Me.LayoutControlItemEndDate.Name = "LayoutControlItemEndDate"
        Me.LayoutControlItemEndDate.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.LayoutControlItemEndDate.Size = New System.Drawing.Size(264, 24)
        Me.LayoutControlItemEndDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemEndDate.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemStartDate
        '
        Me.LayoutControlItemStartDate.Control = Me.DateEditStartDate
        resources.ApplyResources(Me.LayoutControlItemStartDate, "LayoutControlItemStartDate")
        Me.LayoutControlItemStartDate.Location = New System.Drawing.Point(0, 51)
        Me.LayoutControlItemStartDate.Name = "LayoutControlItemStartDate"
        Me.LayoutControlItemStartDate.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.LayoutControlItemStartDate.Size = New System.Drawing.Size(264, 24)
        Me.LayoutControlItemStartDate.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.Panel1
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 277)
        Me.LayoutControlItem1.MaxSize = New System.Drawing.Size(537, 39)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(537, 39)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(537, 39)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'PopupMenuButton
        '
        Me.PopupMenuButton.Name = "PopupMenuButton"
        '
        'HolidayAppointmentEditForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlAppointment)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HolidayAppointmentEditForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlAppointment.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DateEditEndDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEndDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentStatusEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItemBeforeDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControlAppointment As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TextEditSubject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroupAppointment As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemSubject As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AppointmentStatusEdit1 As DevExpress.XtraScheduler.UI.AppointmentStatusEdit
    Friend WithEvents LayoutControlItemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MemoEditDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LayoutControlItemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItemBeforeDescription As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleButtonRecurrence As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleLabelItemInfo As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents SimpleLabelItemCloseInfo As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents PopupMenuButton As DevExpress.XtraBars.PopupMenu
    Friend WithEvents DateEditStartDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DateEditEndDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItemEndDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemStartDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
End Class
