<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorktimeAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    'Form esegue il override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorktimeAppointmentEditForm))
        Me.LayoutControlAppointment = New DevExpress.XtraLayout.LayoutControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonRecurrence = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonOk = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageComboBoxEditLabels = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItemPrintConfirmation = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemCreateJournal = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemViewHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.AppointmentResourcesEdit1 = New DevExpress.XtraScheduler.UI.AppointmentResourcesEdit()
        Me.MemoEditDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.TimeEditEndTime = New DevExpress.XtraEditors.TimeEdit()
        Me.DateEditEnd = New DevExpress.XtraEditors.DateEdit()
        Me.AppointmentStatusEdit1 = New DevExpress.XtraScheduler.UI.AppointmentStatusEdit()
        Me.TimeEditStart = New DevExpress.XtraEditors.TimeEdit()
        Me.DateEditStartDate = New DevExpress.XtraEditors.DateEdit()
        Me.TextEditLocation = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditSubject = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroupAppointment = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemSubject = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemLocation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemStartDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemTimeEditStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndTime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItemAfterLocation = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItemBeforeDescription = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleLabelItemInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleLabelItemCloseInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemAppointmentResourcesEdit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemLabel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlIteButtons = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PopupMenuActions = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuButton = New DevExpress.XtraBars.PopupMenu(Me.components)
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlAppointment.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ImageComboBoxEditLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentResourcesEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditEndTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEnd.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentStatusEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemTimeEditStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItemAfterLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItemBeforeDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAppointmentResourcesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlIteButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlAppointment
        '
        Me.LayoutControlAppointment.Controls.Add(Me.Panel1)
        Me.LayoutControlAppointment.Controls.Add(Me.ImageComboBoxEditLabels)
        Me.LayoutControlAppointment.Controls.Add(Me.AppointmentResourcesEdit1)
        Me.LayoutControlAppointment.Controls.Add(Me.MemoEditDescription)
        Me.LayoutControlAppointment.Controls.Add(Me.TimeEditEndTime)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditEnd)
        Me.LayoutControlAppointment.Controls.Add(Me.AppointmentStatusEdit1)
        Me.LayoutControlAppointment.Controls.Add(Me.TimeEditStart)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditStartDate)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditLocation)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditSubject)
        resources.ApplyResources(Me.LayoutControlAppointment, "LayoutControlAppointment")
        Me.LayoutControlAppointment.Name = "LayoutControlAppointment"
        Me.LayoutControlAppointment.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(626, 189, 250, 350)
        Me.LayoutControlAppointment.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlAppointment.Root = Me.LayoutControlGroupAppointment
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SimpleButtonCancel)
        Me.Panel1.Controls.Add(Me.SimpleButtonRecurrence)
        Me.Panel1.Controls.Add(Me.SimpleButtonOk)
        Me.Panel1.Controls.Add(Me.SimpleButtonDelete)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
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
        'SimpleButtonOk
        '
        resources.ApplyResources(Me.SimpleButtonOk, "SimpleButtonOk")
        Me.SimpleButtonOk.Name = "SimpleButtonOk"
        '
        'SimpleButtonDelete
        '
        resources.ApplyResources(Me.SimpleButtonDelete, "SimpleButtonDelete")
        Me.SimpleButtonDelete.Name = "SimpleButtonDelete"
        '
        'ImageComboBoxEditLabels
        '
        resources.ApplyResources(Me.ImageComboBoxEditLabels, "ImageComboBoxEditLabels")
        Me.ImageComboBoxEditLabels.MenuManager = Me.BarManager1
        Me.ImageComboBoxEditLabels.Name = "ImageComboBoxEditLabels"
        Me.ImageComboBoxEditLabels.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ImageComboBoxEditLabels.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ImageComboBoxEditLabels.StyleController = Me.LayoutControlAppointment
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemPrintConfirmation, Me.BarButtonItemCreateJournal, Me.BarButtonItemViewHistory})
        Me.BarManager1.MaxItemId = 10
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
        'BarButtonItemPrintConfirmation
        '
        Me.BarButtonItemPrintConfirmation.Id = 7
        Me.BarButtonItemPrintConfirmation.Name = "BarButtonItemPrintConfirmation"
        '
        'BarButtonItemCreateJournal
        '
        resources.ApplyResources(Me.BarButtonItemCreateJournal, "BarButtonItemCreateJournal")
        Me.BarButtonItemCreateJournal.Id = 8
        Me.BarButtonItemCreateJournal.Name = "BarButtonItemCreateJournal"
        '
        'BarButtonItemViewHistory
        '
        resources.ApplyResources(Me.BarButtonItemViewHistory, "BarButtonItemViewHistory")
        Me.BarButtonItemViewHistory.Id = 9
        Me.BarButtonItemViewHistory.Name = "BarButtonItemViewHistory"
        '
        'AppointmentResourcesEdit1
        '
        resources.ApplyResources(Me.AppointmentResourcesEdit1, "AppointmentResourcesEdit1")
        Me.AppointmentResourcesEdit1.EnterMoveNextControl = True
        Me.AppointmentResourcesEdit1.Name = "AppointmentResourcesEdit1"
        Me.AppointmentResourcesEdit1.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("AppointmentResourcesEdit1.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.AppointmentResourcesEdit1.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.AppointmentResourcesEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("AppointmentResourcesEdit1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.Location = CType(resources.GetObject("AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.Location"), System.Drawing.Point)
        Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.Name = ""
        Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.TabIndex = CType(resources.GetObject("AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.TabIndex"), Integer)
        Me.AppointmentResourcesEdit1.StyleController = Me.LayoutControlAppointment
        '
        'MemoEditDescription
        '
        resources.ApplyResources(Me.MemoEditDescription, "MemoEditDescription")
        Me.MemoEditDescription.Name = "MemoEditDescription"
        Me.MemoEditDescription.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("MemoEditDescription.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.MemoEditDescription.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.MemoEditDescription.StyleController = Me.LayoutControlAppointment
        '
        'TimeEditEndTime
        '
        resources.ApplyResources(Me.TimeEditEndTime, "TimeEditEndTime")
        Me.TimeEditEndTime.EnterMoveNextControl = True
        Me.TimeEditEndTime.Name = "TimeEditEndTime"
        Me.TimeEditEndTime.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TimeEditEndTime.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TimeEditEndTime.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TimeEditEndTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditEndTime.Properties.Mask.EditMask = resources.GetString("TimeEditEndTime.Properties.Mask.EditMask")
        Me.TimeEditEndTime.Properties.Mask.MaskType = CType(resources.GetObject("TimeEditEndTime.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TimeEditEndTime.StyleController = Me.LayoutControlAppointment
        '
        'DateEditEnd
        '
        resources.ApplyResources(Me.DateEditEnd, "DateEditEnd")
        Me.DateEditEnd.EnterMoveNextControl = True
        Me.DateEditEnd.Name = "DateEditEnd"
        Me.DateEditEnd.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("DateEditEnd.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.DateEditEnd.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.DateEditEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditEnd.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditEnd.Properties.Mask.MaskType = CType(resources.GetObject("DateEditEnd.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.DateEditEnd.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditEnd.StyleController = Me.LayoutControlAppointment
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
        'TimeEditStart
        '
        resources.ApplyResources(Me.TimeEditStart, "TimeEditStart")
        Me.TimeEditStart.EnterMoveNextControl = True
        Me.TimeEditStart.Name = "TimeEditStart"
        Me.TimeEditStart.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TimeEditStart.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TimeEditStart.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TimeEditStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditStart.Properties.Mask.EditMask = resources.GetString("TimeEditStart.Properties.Mask.EditMask")
        Me.TimeEditStart.Properties.Mask.MaskType = CType(resources.GetObject("TimeEditStart.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TimeEditStart.StyleController = Me.LayoutControlAppointment
        '
        'DateEditStartDate
        '
        resources.ApplyResources(Me.DateEditStartDate, "DateEditStartDate")
        Me.DateEditStartDate.EnterMoveNextControl = True
        Me.DateEditStartDate.Name = "DateEditStartDate"
        Me.DateEditStartDate.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("DateEditStartDate.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.DateEditStartDate.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.DateEditStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditStartDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditStartDate.Properties.Mask.MaskType = CType(resources.GetObject("DateEditStartDate.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.DateEditStartDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditStartDate.StyleController = Me.LayoutControlAppointment
        '
        'TextEditLocation
        '
        Me.TextEditLocation.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditLocation, "TextEditLocation")
        Me.TextEditLocation.Name = "TextEditLocation"
        Me.TextEditLocation.Properties.Appearance.BackColor = CType(resources.GetObject("TextEditLocation.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.TextEditLocation.Properties.Appearance.Options.UseBackColor = True
        Me.TextEditLocation.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditLocation.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditLocation.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditLocation.StyleController = Me.LayoutControlAppointment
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
        Me.LayoutControlGroupAppointment.AllowCustomizeChildren = False
        resources.ApplyResources(Me.LayoutControlGroupAppointment, "LayoutControlGroupAppointment")
        Me.LayoutControlGroupAppointment.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupAppointment.GroupBordersVisible = False
        Me.LayoutControlGroupAppointment.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemSubject, Me.LayoutControlItemLocation, Me.LayoutControlItemStartDate, Me.LayoutControlItemTimeEditStart, Me.LayoutControlItemEndDate, Me.LayoutControlItemEndTime, Me.LayoutControlItemDescription, Me.EmptySpaceItemAfterLocation, Me.EmptySpaceItemBeforeDescription, Me.SimpleLabelItemInfo, Me.SimpleLabelItemCloseInfo, Me.LayoutControlItemStatus, Me.LayoutControlItemAppointmentResourcesEdit, Me.LayoutControlItemLabel, Me.LayoutControlIteButtons})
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
        Me.LayoutControlItemSubject.MaxSize = New System.Drawing.Size(537, 27)
        Me.LayoutControlItemSubject.MinSize = New System.Drawing.Size(537, 27)
        Me.LayoutControlItemSubject.Name = "LayoutControlItemSubject"
        Me.LayoutControlItemSubject.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 5)
        Me.LayoutControlItemSubject.Size = New System.Drawing.Size(537, 27)
        Me.LayoutControlItemSubject.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemSubject.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemLocation
        '
        Me.LayoutControlItemLocation.Control = Me.TextEditLocation
        resources.ApplyResources(Me.LayoutControlItemLocation, "LayoutControlItemLocation")
        Me.LayoutControlItemLocation.Location = New System.Drawing.Point(0, 51)
        Me.LayoutControlItemLocation.MaxSize = New System.Drawing.Size(255, 24)
        Me.LayoutControlItemLocation.MinSize = New System.Drawing.Size(255, 24)
        Me.LayoutControlItemLocation.Name = "LayoutControlItemLocation"
        Me.LayoutControlItemLocation.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.LayoutControlItemLocation.Size = New System.Drawing.Size(255, 24)
        Me.LayoutControlItemLocation.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemLocation.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemStartDate
        '
        Me.LayoutControlItemStartDate.Control = Me.DateEditStartDate
        resources.ApplyResources(Me.LayoutControlItemStartDate, "LayoutControlItemStartDate")
        Me.LayoutControlItemStartDate.Location = New System.Drawing.Point(0, 85)
        Me.LayoutControlItemStartDate.MaxSize = New System.Drawing.Size(177, 24)
        Me.LayoutControlItemStartDate.MinSize = New System.Drawing.Size(177, 24)
        Me.LayoutControlItemStartDate.Name = "LayoutControlItemStartDate"
        Me.LayoutControlItemStartDate.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.LayoutControlItemStartDate.Size = New System.Drawing.Size(177, 24)
        Me.LayoutControlItemStartDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemStartDate.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemTimeEditStart
        '
        Me.LayoutControlItemTimeEditStart.Control = Me.TimeEditStart
        resources.ApplyResources(Me.LayoutControlItemTimeEditStart, "LayoutControlItemTimeEditStart")
        Me.LayoutControlItemTimeEditStart.Location = New System.Drawing.Point(177, 85)
        Me.LayoutControlItemTimeEditStart.MaxSize = New System.Drawing.Size(77, 24)
        Me.LayoutControlItemTimeEditStart.MinSize = New System.Drawing.Size(77, 24)
        Me.LayoutControlItemTimeEditStart.Name = "LayoutControlItemTimeEditStart"
        Me.LayoutControlItemTimeEditStart.Size = New System.Drawing.Size(77, 24)
        Me.LayoutControlItemTimeEditStart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemTimeEditStart.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemTimeEditStart.TextToControlDistance = 0
        Me.LayoutControlItemTimeEditStart.TextVisible = False
        '
        'LayoutControlItemEndDate
        '
        Me.LayoutControlItemEndDate.Control = Me.DateEditEnd
        resources.ApplyResources(Me.LayoutControlItemEndDate, "LayoutControlItemEndDate")
        Me.LayoutControlItemEndDate.Location = New System.Drawing.Point(0, 109)
        Me.LayoutControlItemEndDate.MaxSize = New System.Drawing.Size(177, 27)
        Me.LayoutControlItemEndDate.MinSize = New System.Drawing.Size(177, 27)
        Me.LayoutControlItemEndDate.Name = "LayoutControlItemEndDate"
        Me.LayoutControlItemEndDate.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemEndDate.Size = New System.Drawing.Size(177, 27)
        Me.LayoutControlItemEndDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemEndDate.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemEndTime
        '
        Me.LayoutControlItemEndTime.Control = Me.TimeEditEndTime
        resources.ApplyResources(Me.LayoutControlItemEndTime, "LayoutControlItemEndTime")
        Me.LayoutControlItemEndTime.Location = New System.Drawing.Point(177, 109)
        Me.LayoutControlItemEndTime.MaxSize = New System.Drawing.Size(77, 27)
        Me.LayoutControlItemEndTime.MinSize = New System.Drawing.Size(77, 27)
        Me.LayoutControlItemEndTime.Name = "LayoutControlItemEndTime"
        Me.LayoutControlItemEndTime.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemEndTime.Size = New System.Drawing.Size(77, 27)
        Me.LayoutControlItemEndTime.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemEndTime.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemEndTime.TextToControlDistance = 0
        Me.LayoutControlItemEndTime.TextVisible = False
        '
        'LayoutControlItemDescription
        '
        Me.LayoutControlItemDescription.Control = Me.MemoEditDescription
        resources.ApplyResources(Me.LayoutControlItemDescription, "LayoutControlItemDescription")
        Me.LayoutControlItemDescription.Location = New System.Drawing.Point(0, 146)
        Me.LayoutControlItemDescription.MaxSize = New System.Drawing.Size(537, 129)
        Me.LayoutControlItemDescription.MinSize = New System.Drawing.Size(537, 129)
        Me.LayoutControlItemDescription.Name = "LayoutControlItemDescription"
        Me.LayoutControlItemDescription.Size = New System.Drawing.Size(537, 129)
        Me.LayoutControlItemDescription.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemDescription.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDescription.TextToControlDistance = 0
        Me.LayoutControlItemDescription.TextVisible = False
        '
        'EmptySpaceItemAfterLocation
        '
        Me.EmptySpaceItemAfterLocation.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItemAfterLocation, "EmptySpaceItemAfterLocation")
        Me.EmptySpaceItemAfterLocation.Location = New System.Drawing.Point(0, 75)
        Me.EmptySpaceItemAfterLocation.MaxSize = New System.Drawing.Size(537, 10)
        Me.EmptySpaceItemAfterLocation.MinSize = New System.Drawing.Size(537, 10)
        Me.EmptySpaceItemAfterLocation.Name = "EmptySpaceItemAfterLocation"
        Me.EmptySpaceItemAfterLocation.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 0)
        Me.EmptySpaceItemAfterLocation.Size = New System.Drawing.Size(537, 10)
        Me.EmptySpaceItemAfterLocation.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItemAfterLocation.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItemBeforeDescription
        '
        Me.EmptySpaceItemBeforeDescription.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItemBeforeDescription, "EmptySpaceItemBeforeDescription")
        Me.EmptySpaceItemBeforeDescription.Location = New System.Drawing.Point(0, 136)
        Me.EmptySpaceItemBeforeDescription.MaxSize = New System.Drawing.Size(537, 10)
        Me.EmptySpaceItemBeforeDescription.MinSize = New System.Drawing.Size(537, 10)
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
        Me.SimpleLabelItemInfo.MaxSize = New System.Drawing.Size(480, 24)
        Me.SimpleLabelItemInfo.MinSize = New System.Drawing.Size(480, 24)
        Me.SimpleLabelItemInfo.Name = "SimpleLabelItemInfo"
        Me.SimpleLabelItemInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 0, 2, 2)
        Me.SimpleLabelItemInfo.Size = New System.Drawing.Size(480, 24)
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
        Me.SimpleLabelItemCloseInfo.Location = New System.Drawing.Point(480, 0)
        Me.SimpleLabelItemCloseInfo.Name = "SimpleLabelItemCloseInfo"
        Me.SimpleLabelItemCloseInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.SimpleLabelItemCloseInfo.Size = New System.Drawing.Size(57, 24)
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
        Me.LayoutControlItemStatus.Location = New System.Drawing.Point(254, 85)
        Me.LayoutControlItemStatus.MaxSize = New System.Drawing.Size(283, 24)
        Me.LayoutControlItemStatus.MinSize = New System.Drawing.Size(283, 24)
        Me.LayoutControlItemStatus.Name = "LayoutControlItemStatus"
        Me.LayoutControlItemStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItemStatus.Size = New System.Drawing.Size(283, 24)
        Me.LayoutControlItemStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemStatus.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemAppointmentResourcesEdit
        '
        Me.LayoutControlItemAppointmentResourcesEdit.Control = Me.AppointmentResourcesEdit1
        resources.ApplyResources(Me.LayoutControlItemAppointmentResourcesEdit, "LayoutControlItemAppointmentResourcesEdit")
        Me.LayoutControlItemAppointmentResourcesEdit.Location = New System.Drawing.Point(254, 109)
        Me.LayoutControlItemAppointmentResourcesEdit.MaxSize = New System.Drawing.Size(283, 27)
        Me.LayoutControlItemAppointmentResourcesEdit.MinSize = New System.Drawing.Size(283, 27)
        Me.LayoutControlItemAppointmentResourcesEdit.Name = "LayoutControlItemAppointmentResourcesEdit"
        Me.LayoutControlItemAppointmentResourcesEdit.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 5, 2)
        Me.LayoutControlItemAppointmentResourcesEdit.Size = New System.Drawing.Size(283, 27)
        Me.LayoutControlItemAppointmentResourcesEdit.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemAppointmentResourcesEdit.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemLabel
        '
        Me.LayoutControlItemLabel.Control = Me.ImageComboBoxEditLabels
        resources.ApplyResources(Me.LayoutControlItemLabel, "LayoutControlItemLabel")
        Me.LayoutControlItemLabel.Location = New System.Drawing.Point(255, 51)
        Me.LayoutControlItemLabel.MaxSize = New System.Drawing.Size(282, 24)
        Me.LayoutControlItemLabel.MinSize = New System.Drawing.Size(282, 24)
        Me.LayoutControlItemLabel.Name = "LayoutControlItemLabel"
        Me.LayoutControlItemLabel.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItemLabel.Size = New System.Drawing.Size(282, 24)
        Me.LayoutControlItemLabel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemLabel.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlIteButtons
        '
        Me.LayoutControlIteButtons.Control = Me.Panel1
        resources.ApplyResources(Me.LayoutControlIteButtons, "LayoutControlIteButtons")
        Me.LayoutControlIteButtons.Location = New System.Drawing.Point(0, 275)
        Me.LayoutControlIteButtons.Name = "LayoutControlIteButtons"
        Me.LayoutControlIteButtons.Size = New System.Drawing.Size(537, 41)
        Me.LayoutControlIteButtons.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlIteButtons.TextToControlDistance = 0
        Me.LayoutControlIteButtons.TextVisible = False
        '
        'PopupMenuActions
        '
        Me.PopupMenuActions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemPrintConfirmation), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemCreateJournal), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemViewHistory)})
        Me.PopupMenuActions.Manager = Me.BarManager1
        Me.PopupMenuActions.Name = "PopupMenuActions"
        '
        'PopupMenuButton
        '
        Me.PopupMenuButton.Manager = Me.BarManager1
        Me.PopupMenuButton.Name = "PopupMenuButton"
        '
        'WorktimeAppointmentEditForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlAppointment)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WorktimeAppointmentEditForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlAppointment.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.ImageComboBoxEditLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentResourcesEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditEndTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEnd.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentStatusEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemTimeEditStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItemAfterLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItemBeforeDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAppointmentResourcesEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlIteButtons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControlAppointment As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TextEditSubject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroupAppointment As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemSubject As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItemLocation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateEditStartDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItemStartDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateEditEnd As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TimeEditStart As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItemTimeEditStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemEndDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TimeEditEndTime As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItemEndTime As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AppointmentStatusEdit1 As DevExpress.XtraScheduler.UI.AppointmentStatusEdit
    Friend WithEvents LayoutControlItemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MemoEditDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LayoutControlItemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItemAfterLocation As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItemBeforeDescription As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleButtonRecurrence As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AppointmentResourcesEdit1 As DevExpress.XtraScheduler.UI.AppointmentResourcesEdit
    Friend WithEvents LayoutControlItemAppointmentResourcesEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents SimpleLabelItemInfo As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents SimpleLabelItemCloseInfo As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents PopupMenuButton As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuActions As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItemPrintConfirmation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemCreateJournal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemViewHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageComboBoxEditLabels As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents LayoutControlItemLabel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LayoutControlIteButtons As DevExpress.XtraLayout.LayoutControlItem
End Class
