Partial Class CustomerAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    Friend WithEvents LayoutControlAppointment As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupAppointment As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemSubject As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemStartDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemTimeEditStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemEndDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemEndTime As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemReminderCheck As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItemAfterLocation As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents DurationEdit1 As DevExpress.XtraScheduler.UI.DurationEdit
    Friend WithEvents LayoutControlItemDurationEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AppointmentResourcesEdit1 As DevExpress.XtraScheduler.UI.AppointmentResourcesEdit
    Friend WithEvents LayoutControlItemAppointmentResourcesEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemSendSMS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleLabelItemInfo As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents SimpleLabelItemCloseInfo As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents CheckEditPrivate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItemPrivate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemCreatedBy As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PopupContainerControlAnimal As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents LayoutControlItemAnimal As DevExpress.XtraLayout.LayoutControlItem
End Class
