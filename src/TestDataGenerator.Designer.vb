<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestDataGenerator
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Me.LayoutControlMain = New DevExpress.XtraLayout.LayoutControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButtonReset = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButtonRun = New DevExpress.XtraEditors.SimpleButton
        Me.TextEditNumberPerDay = New DevExpress.XtraEditors.TextEdit
        Me.ProgressBarControl = New DevExpress.XtraEditors.ProgressBarControl
        Me.DateEditEndDate = New DevExpress.XtraEditors.DateEdit
        Me.DateEditFromDate = New DevExpress.XtraEditors.DateEdit
        Me.ComboBoxEditTypeAppointments = New DevExpress.XtraEditors.ComboBoxEdit
        Me.CheckEditWorkdaysOnly = New DevExpress.XtraEditors.CheckEdit
        Me.LayoutControlGroupMain = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItemTypeAppointments = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemRun = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemReset = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemProgress = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlItemSavingData = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemAppointmentsPerDay = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItemFromDate = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItemToDate = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemWorkDaysOnly = New DevExpress.XtraLayout.LayoutControlItem
        Me.StorageTestData = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        CType(Me.LayoutControlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlMain.SuspendLayout()
        CType(Me.TextEditNumberPerDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgressBarControl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEndDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEndDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditFromDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditFromDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditTypeAppointments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditWorkdaysOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemTypeAppointments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSavingData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAppointmentsPerDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemWorkDaysOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageTestData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlMain
        '
        Me.LayoutControlMain.Controls.Add(Me.LabelControl1)
        Me.LayoutControlMain.Controls.Add(Me.SimpleButtonCancel)
        Me.LayoutControlMain.Controls.Add(Me.SimpleButtonReset)
        Me.LayoutControlMain.Controls.Add(Me.SimpleButtonRun)
        Me.LayoutControlMain.Controls.Add(Me.TextEditNumberPerDay)
        Me.LayoutControlMain.Controls.Add(Me.ProgressBarControl)
        Me.LayoutControlMain.Controls.Add(Me.DateEditEndDate)
        Me.LayoutControlMain.Controls.Add(Me.DateEditFromDate)
        Me.LayoutControlMain.Controls.Add(Me.ComboBoxEditTypeAppointments)
        Me.LayoutControlMain.Controls.Add(Me.CheckEditWorkdaysOnly)
        Me.LayoutControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControlMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlMain.Name = "LayoutControlMain"
        Me.LayoutControlMain.Root = Me.LayoutControlGroupMain
        Me.LayoutControlMain.Size = New System.Drawing.Size(444, 219)
        Me.LayoutControlMain.TabIndex = 0
        Me.LayoutControlMain.Text = "LayoutControl1"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 194)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl1.StyleController = Me.LayoutControlMain
        Me.LabelControl1.TabIndex = 15
        Me.LabelControl1.Text = "Saving Data"
        '
        'SimpleButtonCancel
        '
        Me.SimpleButtonCancel.Enabled = False
        Me.SimpleButtonCancel.Location = New System.Drawing.Point(300, 172)
        Me.SimpleButtonCancel.Name = "SimpleButtonCancel"
        Me.SimpleButtonCancel.Size = New System.Drawing.Size(71, 22)
        Me.SimpleButtonCancel.StyleController = Me.LayoutControlMain
        Me.SimpleButtonCancel.TabIndex = 13
        Me.SimpleButtonCancel.Text = "Cancel"
        '
        'SimpleButtonReset
        '
        Me.SimpleButtonReset.Location = New System.Drawing.Point(375, 172)
        Me.SimpleButtonReset.Name = "SimpleButtonReset"
        Me.SimpleButtonReset.Size = New System.Drawing.Size(57, 22)
        Me.SimpleButtonReset.StyleController = Me.LayoutControlMain
        Me.SimpleButtonReset.TabIndex = 11
        Me.SimpleButtonReset.Text = "Reset"
        '
        'SimpleButtonRun
        '
        Me.SimpleButtonRun.Location = New System.Drawing.Point(220, 172)
        Me.SimpleButtonRun.Name = "SimpleButtonRun"
        Me.SimpleButtonRun.Size = New System.Drawing.Size(76, 22)
        Me.SimpleButtonRun.StyleController = Me.LayoutControlMain
        Me.SimpleButtonRun.TabIndex = 10
        Me.SimpleButtonRun.Text = "Run"
        '
        'TextEditNumberPerDay
        '
        Me.TextEditNumberPerDay.EditValue = "1"
        Me.TextEditNumberPerDay.Location = New System.Drawing.Point(324, 148)
        Me.TextEditNumberPerDay.Name = "TextEditNumberPerDay"
        Me.TextEditNumberPerDay.Size = New System.Drawing.Size(108, 20)
        Me.TextEditNumberPerDay.StyleController = Me.LayoutControlMain
        Me.TextEditNumberPerDay.TabIndex = 8
        '
        'ProgressBarControl
        '
        Me.ProgressBarControl.Location = New System.Drawing.Point(12, 172)
        Me.ProgressBarControl.Name = "ProgressBarControl"
        Me.ProgressBarControl.Properties.Step = 1
        Me.ProgressBarControl.Size = New System.Drawing.Size(204, 18)
        Me.ProgressBarControl.StyleController = Me.LayoutControlMain
        Me.ProgressBarControl.TabIndex = 14
        '
        'DateEditEndDate
        '
        Me.DateEditEndDate.EditValue = Nothing
        Me.DateEditEndDate.Location = New System.Drawing.Point(125, 112)
        Me.DateEditEndDate.Name = "DateEditEndDate"
        Me.DateEditEndDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEditEndDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditEndDate.Size = New System.Drawing.Size(91, 20)
        Me.DateEditEndDate.StyleController = Me.LayoutControlMain
        Me.DateEditEndDate.TabIndex = 5
        '
        'DateEditFromDate
        '
        Me.DateEditFromDate.EditValue = Nothing
        Me.DateEditFromDate.Location = New System.Drawing.Point(125, 44)
        Me.DateEditFromDate.Name = "DateEditFromDate"
        Me.DateEditFromDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEditFromDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditFromDate.Size = New System.Drawing.Size(91, 20)
        Me.DateEditFromDate.StyleController = Me.LayoutControlMain
        Me.DateEditFromDate.TabIndex = 4
        '
        'ComboBoxEditTypeAppointments
        '
        Me.ComboBoxEditTypeAppointments.Location = New System.Drawing.Point(113, 148)
        Me.ComboBoxEditTypeAppointments.Name = "ComboBoxEditTypeAppointments"
        Me.ComboBoxEditTypeAppointments.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEditTypeAppointments.Size = New System.Drawing.Size(103, 20)
        Me.ComboBoxEditTypeAppointments.StyleController = Me.LayoutControlMain
        Me.ComboBoxEditTypeAppointments.TabIndex = 6
        '
        'CheckEditWorkdaysOnly
        '
        Me.CheckEditWorkdaysOnly.EditValue = True
        Me.CheckEditWorkdaysOnly.Location = New System.Drawing.Point(220, 112)
        Me.CheckEditWorkdaysOnly.Name = "CheckEditWorkdaysOnly"
        Me.CheckEditWorkdaysOnly.Properties.Caption = "Work-days only"
        Me.CheckEditWorkdaysOnly.Size = New System.Drawing.Size(200, 19)
        Me.CheckEditWorkdaysOnly.StyleController = Me.LayoutControlMain
        Me.CheckEditWorkdaysOnly.TabIndex = 9
        '
        'LayoutControlGroupMain
        '
        Me.LayoutControlGroupMain.CustomizationFormText = "Root"
        Me.LayoutControlGroupMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupMain.GroupBordersVisible = False
        Me.LayoutControlGroupMain.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemTypeAppointments, Me.LayoutControlItemRun, Me.LayoutControlItemReset, Me.LayoutControlItem2, Me.LayoutControlItemProgress, Me.EmptySpaceItem1, Me.LayoutControlItemSavingData, Me.LayoutControlItemAppointmentsPerDay, Me.LayoutControlGroup1, Me.LayoutControlGroup2})
        Me.LayoutControlGroupMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupMain.Name = "Root"
        Me.LayoutControlGroupMain.Size = New System.Drawing.Size(444, 219)
        Me.LayoutControlGroupMain.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroupMain.Text = "Root"
        Me.LayoutControlGroupMain.TextVisible = False
        '
        'LayoutControlItemTypeAppointments
        '
        Me.LayoutControlItemTypeAppointments.Control = Me.ComboBoxEditTypeAppointments
        Me.LayoutControlItemTypeAppointments.CustomizationFormText = "Appointment Types:"
        Me.LayoutControlItemTypeAppointments.Location = New System.Drawing.Point(0, 136)
        Me.LayoutControlItemTypeAppointments.Name = "LayoutControlItemTypeAppointments"
        Me.LayoutControlItemTypeAppointments.Size = New System.Drawing.Size(208, 24)
        Me.LayoutControlItemTypeAppointments.Text = "Appointment Types:"
        Me.LayoutControlItemTypeAppointments.TextSize = New System.Drawing.Size(97, 13)
        '
        'LayoutControlItemRun
        '
        Me.LayoutControlItemRun.Control = Me.SimpleButtonRun
        Me.LayoutControlItemRun.CustomizationFormText = "LayoutControlItemRun"
        Me.LayoutControlItemRun.Location = New System.Drawing.Point(208, 160)
        Me.LayoutControlItemRun.Name = "LayoutControlItemRun"
        Me.LayoutControlItemRun.Size = New System.Drawing.Size(80, 39)
        Me.LayoutControlItemRun.Text = "LayoutControlItemRun"
        Me.LayoutControlItemRun.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemRun.TextToControlDistance = 0
        Me.LayoutControlItemRun.TextVisible = False
        '
        'LayoutControlItemReset
        '
        Me.LayoutControlItemReset.Control = Me.SimpleButtonReset
        Me.LayoutControlItemReset.CustomizationFormText = "LayoutControlItemReset"
        Me.LayoutControlItemReset.Location = New System.Drawing.Point(363, 160)
        Me.LayoutControlItemReset.Name = "LayoutControlItemReset"
        Me.LayoutControlItemReset.Size = New System.Drawing.Size(61, 39)
        Me.LayoutControlItemReset.Text = "LayoutControlItemReset"
        Me.LayoutControlItemReset.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemReset.TextToControlDistance = 0
        Me.LayoutControlItemReset.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.SimpleButtonCancel
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(288, 160)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(75, 39)
        Me.LayoutControlItem2.Text = "LayoutControlItem2"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItemProgress
        '
        Me.LayoutControlItemProgress.ContentVisible = False
        Me.LayoutControlItemProgress.Control = Me.ProgressBarControl
        Me.LayoutControlItemProgress.CustomizationFormText = "LayoutControlItemProgress"
        Me.LayoutControlItemProgress.Location = New System.Drawing.Point(0, 160)
        Me.LayoutControlItemProgress.Name = "LayoutControlItemProgress"
        Me.LayoutControlItemProgress.Size = New System.Drawing.Size(208, 22)
        Me.LayoutControlItemProgress.Text = "LayoutControlItemProgress"
        Me.LayoutControlItemProgress.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemProgress.TextToControlDistance = 0
        Me.LayoutControlItemProgress.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(62, 182)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(146, 17)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItemSavingData
        '
        Me.LayoutControlItemSavingData.ContentVisible = False
        Me.LayoutControlItemSavingData.Control = Me.LabelControl1
        Me.LayoutControlItemSavingData.CustomizationFormText = "Saving Data"
        Me.LayoutControlItemSavingData.Location = New System.Drawing.Point(0, 182)
        Me.LayoutControlItemSavingData.Name = "LayoutControlItemSavingData"
        Me.LayoutControlItemSavingData.Size = New System.Drawing.Size(62, 17)
        Me.LayoutControlItemSavingData.Text = "Saving Data"
        Me.LayoutControlItemSavingData.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemSavingData.TextToControlDistance = 0
        Me.LayoutControlItemSavingData.TextVisible = False
        '
        'LayoutControlItemAppointmentsPerDay
        '
        Me.LayoutControlItemAppointmentsPerDay.ContentVisible = False
        Me.LayoutControlItemAppointmentsPerDay.Control = Me.TextEditNumberPerDay
        Me.LayoutControlItemAppointmentsPerDay.CustomizationFormText = "Appts./day:"
        Me.LayoutControlItemAppointmentsPerDay.Location = New System.Drawing.Point(208, 136)
        Me.LayoutControlItemAppointmentsPerDay.MinSize = New System.Drawing.Size(158, 24)
        Me.LayoutControlItemAppointmentsPerDay.Name = "LayoutControlItemAppointmentsPerDay"
        Me.LayoutControlItemAppointmentsPerDay.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 2, 2, 2)
        Me.LayoutControlItemAppointmentsPerDay.Size = New System.Drawing.Size(216, 24)
        Me.LayoutControlItemAppointmentsPerDay.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemAppointmentsPerDay.Text = "Appts./day:"
        Me.LayoutControlItemAppointmentsPerDay.TextSize = New System.Drawing.Size(97, 13)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "Get appointments from this date"
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemFromDate, Me.EmptySpaceItem2})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(424, 68)
        Me.LayoutControlGroup1.Text = "Get appointments from this period"
        '
        'LayoutControlItemFromDate
        '
        Me.LayoutControlItemFromDate.Control = Me.DateEditFromDate
        Me.LayoutControlItemFromDate.CustomizationFormText = "From:"
        Me.LayoutControlItemFromDate.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemFromDate.Name = "LayoutControlItemFromDate"
        Me.LayoutControlItemFromDate.Size = New System.Drawing.Size(196, 24)
        Me.LayoutControlItemFromDate.Text = "From:"
        Me.LayoutControlItemFromDate.TextSize = New System.Drawing.Size(97, 13)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(196, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(204, 24)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "Generate appointments to"
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemToDate, Me.LayoutControlItemWorkDaysOnly})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 68)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(424, 68)
        Me.LayoutControlGroup2.Text = "Generate appointments to"
        '
        'LayoutControlItemToDate
        '
        Me.LayoutControlItemToDate.Control = Me.DateEditEndDate
        Me.LayoutControlItemToDate.CustomizationFormText = "To:"
        Me.LayoutControlItemToDate.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemToDate.Name = "LayoutControlItemToDate"
        Me.LayoutControlItemToDate.Size = New System.Drawing.Size(196, 24)
        Me.LayoutControlItemToDate.Text = "End Date:"
        Me.LayoutControlItemToDate.TextSize = New System.Drawing.Size(97, 13)
        '
        'LayoutControlItemWorkDaysOnly
        '
        Me.LayoutControlItemWorkDaysOnly.Control = Me.CheckEditWorkdaysOnly
        Me.LayoutControlItemWorkDaysOnly.CustomizationFormText = "LayoutControlItemWorkDaysOnly"
        Me.LayoutControlItemWorkDaysOnly.Location = New System.Drawing.Point(196, 0)
        Me.LayoutControlItemWorkDaysOnly.Name = "LayoutControlItemWorkDaysOnly"
        Me.LayoutControlItemWorkDaysOnly.Size = New System.Drawing.Size(204, 24)
        Me.LayoutControlItemWorkDaysOnly.Text = "LayoutControlItemWorkDaysOnly"
        Me.LayoutControlItemWorkDaysOnly.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemWorkDaysOnly.TextToControlDistance = 0
        Me.LayoutControlItemWorkDaysOnly.TextVisible = False
        '
        'StorageTestData
        '
        '
        'TestDataGenerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 219)
        Me.Controls.Add(Me.LayoutControlMain)
        Me.Name = "TestDataGenerator"
        Me.Text = "Test Data Generator"
        CType(Me.LayoutControlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlMain.ResumeLayout(False)
        CType(Me.TextEditNumberPerDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgressBarControl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEndDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEndDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditFromDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditFromDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditTypeAppointments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditWorkdaysOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemTypeAppointments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSavingData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAppointmentsPerDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemWorkDaysOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageTestData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControlMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupMain As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents DateEditEndDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DateEditFromDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItemToDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ComboBoxEditTypeAppointments As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItemTypeAppointments As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckEditWorkdaysOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItemWorkDaysOnly As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StorageTestData As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents SimpleButtonReset As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonRun As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItemRun As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemReset As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleButtonCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ProgressBarControl As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LayoutControlItemProgress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItemSavingData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TextEditNumberPerDay As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItemAppointmentsPerDay As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemFromDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem

End Class
