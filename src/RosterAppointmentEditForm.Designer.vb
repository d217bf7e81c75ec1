Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraScheduler.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RosterAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RosterAppointmentEditForm))
        Me.LayoutControlAppointment = New DevExpress.XtraLayout.LayoutControl()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.SimpleButtonOk = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonRecurrence = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageComboBoxEditLabels = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItemPrintConfirmation = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemCreateJournal = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemViewHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.LookUpEditFunctions = New DevExpress.XtraEditors.LookUpEdit()
        Me.LookUpEditEmployee = New DevExpress.XtraEditors.LookUpEdit()
        Me.TimeEditEndTime = New DevExpress.XtraEditors.TimeEdit()
        Me.DateEditEnd = New DevExpress.XtraEditors.DateEdit()
        Me.AppointmentStatusEdit1 = New DevExpress.XtraScheduler.UI.AppointmentStatusEdit()
        Me.TimeEditStart = New DevExpress.XtraEditors.TimeEdit()
        Me.MemoEditDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.DateEditStartDate = New DevExpress.XtraEditors.DateEdit()
        Me.TextEditSubject = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroupAppointment = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemSubject = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemStartDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemTimeEditStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndTime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItemBeforeDescription = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleLabelItemInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleLabelItemCloseInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEmployee = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFunctions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemLabel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemButton = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PopupMenuActions = New DevExpress.XtraBars.PopupMenu(Me.components)
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlAppointment.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        CType(Me.ImageComboBoxEditLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditFunctions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditEmployee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditEndTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEnd.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentStatusEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemTimeEditStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItemBeforeDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuActions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlAppointment
        '
        Me.LayoutControlAppointment.AllowCustomization = False
        Me.LayoutControlAppointment.Controls.Add(Me.PanelButtons)
        Me.LayoutControlAppointment.Controls.Add(Me.ImageComboBoxEditLabels)
        Me.LayoutControlAppointment.Controls.Add(Me.LookUpEditFunctions)
        Me.LayoutControlAppointment.Controls.Add(Me.LookUpEditEmployee)
        Me.LayoutControlAppointment.Controls.Add(Me.TimeEditEndTime)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditEnd)
        Me.LayoutControlAppointment.Controls.Add(Me.AppointmentStatusEdit1)
        Me.LayoutControlAppointment.Controls.Add(Me.TimeEditStart)
        Me.LayoutControlAppointment.Controls.Add(Me.MemoEditDescription)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditStartDate)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditSubject)
        resources.ApplyResources(Me.LayoutControlAppointment, "LayoutControlAppointment")
        Me.LayoutControlAppointment.Name = "LayoutControlAppointment"
        Me.LayoutControlAppointment.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(615, 354, 435, 431)
        Me.LayoutControlAppointment.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlAppointment.Root = Me.LayoutControlGroupAppointment
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.SimpleButtonOk)
        Me.PanelButtons.Controls.Add(Me.SimpleButtonCancel)
        Me.PanelButtons.Controls.Add(Me.SimpleButtonDelete)
        Me.PanelButtons.Controls.Add(Me.SimpleButtonRecurrence)
        resources.ApplyResources(Me.PanelButtons, "PanelButtons")
        Me.PanelButtons.Name = "PanelButtons"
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
        'SimpleButtonDelete
        '
        resources.ApplyResources(Me.SimpleButtonDelete, "SimpleButtonDelete")
        Me.SimpleButtonDelete.Name = "SimpleButtonDelete"
        '
        'SimpleButtonRecurrence
        '
        resources.ApplyResources(Me.SimpleButtonRecurrence, "SimpleButtonRecurrence")
        Me.SimpleButtonRecurrence.Name = "SimpleButtonRecurrence"
        '
        'ImageComboBoxEditLabels
        '
        resources.ApplyResources(Me.ImageComboBoxEditLabels, "ImageComboBoxEditLabels")
        Me.ImageComboBoxEditLabels.MenuManager = Me.BarManager1
        Me.ImageComboBoxEditLabels.Name = "ImageComboBoxEditLabels"
        Me.ImageComboBoxEditLabels.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("ImageComboBoxEditLabels.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.ImageComboBoxEditLabels.Properties.AppearanceFocused.Options.UseBackColor = True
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
        'LookUpEditFunctions
        '
        resources.ApplyResources(Me.LookUpEditFunctions, "LookUpEditFunctions")
        Me.LookUpEditFunctions.MenuManager = Me.BarManager1
        Me.LookUpEditFunctions.Name = "LookUpEditFunctions"
        Me.LookUpEditFunctions.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.LookUpEditFunctions.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("LookUpEditFunctions.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.LookUpEditFunctions.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.LookUpEditFunctions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LookUpEditFunctions.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LookUpEditFunctions.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("LookUpEditFunctions.Properties.Columns"), resources.GetString("LookUpEditFunctions.Properties.Columns1"), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns2"), Integer), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns3"), DevExpress.Utils.FormatType), resources.GetString("LookUpEditFunctions.Properties.Columns4"), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns5"), Boolean), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns6"), DevExpress.Utils.HorzAlignment)), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("LookUpEditFunctions.Properties.Columns7"), resources.GetString("LookUpEditFunctions.Properties.Columns8"), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns9"), Integer), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns10"), DevExpress.Utils.FormatType), resources.GetString("LookUpEditFunctions.Properties.Columns11"), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns12"), Boolean), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns13"), DevExpress.Utils.HorzAlignment), CType(resources.GetObject("LookUpEditFunctions.Properties.Columns14"), DevExpress.Data.ColumnSortOrder))})
        Me.LookUpEditFunctions.Properties.DisplayMember = "FullName"
        Me.LookUpEditFunctions.Properties.NullText = resources.GetString("LookUpEditFunctions.Properties.NullText")
        Me.LookUpEditFunctions.Properties.ShowFooter = False
        Me.LookUpEditFunctions.Properties.ShowHeader = False
        Me.LookUpEditFunctions.Properties.ValueMember = "col_ID"
        Me.LookUpEditFunctions.StyleController = Me.LayoutControlAppointment
        '
        'LookUpEditEmployee
        '
        resources.ApplyResources(Me.LookUpEditEmployee, "LookUpEditEmployee")
        Me.LookUpEditEmployee.MenuManager = Me.BarManager1
        Me.LookUpEditEmployee.Name = "LookUpEditEmployee"
        Me.LookUpEditEmployee.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.LookUpEditEmployee.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("LookUpEditEmployee.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.LookUpEditEmployee.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.LookUpEditEmployee.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LookUpEditEmployee.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LookUpEditEmployee.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("LookUpEditEmployee.Properties.Columns"), resources.GetString("LookUpEditEmployee.Properties.Columns1"), CType(resources.GetObject("LookUpEditEmployee.Properties.Columns2"), Integer), CType(resources.GetObject("LookUpEditEmployee.Properties.Columns3"), DevExpress.Utils.FormatType), resources.GetString("LookUpEditEmployee.Properties.Columns4"), CType(resources.GetObject("LookUpEditEmployee.Properties.Columns5"), Boolean), CType(resources.GetObject("LookUpEditEmployee.Properties.Columns6"), DevExpress.Utils.HorzAlignment), CType(resources.GetObject("LookUpEditEmployee.Properties.Columns7"), DevExpress.Data.ColumnSortOrder)), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("LookUpEditEmployee.Properties.Columns8"), resources.GetString("LookUpEditEmployee.Properties.Columns9"))})
        Me.LookUpEditEmployee.Properties.DisplayMember = "col_FullName"
        Me.LookUpEditEmployee.Properties.NullText = resources.GetString("LookUpEditEmployee.Properties.NullText")
        Me.LookUpEditEmployee.Properties.ShowFooter = False
        Me.LookUpEditEmployee.Properties.ShowHeader = False
        Me.LookUpEditEmployee.Properties.ValueMember = "col_ID"
        Me.LookUpEditEmployee.StyleController = Me.LayoutControlAppointment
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
        'MemoEditDescription
        '
        resources.ApplyResources(Me.MemoEditDescription, "MemoEditDescription")
        Me.MemoEditDescription.Name = "MemoEditDescription"
        Me.MemoEditDescription.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("MemoEditDescription.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.MemoEditDescription.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.MemoEditDescription.StyleController = Me.LayoutControlAppointment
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
        Me.LayoutControlGroupAppointment.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemSubject, Me.LayoutControlItemStartDate, Me.LayoutControlItemTimeEditStart, Me.LayoutControlItemEndDate, Me.LayoutControlItemEndTime, Me.LayoutControlItemDescription, Me.EmptySpaceItemBeforeDescription, Me.SimpleLabelItemInfo, Me.SimpleLabelItemCloseInfo, Me.LayoutControlItemStatus, Me.LayoutControlItemEmployee, Me.LayoutControlItemFunctions, Me.LayoutControlItemLabel, Me.LayoutControlItemButton})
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
        Me.LayoutControlItemSubject.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 5)
        Me.LayoutControlItemSubject.Size = New System.Drawing.Size(537, 27)
        Me.LayoutControlItemSubject.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemStartDate
        '
        Me.LayoutControlItemStartDate.Control = Me.DateEditStartDate
        resources.ApplyResources(Me.LayoutControlItemStartDate, "LayoutControlItemStartDate")
        Me.LayoutControlItemStartDate.Location = New System.Drawing.Point(0, 81)
        Me.LayoutControlItemStartDate.Name = "LayoutControlItemStartDate"
        Me.LayoutControlItemStartDate.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemStartDate.Size = New System.Drawing.Size(193, 30)
        Me.LayoutControlItemStartDate.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemTimeEditStart
        '
        Me.LayoutControlItemTimeEditStart.Control = Me.TimeEditStart
        resources.ApplyResources(Me.LayoutControlItemTimeEditStart, "LayoutControlItemTimeEditStart")
        Me.LayoutControlItemTimeEditStart.Location = New System.Drawing.Point(193, 81)
        Me.LayoutControlItemTimeEditStart.Name = "LayoutControlItemTimeEditStart"
        Me.LayoutControlItemTimeEditStart.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 2, 5, 5)
        Me.LayoutControlItemTimeEditStart.Size = New System.Drawing.Size(76, 30)
        Me.LayoutControlItemTimeEditStart.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemTimeEditStart.TextToControlDistance = 0
        Me.LayoutControlItemTimeEditStart.TextVisible = False
        '
        'LayoutControlItemEndDate
        '
        Me.LayoutControlItemEndDate.Control = Me.DateEditEnd
        resources.ApplyResources(Me.LayoutControlItemEndDate, "LayoutControlItemEndDate")
        Me.LayoutControlItemEndDate.Location = New System.Drawing.Point(0, 111)
        Me.LayoutControlItemEndDate.Name = "LayoutControlItemEndDate"
        Me.LayoutControlItemEndDate.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemEndDate.Size = New System.Drawing.Size(193, 30)
        Me.LayoutControlItemEndDate.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemEndTime
        '
        Me.LayoutControlItemEndTime.Control = Me.TimeEditEndTime
        resources.ApplyResources(Me.LayoutControlItemEndTime, "LayoutControlItemEndTime")
        Me.LayoutControlItemEndTime.Location = New System.Drawing.Point(193, 111)
        Me.LayoutControlItemEndTime.Name = "LayoutControlItemEndTime"
        Me.LayoutControlItemEndTime.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 2, 5, 5)
        Me.LayoutControlItemEndTime.Size = New System.Drawing.Size(76, 30)
        Me.LayoutControlItemEndTime.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemEndTime.TextToControlDistance = 0
        Me.LayoutControlItemEndTime.TextVisible = False
        '
        'LayoutControlItemDescription
        '
        Me.LayoutControlItemDescription.Control = Me.MemoEditDescription
        resources.ApplyResources(Me.LayoutControlItemDescription, "LayoutControlItemDescription")
        Me.LayoutControlItemDescription.Location = New System.Drawing.Point(0, 151)
        Me.LayoutControlItemDescription.Name = "LayoutControlItemDescription"
        Me.LayoutControlItemDescription.Size = New System.Drawing.Size(537, 131)
        Me.LayoutControlItemDescription.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDescription.TextToControlDistance = 0
        Me.LayoutControlItemDescription.TextVisible = False
        '
        'EmptySpaceItemBeforeDescription
        '
        Me.EmptySpaceItemBeforeDescription.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItemBeforeDescription, "EmptySpaceItemBeforeDescription")
        Me.EmptySpaceItemBeforeDescription.Location = New System.Drawing.Point(0, 141)
        Me.EmptySpaceItemBeforeDescription.Name = "EmptySpaceItemBeforeDescription"
        Me.EmptySpaceItemBeforeDescription.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.EmptySpaceItemBeforeDescription.Size = New System.Drawing.Size(537, 10)
        Me.EmptySpaceItemBeforeDescription.TextSize = New System.Drawing.Size(0, 0)
        '
        'SimpleLabelItemInfo
        '
        Me.SimpleLabelItemInfo.AllowHotTrack = False
        Me.SimpleLabelItemInfo.AppearanceItemCaption.BackColor = CType(resources.GetObject("SimpleLabelItemInfo.AppearanceItemCaption.BackColor"), System.Drawing.Color)
        Me.SimpleLabelItemInfo.AppearanceItemCaption.Options.UseBackColor = True
        resources.ApplyResources(Me.SimpleLabelItemInfo, "SimpleLabelItemInfo")
        Me.SimpleLabelItemInfo.Location = New System.Drawing.Point(0, 0)
        Me.SimpleLabelItemInfo.Name = "SimpleLabelItemInfo"
        Me.SimpleLabelItemInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 0, 2, 2)
        Me.SimpleLabelItemInfo.Size = New System.Drawing.Size(480, 24)
        Me.SimpleLabelItemInfo.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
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
        Me.SimpleLabelItemCloseInfo.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.SimpleLabelItemCloseInfo.TextSize = New System.Drawing.Size(50, 20)
        Me.SimpleLabelItemCloseInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItemStatus
        '
        Me.LayoutControlItemStatus.AllowHide = False
        Me.LayoutControlItemStatus.Control = Me.AppointmentStatusEdit1
        resources.ApplyResources(Me.LayoutControlItemStatus, "LayoutControlItemStatus")
        Me.LayoutControlItemStatus.Location = New System.Drawing.Point(269, 51)
        Me.LayoutControlItemStatus.Name = "LayoutControlItemStatus"
        Me.LayoutControlItemStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 5, 5)
        Me.LayoutControlItemStatus.Size = New System.Drawing.Size(268, 30)
        Me.LayoutControlItemStatus.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemEmployee
        '
        Me.LayoutControlItemEmployee.Control = Me.LookUpEditEmployee
        resources.ApplyResources(Me.LayoutControlItemEmployee, "LayoutControlItemEmployee")
        Me.LayoutControlItemEmployee.Location = New System.Drawing.Point(269, 81)
        Me.LayoutControlItemEmployee.Name = "LayoutControlItemEmployee"
        Me.LayoutControlItemEmployee.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 5, 5)
        Me.LayoutControlItemEmployee.Size = New System.Drawing.Size(268, 30)
        Me.LayoutControlItemEmployee.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemFunctions
        '
        Me.LayoutControlItemFunctions.Control = Me.LookUpEditFunctions
        resources.ApplyResources(Me.LayoutControlItemFunctions, "LayoutControlItemFunctions")
        Me.LayoutControlItemFunctions.Location = New System.Drawing.Point(269, 111)
        Me.LayoutControlItemFunctions.Name = "LayoutControlItemFunctions"
        Me.LayoutControlItemFunctions.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 5, 5)
        Me.LayoutControlItemFunctions.Size = New System.Drawing.Size(268, 30)
        Me.LayoutControlItemFunctions.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemLabel
        '
        Me.LayoutControlItemLabel.Control = Me.ImageComboBoxEditLabels
        resources.ApplyResources(Me.LayoutControlItemLabel, "LayoutControlItemLabel")
        Me.LayoutControlItemLabel.Location = New System.Drawing.Point(0, 51)
        Me.LayoutControlItemLabel.Name = "LayoutControlItemLabel"
        Me.LayoutControlItemLabel.Size = New System.Drawing.Size(269, 30)
        Me.LayoutControlItemLabel.TextSize = New System.Drawing.Size(67, 13)
        '
        'LayoutControlItemButton
        '
        Me.LayoutControlItemButton.Control = Me.PanelButtons
        resources.ApplyResources(Me.LayoutControlItemButton, "LayoutControlItemButton")
        Me.LayoutControlItemButton.Location = New System.Drawing.Point(0, 282)
        Me.LayoutControlItemButton.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItemButton.Name = "LayoutControlItemButton"
        Me.LayoutControlItemButton.Size = New System.Drawing.Size(537, 34)
        Me.LayoutControlItemButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemButton.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemButton.TextToControlDistance = 0
        Me.LayoutControlItemButton.TextVisible = False
        '
        'PopupMenuActions
        '
        Me.PopupMenuActions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemPrintConfirmation), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemCreateJournal), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemViewHistory)})
        Me.PopupMenuActions.Manager = Me.BarManager1
        Me.PopupMenuActions.Name = "PopupMenuActions"
        '
        'RosterAppointmentEditForm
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
        Me.Name = "RosterAppointmentEditForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlAppointment.ResumeLayout(False)
        Me.PanelButtons.ResumeLayout(False)
        CType(Me.ImageComboBoxEditLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditFunctions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditEmployee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditEndTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEnd.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentStatusEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemTimeEditStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItemBeforeDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuActions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControlAppointment As LayoutControl
    Friend WithEvents TextEditSubject As TextEdit
    Friend WithEvents LayoutControlGroupAppointment As LayoutControlGroup
    Friend WithEvents LayoutControlItemSubject As LayoutControlItem
    Friend WithEvents DateEditStartDate As DateEdit
    Friend WithEvents LayoutControlItemStartDate As LayoutControlItem
    Friend WithEvents DateEditEnd As DateEdit
    Friend WithEvents TimeEditStart As TimeEdit
    Friend WithEvents LayoutControlItemTimeEditStart As LayoutControlItem
    Friend WithEvents LayoutControlItemEndDate As LayoutControlItem
    Friend WithEvents TimeEditEndTime As TimeEdit
    Friend WithEvents LayoutControlItemEndTime As LayoutControlItem
    Friend WithEvents AppointmentStatusEdit1 As AppointmentStatusEdit
    Friend WithEvents LayoutControlItemStatus As LayoutControlItem
    Friend WithEvents MemoEditDescription As MemoEdit
    Friend WithEvents LayoutControlItemDescription As LayoutControlItem
    Friend WithEvents EmptySpaceItemBeforeDescription As EmptySpaceItem
    Friend WithEvents SimpleButtonRecurrence As SimpleButton
    Friend WithEvents SimpleButtonDelete As SimpleButton
    Friend WithEvents SimpleButtonCancel As SimpleButton
    Friend WithEvents SimpleButtonOk As SimpleButton
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents SimpleLabelItemInfo As SimpleLabelItem
    Friend WithEvents SimpleLabelItemCloseInfo As SimpleLabelItem
    Friend WithEvents PopupMenuActions As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItemPrintConfirmation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemCreateJournal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemViewHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LookUpEditEmployee As LookUpEdit
    Friend WithEvents LayoutControlItemEmployee As LayoutControlItem
    Friend WithEvents LookUpEditFunctions As LookUpEdit
    Friend WithEvents LayoutControlItemFunctions As LayoutControlItem
    Friend WithEvents ImageComboBoxEditLabels As ImageComboBoxEdit
    Friend WithEvents LayoutControlItemLabel As LayoutControlItem
    Friend WithEvents PanelButtons As Panel
    Friend WithEvents LayoutControlItemButton As LayoutControlItem
End Class
