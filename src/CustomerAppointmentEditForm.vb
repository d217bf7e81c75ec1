' Declares the designer-managed half of a scheduler appointment edit form: the editor, button,
' popup, bar and layout controls, plus the state the rest of the partial class works with. The
' state includes the appointment being edited and its scheduler, an optional stored appointment
' id, an SMS sender and a customer-and-animal search handler whose events can be handled, a
' controller, a data context and the animal and journal ids. Dispose releases the designer's
' component container before handing off to the base form's disposal.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Xml
Imports System.Data.Linq.SqlClient
Imports System.Collections.Generic
Imports Torritix.ApplicationSettings
Imports Torritix.Controls
Imports Torritix.Data
Imports Torritix.Journal.WebServiceClient
Imports Torritix.Journal.BLL
Imports Torritix.Utility
Imports DevExpress.XtraBars
Imports Torritix.Interop
Imports Torritix.Journal
Imports Enumerators = Torritix.Utility.Enumerators


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CustomerAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is only created when the designer adds non-visual components, so it can be
        ' Nothing. It is only released on an explicit Dispose call, not from the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in both cases and after the components, so the inherited form still
        ' tears down its own controls and handles.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events, and
    ''' reassigning a field moves those handlers to the new instance. Public exposes each control to
    ''' any caller holding the form.
    ''' </summary>
    Public WithEvents TextEditSubject As DevExpress.XtraEditors.TextEdit
    Public WithEvents DateEditStartDate As DevExpress.XtraEditors.DateEdit
    Public WithEvents DateEditEnd As DevExpress.XtraEditors.DateEdit
    Public WithEvents TimeEditStart As DevExpress.XtraEditors.TimeEdit
    Public WithEvents TimeEditEndTime As DevExpress.XtraEditors.TimeEdit
    Public WithEvents CheckEditReminder As DevExpress.XtraEditors.CheckEdit
    Public WithEvents AppointmentStatusEdit1 As DevExpress.XtraScheduler.UI.AppointmentStatusEdit
    Public WithEvents MemoEditDescription As DevExpress.XtraEditors.MemoEdit
    Public WithEvents SimpleButtonRecurrence As DevExpress.XtraEditors.SimpleButton
    Public WithEvents SimpleButtonDelete As DevExpress.XtraEditors.SimpleButton
    Public WithEvents SimpleButtonCancel As DevExpress.XtraEditors.SimpleButton
    Public WithEvents SimpleButtonOk As DevExpress.XtraEditors.SimpleButton
    Public WithEvents CheckEditSendSMS As DevExpress.XtraEditors.CheckEdit
    Public WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents DropDownButtonLinkedAppointments As DevExpress.XtraEditors.DropDownButton
    Public WithEvents PopupMenuButton As DevExpress.XtraBars.PopupMenu
    Public WithEvents DropDownButtonActions As DevExpress.XtraEditors.DropDownButton
    Public WithEvents PopupMenuActions As DevExpress.XtraBars.PopupMenu
    Public WithEvents TextEditCreatedBy As DevExpress.XtraEditors.TextEdit
    Public WithEvents ImageComboBoxEditLabels As DevExpress.XtraEditors.ImageComboBoxEdit
    Public WithEvents ListViewAnimals As System.Windows.Forms.ListView
    Public WithEvents PopupContainerEditAnimal As DevExpress.XtraEditors.PopupContainerEdit
    Public WithEvents SimpleButtonPopupCancel As DevExpress.XtraEditors.SimpleButton
    Public WithEvents SimpleButtonPopupOK As DevExpress.XtraEditors.SimpleButton
    Public WithEvents ImageCollectionMain As DevExpress.Utils.ImageCollection
    ''' <summary>
    ''' These customer lookup and layout fields are Friend rather than Public, so they are reachable
    ''' only within the same assembly.
    ''' </summary>
    Friend WithEvents SearchableLookUpEditCustomer As Torritix.Controls.MultiColumnGridLookupEditBase.SearchableGridLookUpEdit
    Friend WithEvents SearchableGridViewCustomer As Torritix.Controls.SearchableGridView
    Friend WithEvents LayoutControlItemCustomer As DevExpress.XtraLayout.LayoutControlItem
    Public WithEvents PanelButtons As System.Windows.Forms.Panel
    Public WithEvents LayoutControlItemButtonPanel As DevExpress.XtraLayout.LayoutControlItem
    Public WithEvents ComboBoxEditVisitAddress As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItemVisitAddress As DevExpress.XtraLayout.LayoutControlItem
    Public WithEvents CheckEditFreeTextAppointment As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItemFreeTextAppointment As DevExpress.XtraLayout.LayoutControlItem
    Public WithEvents ToolTipController As DevExpress.Utils.ToolTipController
    Public WithEvents TextEditVisitRegistered As DevExpress.XtraEditors.TextEdit
    Public WithEvents TextEditLastEditedBy As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItemLastEditedBy As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemVisitRegistered As DevExpress.XtraLayout.LayoutControlItem
    Public WithEvents SimpleButtonSendSMS As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem

#Region "Constants"

    ''' <summary>
    ''' Being nullable, Nothing can mark "no stored appointment id" separately from an id of 0.
    ''' </summary>
    Private m_AppointmentID As Integer?
    ''' <summary>
    ''' Declared WithEvents so the form can handle events this sender raises; assigning a new
    ''' instance unhooks the old one's handlers automatically.
    ''' </summary>
    Private WithEvents m_SmsService As SendSms

    ''' <summary>
    ''' Also WithEvents, so events from whichever handler instance is assigned here reach Handles
    ''' clauses in this form.
    ''' </summary>
    Private WithEvents m_CustomerAndAnimalSearchHandler As CustomerAndAnimalSearchHandler

#End Region

#Region "Fields"

    Private control As SchedulerControl
    Private apt As Appointment

    ''' <summary>
    ''' Dim at class level declares a Private field. It starts at 0 for every new form.
    ''' </summary>
    Dim suspendUpdateCount As Integer
    Dim LinkedAppointmentsCollection As ResourceIdCollection

    Private controller As MyAppointmentFormController

#End Region

#Region "Properties"

    ''' <summary>
    ''' These are plain public fields, not properties, so assigning them runs no code and raises no
    ''' notification.
    ''' </summary>
    Public EmployeeRosterAppointmentStorage As SchedulerStorage
    Private m_Context As TorriTixDataContext

    ''' <summary>
    ''' Unlike m_AppointmentID, these are non-nullable and default to 0, so 0 is the only "not set"
    ''' value they can hold.
    ''' </summary>
    Public AnimalId As Integer
    Public JournalId As Integer

#End Region


End Class
