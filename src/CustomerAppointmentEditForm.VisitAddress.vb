Imports Torritix.Data

Partial Public Class CustomerAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    ''' <summary>
    ''' Offers the visit addresses of the chosen resources and shows the first one. A function gives
    ''' its department's address; an employee the department of the function rostered at the start,
    ''' then the departments the employee belongs to.
    ''' </summary>
    Private Sub SetVisitAddress()
        Dim vByEmployee As Boolean = CType(control.FindForm, Appointments).GroupBy = Enumerators.GroupByEnum.Employee
        ComboBoxEditVisitAddress.Properties.Items.Clear()

        For Each vResourceId As Object In AppointmentResourcesEdit1.ResourceIds
            Dim vId As Integer
            If Not Integer.TryParse(Convert.ToString(vResourceId), vId) Then Continue For

            Dim vFunctionId As Integer = If(vByEmployee, GetEmployeeFunctionId(vId), vId)
            Dim vFunction As tbl_RosterFunction = m_Context.tbl_RosterFunctions.SingleOrDefault(Function(f) f.col_ID = vFunctionId)
            Dim vAddresses As New List(Of String)
            If vFunction IsNot Nothing Then vAddresses.Add(GetDepartmentAddress(vFunction.tbl_Department))

            If vByEmployee Then
                Dim vEmployee As tbl_RosterEmployee = m_Context.tbl_RosterEmployees.SingleOrDefault(Function(e) e.col_ID = vId)
                If vEmployee IsNot Nothing Then vAddresses.AddRange(vEmployee.tbl_RosterEmployeeDepartments.Select(Function(d) GetDepartmentAddress(d.tbl_Department)))
            End If

            For Each vAddress As String In vAddresses
                If Not String.IsNullOrEmpty(vAddress) AndAlso Not AddressExist(vAddress) Then ComboBoxEditVisitAddress.Properties.Items.Add(vAddress)
            Next
        Next

        ComboBoxEditVisitAddress.Text = If(ComboBoxEditVisitAddress.Properties.Items.Count > 0, ComboBoxEditVisitAddress.Properties.Items(0).ToString, String.Empty)
    End Sub

End Class
