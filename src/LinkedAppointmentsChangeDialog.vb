' Modal dialog that asks how a change should reach linked roster appointments. After the form
' closes, the caller reads DialogResult, the choice property and the list of checked appointments.
' The OK and Cancel buttons only set DialogResult and close the form. The list is rebuilt from the
' checked list box each time it is read.
Imports Torritix.Data
Imports DevExpress.XtraScheduler
Imports System.Windows.Forms


Public Class LinkedAppointmentsChangeDialog
    Inherits Journal.BaseForm

    Private m_Appointment As tbl_RosterAppointment
    Private m_Control As SchedulerControl
    Public ReadOnly Property AffectLinkedAppointmentsChoice() As EnumAffectLinkedAppointments
        Get
            Return m_AffectLinkedAppointmentsChoice
        End Get
    End Property
    Private m_AffectLinkedAppointmentsChoice As EnumAffectLinkedAppointments
    Enum EnumAffectLinkedAppointments
        None = 0
        All = 1
        Selected = 2
    End Enum

    Private m_AffectLinkedAppointmentsList As New List(Of tbl_RosterAppointment)
    Public ReadOnly Property AffectLinkedAppointmentsList() As List(Of tbl_RosterAppointment)
        Get

            ' A new list is built on every read, so it follows the current check states and leaves
            ' lists returned earlier untouched. It is empty when there are no items or none are
            ' checked.
            m_AffectLinkedAppointmentsList = New List(Of tbl_RosterAppointment)
            For intIndex As Integer = 0 To Me.CheckedListBoxControlAffectLinkedAppointments.Items.Count - 1 Step 1
                ' Only fully Checked items count; Unchecked and Indeterminate items are skipped.
                If CheckedListBoxControlAffectLinkedAppointments.Items(intIndex).CheckState = Windows.Forms.CheckState.Checked Then
                    ' Each item's Value must be a tbl_RosterAppointment, or CType throws
                    ' InvalidCastException.
                    m_AffectLinkedAppointmentsList.Add(CType(Me.CheckedListBoxControlAffectLinkedAppointments.Items(intIndex).Value, tbl_RosterAppointment))
                End If
            Next
            Return m_AffectLinkedAppointmentsList
        End Get
    End Property
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' The parameterless constructor leaves the appointment and scheduler fields Nothing.
    ''' </summary>
    Public Sub New(pAppointment As tbl_RosterAppointment, pControl As SchedulerControl)
        InitializeComponent()
        Me.m_Appointment = pAppointment
        Me.m_Control = pControl
    End Sub

    Private Sub RadioGroupAffectLinkedAppointments_EditValueChanged(sender As Object, e As EventArgs) Handles RadioGroupAffectLinkedAppointments.EditValueChanged

    End Sub

    Private Sub PopulateLinkedAppointments(pLinkedAppointments As String)

    End Sub

    Private Sub SimpleButtonCancel_Click(sender As Object, e As EventArgs) Handles SimpleButtonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SimpleButtonOk_Click(sender As Object, e As EventArgs) Handles SimpleButtonOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
