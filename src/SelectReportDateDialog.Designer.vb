<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectReportDateDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectReportDateDialog))
        Me.LayoutControlDialog = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButtonOk = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.DateEditSelect = New DevExpress.XtraEditors.DateEdit()
        Me.LayoutControlGroupDialog = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemDateEdit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemButtonOk = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemButtonCancel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControlDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlDialog.SuspendLayout()
        CType(Me.DateEditSelect.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditSelect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDateEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemButtonOk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemButtonCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlDialog
        '
        Me.LayoutControlDialog.Controls.Add(Me.SimpleButtonOk)
        Me.LayoutControlDialog.Controls.Add(Me.SimpleButtonCancel)
        Me.LayoutControlDialog.Controls.Add(Me.DateEditSelect)
        resources.ApplyResources(Me.LayoutControlDialog, "LayoutControlDialog")
        Me.LayoutControlDialog.Name = "LayoutControlDialog"
        Me.LayoutControlDialog.Root = Me.LayoutControlGroupDialog
        '
        'SimpleButtonOk
        '
        resources.ApplyResources(Me.SimpleButtonOk, "SimpleButtonOk")
        Me.SimpleButtonOk.Name = "SimpleButtonOk"
        Me.SimpleButtonOk.StyleController = Me.LayoutControlDialog
        '
        'SimpleButtonCancel
        '
        resources.ApplyResources(Me.SimpleButtonCancel, "SimpleButtonCancel")
        Me.SimpleButtonCancel.Name = "SimpleButtonCancel"
        Me.SimpleButtonCancel.StyleController = Me.LayoutControlDialog
        '
        'DateEditSelect
        '
        Me.DateEditSelect.EditValue = Nothing
        resources.ApplyResources(Me.DateEditSelect, "DateEditSelect")
        Me.DateEditSelect.Name = "DateEditSelect"
        Me.DateEditSelect.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditSelect.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditSelect.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditSelect.StyleController = Me.LayoutControlDialog
        '
        'LayoutControlGroupDialog
        '
        resources.ApplyResources(Me.LayoutControlGroupDialog, "LayoutControlGroupDialog")
        Me.LayoutControlGroupDialog.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupDialog.GroupBordersVisible = False
        Me.LayoutControlGroupDialog.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemDateEdit, Me.LayoutControlItemButtonOk, Me.LayoutControlItemButtonCancel, Me.EmptySpaceItem1, Me.EmptySpaceItem2})
        Me.LayoutControlGroupDialog.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupDialog.Name = "LayoutControlGroupDialog"
        Me.LayoutControlGroupDialog.Size = New System.Drawing.Size(190, 103)
        Me.LayoutControlGroupDialog.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroupDialog.TextVisible = False
        '
        'LayoutControlItemDateEdit
        '
        Me.LayoutControlItemDateEdit.Control = Me.DateEditSelect
        resources.ApplyResources(Me.LayoutControlItemDateEdit, "LayoutControlItemDateEdit")
        Me.LayoutControlItemDateEdit.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemDateEdit.Name = "LayoutControlItemDateEdit"
        Me.LayoutControlItemDateEdit.Size = New System.Drawing.Size(170, 40)
        Me.LayoutControlItemDateEdit.TextLocation = DevExpress.Utils.Locations.Right
        Me.LayoutControlItemDateEdit.TextSize = New System.Drawing.Size(95, 13)
        '
        'LayoutControlItemButtonOk
        '
        Me.LayoutControlItemButtonOk.Control = Me.SimpleButtonOk
        resources.ApplyResources(Me.LayoutControlItemButtonOk, "LayoutControlItemButtonOk")
        Me.LayoutControlItemButtonOk.Location = New System.Drawing.Point(42, 57)
        Me.LayoutControlItemButtonOk.Name = "LayoutControlItemButtonOk"
        Me.LayoutControlItemButtonOk.Size = New System.Drawing.Size(64, 26)
        Me.LayoutControlItemButtonOk.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemButtonOk.TextToControlDistance = 0
        Me.LayoutControlItemButtonOk.TextVisible = False
        '
        'LayoutControlItemButtonCancel
        '
        Me.LayoutControlItemButtonCancel.Control = Me.SimpleButtonCancel
        resources.ApplyResources(Me.LayoutControlItemButtonCancel, "LayoutControlItemButtonCancel")
        Me.LayoutControlItemButtonCancel.Location = New System.Drawing.Point(106, 57)
        Me.LayoutControlItemButtonCancel.Name = "LayoutControlItemButtonCancel"
        Me.LayoutControlItemButtonCancel.Size = New System.Drawing.Size(64, 26)
        Me.LayoutControlItemButtonCancel.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemButtonCancel.TextToControlDistance = 0
        Me.LayoutControlItemButtonCancel.TextVisible = False
        '
        'EmptySpaceItem1
        '
        resources.ApplyResources(Me.EmptySpaceItem1, "EmptySpaceItem1")
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 40)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(170, 17)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        resources.ApplyResources(Me.EmptySpaceItem2, "EmptySpaceItem2")
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 57)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(42, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'SelectReportDateDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlDialog)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectReportDateDialog"
        Me.ShowIcon = False
        CType(Me.LayoutControlDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlDialog.ResumeLayout(False)
        CType(Me.DateEditSelect.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditSelect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDateEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemButtonOk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemButtonCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControlDialog As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupDialog As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SimpleButtonOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DateEditSelect As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItemDateEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemButtonOk As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemButtonCancel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
End Class
