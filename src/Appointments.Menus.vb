Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Drawing
Imports Torritix.AppConfig
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Resources
Imports Torritix.Data
Imports Torritix.Journal

Partial Public Class Appointments
    Inherits BaseForm

    ''' <summary>
    ''' Shows only the resource of the header, like the list of resources does; on the header of the
    ''' only resource shown, shows all again.
    ''' </summary>
    Private Sub FilterResourceHeader(ByVal hitInfo As SchedulerHitInfo)
        ' Returns without change unless the click was on a resource header that carries a
        ' resource.
        If hitInfo Is Nothing OrElse hitInfo.HitTest <> SchedulerHitTest.ResourceHeader OrElse hitInfo.ViewInfo.Resource Is Nothing Then Return

        ' Items are matched by comparing the string forms of the item value and the resource id.
        ' If several items match, the last one wins, and -1 means no match.
        Dim vIndex As Integer = -1
        For i As Integer = 0 To ResourcesCheckedListBoxControl1.Items.Count - 1
            If ResourcesCheckedListBoxControl1.Items(i).Value.ToString = hitInfo.ViewInfo.Resource.Id.ToString Then vIndex = i
        Next
        ' A resource that is not in the checklist leaves the filter unchanged.
        If vIndex < 0 Then Return

        Try
            ' Both controls are put into update mode so that the check changes apply in one
            ' redraw. Finally ends the updates in reverse order, even if checking throws.
            SchedulerControl1.BeginUpdate()
            ResourcesCheckedListBoxControl1.BeginUpdate()
            ' This acts as a toggle. If only this resource's item is checked, every item is
            ' checked again. Otherwise all items are cleared and only this item is checked.
            If ResourcesCheckedListBoxControl1.CheckedItems.Count = 1 AndAlso ResourcesCheckedListBoxControl1.Items(vIndex).CheckState = CheckState.Checked Then
                ResourcesCheckedListBoxControl1.CheckAll()
            Else
                ResourcesCheckedListBoxControl1.UnCheckAll()
                ResourcesCheckedListBoxControl1.SetItemCheckState(vIndex, CheckState.Checked)
            End If
        Finally
            ResourcesCheckedListBoxControl1.EndUpdate()
            SchedulerControl1.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Customer labels in the label submenu, the actions of a customer appointment (print, SMS,
    ''' medical record or visit, bills, disease history) and the resource filter on a header.
    ''' </summary>
    Private Sub SchedulerControl1_PopupMenuShowing(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PopupMenuShowingEventArgs) Handles SchedulerControl1.PopupMenuShowing
        Dim vMenu As DXSubMenuItem = CType(e.Menu, DXSubMenuItem)
        ' Hit info comes from the current mouse position converted to scheduler coordinates, not
        ' from the event arguments.
        Dim hitInfo As SchedulerHitInfo = SchedulerControl1.ActiveView.ViewInfo.CalcHitInfo(SchedulerControl1.PointToClient(Control.MousePosition), True)

        If hitInfo.HitTest = SchedulerHitTest.ResourceHeader Then
            ' The hit info travels in Tag to the menu item's handler. This item is added for any
            ' menu shown over a resource header.
            vMenu.Items.Add(New DXMenuItem("Show only this resource / show all", AddressOf FilterHeaderByResource) With {.Tag = hitInfo, .BeginGroup = True})
        End If

        ' Everything below applies only to the appointment menu.
        If e.Menu.Id <> SchedulerMenuItemId.AppointmentMenu Then Return

        Dim vLabelMenu As DXSubMenuItem = CType(e.Menu.GetPopupMenuById(SchedulerMenuItemId.LabelSubMenu), DXSubMenuItem)
        If vLabelMenu IsNot Nothing Then
            ' The built-in label items are replaced. The empty label comes first, so "remove
            ' label" heads the list ahead of the customer labels.
            vLabelMenu.Items.Clear()
            vLabelMenu.Caption = My.Resources.LabelMenuItem
            Dim vLabels As New List(Of tbl_RosterLabel) From {LabelHandler.CreateEmptyLabel()}
            vLabels.AddRange(LabelHandler.GetCustomLabels(Enumerators.LabelType.Customer))
            For Each vLabel As tbl_RosterLabel In vLabels
                ' A label id of zero or null gets the remove caption instead of a display name.
                Dim vCaption As String = If(vLabel.col_LabelID.GetValueOrDefault = 0, My.Resources.RemoveLabel, vLabel.col_DisplayName)
                vLabelMenu.Items.Add(New DXMenuItem(vCaption, AddressOf ChangeAppointmentLabel, LabelHandler.GetLabelImage(vLabel)) With {.Tag = vLabel})
            Next
        End If

        ' Only the first selected appointment decides which items appear.
        If SchedulerControl1.SelectedAppointments.Count = 0 Then Return
        Dim apt As Appointment = SchedulerControl1.SelectedAppointments(0)
        ' The actions need a client appointment that has animal data.
        If CInt(apt.CustomFields("AppointmentTypeID")) <> AppointmentTypes.Client_Appointments OrElse apt.CustomFields("AnimalID") Is Nothing Then Return

        vMenu.Items.Add(New DXMenuItem(My.Resources.PrintConfirmation, AddressOf PrintConfirmation) With {.BeginGroup = True})
        If SubscribesToSMSService() Then vMenu.Items.Add(New DXMenuItem("Send SMS", AddressOf SendSMS))

        ' RegisterVisit registers every animal of the selected appointments, so it is offered once.
        Dim vVisits As List(Of tbl_AppointmentVisit) = Utility.AnimalXMLDeserializeToAppointmentVisit(apt.CustomFields("AnimalID").ToString, CInt(apt.CustomFields("ID")))
        ' Registration is offered when any visit has a null or non-positive journal id and quick
        ' registration is off.
        If vVisits.Any(Function(v) v.col_JournalID.GetValueOrDefault <= 0) AndAlso Not Settings.Clinic.IsUsingQuickJournalRegistration Then
            vMenu.Items.Add(New DXMenuItem(GlossaryRes.RegisterVisit, AddressOf RegisterVisit))
        End If

        For Each vVisit As tbl_AppointmentVisit In vVisits
            ' The animal name is appended only when the appointment has several animals, for
            ' example "Bill 12 (name)". A single animal gets no suffix.
            Dim vAnimal As String = If(vVisits.Count > 1, " (" & AppointmentService.GetAnimal(vVisit.col_AnimalID).col_Name & ")", String.Empty)
            ' A visit with a journal gets the view item plus one item per related bill. Without a
            ' journal, it gets quick registration only if that setting is on.
            If vVisit.col_JournalID.GetValueOrDefault > 0 Then
                vMenu.Items.Add(New DXMenuItem(StringsRes.ViewJournal & vAnimal, AddressOf OpenJournal) With {.Tag = vVisit})
                For Each vBill As BillInfo In AppointmentService.GetRelatedBills(vVisit.col_JournalID.Value)
                    vMenu.Items.Add(New DXMenuItem("Bill " & vBill.BillNo & vAnimal, AddressOf ViewBill) With {.Tag = vBill})
                Next
            ElseIf Settings.Clinic.IsUsingQuickJournalRegistration Then
                vMenu.Items.Add(New DXMenuItem(GlossaryRes.QuickJournalRegistration & vAnimal, AddressOf QuickJournalRegister) With {.Tag = vVisit})
            End If
            ' Disease history is offered for every visit, with or without a journal.
            vMenu.Items.Add(New DXMenuItem(My.Resources.DiseaseHistory & vAnimal, AddressOf ViewJournalHistory) With {.Tag = vVisit})
        Next
    End Sub

End Class
