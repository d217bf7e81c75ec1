<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestFreeTime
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
        Dim TimeRuler1 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Dim TimeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Me.StorageRoster = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.label1 = New System.Windows.Forms.Label
        Me.slotDuration = New DevExpress.XtraEditors.TimeEdit
        Me.SimpleButtonFreeTime = New DevExpress.XtraEditors.SimpleButton
        Me.SchedulerControl1 = New DevExpress.XtraScheduler.SchedulerControl
        Me.ResourcesCheckedListBoxControl1 = New DevExpress.XtraScheduler.UI.ResourcesCheckedListBoxControl
        Me.DateNavigator1 = New DevExpress.XtraScheduler.DateNavigator
        CType(Me.StorageRoster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.slotDuration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResourcesCheckedListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateNavigator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StorageRoster
        '
        Me.StorageRoster.Appointments.ResourceSharing = True
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.label1)
        Me.PanelControl1.Controls.Add(Me.slotDuration)
        Me.PanelControl1.Controls.Add(Me.SimpleButtonFreeTime)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1131, 100)
        Me.PanelControl1.TabIndex = 1
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(9, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(127, 13)
        Me.label1.TabIndex = 5
        Me.label1.Text = "Duration (Hours:Minutes):"
        '
        'slotDuration
        '
        Me.slotDuration.EditValue = New Date(2008, 9, 26, 1, 30, 0, 0)
        Me.slotDuration.Location = New System.Drawing.Point(12, 24)
        Me.slotDuration.Name = "slotDuration"
        Me.slotDuration.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.slotDuration.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.slotDuration.Properties.Mask.EditMask = "HH:mm"
        Me.slotDuration.Size = New System.Drawing.Size(107, 20)
        Me.slotDuration.TabIndex = 4
        '
        'SimpleButtonFreeTime
        '
        Me.SimpleButtonFreeTime.Location = New System.Drawing.Point(12, 60)
        Me.SimpleButtonFreeTime.Name = "SimpleButtonFreeTime"
        Me.SimpleButtonFreeTime.Size = New System.Drawing.Size(132, 23)
        Me.SimpleButtonFreeTime.TabIndex = 0
        Me.SimpleButtonFreeTime.Text = "Find Free time"
        '
        'SchedulerControl1
        '
        Me.SchedulerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SchedulerControl1.Location = New System.Drawing.Point(179, 100)
        Me.SchedulerControl1.LookAndFeel.SkinName = "Blue"
        Me.SchedulerControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.SchedulerControl1.Name = "SchedulerControl1"
        Me.SchedulerControl1.Size = New System.Drawing.Size(745, 568)
        Me.SchedulerControl1.Start = New Date(2011, 8, 5, 0, 0, 0, 0)
        Me.SchedulerControl1.Storage = Me.StorageRoster
        Me.SchedulerControl1.TabIndex = 2
        Me.SchedulerControl1.Text = "SchedulerControl1"
        Me.SchedulerControl1.Views.DayView.TimeRulers.Add(TimeRuler1)
        Me.SchedulerControl1.Views.WorkWeekView.TimeRulers.Add(TimeRuler2)
        '
        'ResourcesCheckedListBoxControl1
        '
        Me.ResourcesCheckedListBoxControl1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ResourcesCheckedListBoxControl1.Location = New System.Drawing.Point(924, 100)
        Me.ResourcesCheckedListBoxControl1.Name = "ResourcesCheckedListBoxControl1"
        Me.ResourcesCheckedListBoxControl1.SchedulerControl = Me.SchedulerControl1
        Me.ResourcesCheckedListBoxControl1.Size = New System.Drawing.Size(207, 568)
        Me.ResourcesCheckedListBoxControl1.TabIndex = 3
        '
        'DateNavigator1
        '
        Me.DateNavigator1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateNavigator1.HotDate = Nothing
        Me.DateNavigator1.Location = New System.Drawing.Point(0, 100)
        Me.DateNavigator1.Name = "DateNavigator1"
        Me.DateNavigator1.SchedulerControl = Me.SchedulerControl1
        Me.DateNavigator1.Size = New System.Drawing.Size(179, 568)
        Me.DateNavigator1.TabIndex = 4
        '
        'TestFreeTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1131, 668)
        Me.Controls.Add(Me.SchedulerControl1)
        Me.Controls.Add(Me.DateNavigator1)
        Me.Controls.Add(Me.ResourcesCheckedListBoxControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "TestFreeTime"
        Me.Text = "TestTreeTime"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.StorageRoster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.slotDuration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResourcesCheckedListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateNavigator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StorageRoster As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SchedulerControl1 As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents ResourcesCheckedListBoxControl1 As DevExpress.XtraScheduler.UI.ResourcesCheckedListBoxControl
    Friend WithEvents DateNavigator1 As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents SimpleButtonFreeTime As DevExpress.XtraEditors.SimpleButton
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents slotDuration As DevExpress.XtraEditors.TimeEdit

End Class
