' Builds a per-employee hours summary for a date range from the roster scheduler data.
' GetEmployeeTotalHours loads appointments of four type values into separate DevExpress
' SchedulerStorage instances and binds their resources to roster tables of one open data context.
' For each employee of the chosen departments it then sums the lengths of that employee's
' appointments in three of the storages. A fourth figure comes from appointments booked against
' the employee's functions rather than the employee. Results come back as EmployeeWitTotalHours
' rows, one per employee, in the order the repository yields the employees.
Imports DevExpress.XtraScheduler
Imports System.Text
Imports Torritix.Common
Imports System.Data.Linq.SqlClient
Imports Torritix.Data


''' <summary>
''' The class holds no state: every call builds its own storages and data context, so nothing
''' carries over between calls.
''' </summary>
Public Class EmployeesTotalHoursReport



    ''' <summary>
    ''' pStartDate and pEndDate go straight to each storage's GetAppointments call. pDepartmentsList
    ''' is passed only to GetEmployeesByDepartmentList, so if no employees come back the result is
    ''' an empty list rather than Nothing.
    ''' </summary>
    Public Function GetEmployeeTotalHours(pStartDate As Date, pEndDate As Date, pDepartmentsList As List(Of Integer)) As List(Of EmployeeWitTotalHours)

        Dim newList As New List(Of EmployeeWitTotalHours)


        ' The four storages differ only in the appointment type they are fed and their resource
        ' source. Their appointment mappings are identical, with ResourceId on col_EmployeeID, so
        ' a change to the appointment columns must be repeated in all four blocks. ResourceSharing
        ' lets one appointment carry several resource IDs, which is why the matching below tests
        ' ResourceIds with Contains instead of comparing a single ID.
        Dim CustomerStorage As New SchedulerStorage
        CustomerStorage.Appointments.ResourceSharing = True
        CustomerStorage.Appointments.Mappings.AllDay = "col_AllDay"
        CustomerStorage.Appointments.Mappings.Description = "col_Description"
        CustomerStorage.Appointments.Mappings.End = "col_EndDate"
        CustomerStorage.Appointments.Mappings.Label = "col_Label"
        CustomerStorage.Appointments.Mappings.Location = "col_Location"
        CustomerStorage.Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
        CustomerStorage.Appointments.Mappings.ReminderInfo = "col_ReminderInfo"
        CustomerStorage.Appointments.Mappings.ResourceId = "col_EmployeeID"
        CustomerStorage.Appointments.Mappings.Start = "col_StartDate"
        CustomerStorage.Appointments.Mappings.Status = "col_Status"
        CustomerStorage.Appointments.Mappings.Subject = "col_Subject"
        CustomerStorage.Appointments.Mappings.Type = "col_Type"
        CustomerStorage.Resources.Mappings.Id = "col_ID"
        CustomerStorage.Resources.Mappings.Caption = "FullName"
        CustomerStorage.Resources.Mappings.Image = "col_Image"


        Dim InternalWorkStorage As New SchedulerStorage
        InternalWorkStorage.Appointments.ResourceSharing = True
        InternalWorkStorage.Appointments.Mappings.AllDay = "col_AllDay"
        InternalWorkStorage.Appointments.Mappings.Description = "col_Description"
        InternalWorkStorage.Appointments.Mappings.End = "col_EndDate"
        InternalWorkStorage.Appointments.Mappings.Label = "col_Label"
        InternalWorkStorage.Appointments.Mappings.Location = "col_Location"
        InternalWorkStorage.Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
        InternalWorkStorage.Appointments.Mappings.ReminderInfo = "col_ReminderInfo"
        InternalWorkStorage.Appointments.Mappings.ResourceId = "col_EmployeeID"
        InternalWorkStorage.Appointments.Mappings.Start = "col_StartDate"
        InternalWorkStorage.Appointments.Mappings.Status = "col_Status"
        InternalWorkStorage.Appointments.Mappings.Subject = "col_Subject"
        InternalWorkStorage.Appointments.Mappings.Type = "col_Type"
        InternalWorkStorage.Resources.Mappings.Id = "col_ID"
        InternalWorkStorage.Resources.Mappings.Caption = "FullName"
        InternalWorkStorage.Resources.Mappings.Image = "col_Image"


        ' Resources here come from tbl_RosterFunctions, with the caption mapped to col_FunctionID
        ' and no image mapping. Appointments in this storage are matched against function IDs, not
        ' employee IDs.
        Dim FunctionsStorage As New SchedulerStorage
        FunctionsStorage.Appointments.ResourceSharing = True
        FunctionsStorage.Appointments.Mappings.AllDay = "col_AllDay"
        FunctionsStorage.Appointments.Mappings.Description = "col_Description"
        FunctionsStorage.Appointments.Mappings.End = "col_EndDate"
        FunctionsStorage.Appointments.Mappings.Label = "col_Label"
        FunctionsStorage.Appointments.Mappings.Location = "col_Location"
        FunctionsStorage.Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
        FunctionsStorage.Appointments.Mappings.ReminderInfo = "col_ReminderInfo"
        FunctionsStorage.Appointments.Mappings.ResourceId = "col_EmployeeID"
        FunctionsStorage.Appointments.Mappings.Start = "col_StartDate"
        FunctionsStorage.Appointments.Mappings.Status = "col_Status"
        FunctionsStorage.Appointments.Mappings.Subject = "col_Subject"
        FunctionsStorage.Appointments.Mappings.Type = "col_Type"
        FunctionsStorage.Resources.Mappings.Id = "col_ID"
        FunctionsStorage.Resources.Mappings.Caption = "col_FunctionID"

        Dim ChangeOfTaskStorage As New SchedulerStorage
        ChangeOfTaskStorage.Appointments.ResourceSharing = True
        ChangeOfTaskStorage.Appointments.Mappings.AllDay = "col_AllDay"
        ChangeOfTaskStorage.Appointments.Mappings.Description = "col_Description"
        ChangeOfTaskStorage.Appointments.Mappings.End = "col_EndDate"
        ChangeOfTaskStorage.Appointments.Mappings.Label = "col_Label"
        ChangeOfTaskStorage.Appointments.Mappings.Location = "col_Location"
        ChangeOfTaskStorage.Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
        ChangeOfTaskStorage.Appointments.Mappings.ReminderInfo = "col_ReminderInfo"
        ChangeOfTaskStorage.Appointments.Mappings.ResourceId = "col_EmployeeID"
        ChangeOfTaskStorage.Appointments.Mappings.Start = "col_StartDate"
        ChangeOfTaskStorage.Appointments.Mappings.Status = "col_Status"
        ChangeOfTaskStorage.Appointments.Mappings.Subject = "col_Subject"
        ChangeOfTaskStorage.Appointments.Mappings.Type = "col_Type"
        ChangeOfTaskStorage.Resources.Mappings.Id = "col_ID"
        ChangeOfTaskStorage.Resources.Mappings.Caption = "FullName"
        ChangeOfTaskStorage.Resources.Mappings.Image = "col_Image"

        ' Object tracking is switched off before any query runs, since LINQ to SQL rejects that
        ' change once the context has executed a query. The context must stay open through the
        ' whole employee loop, because the resource data sources are its tables and the employee
        ' and function lookups go through it.
        Using currentContext As New TorriTixDataContext : currentContext.ObjectTrackingEnabled = False

            Dim aList As List(Of Common.DevTypes.AppointmentTypes)

            'CuctomerWork
            Dim tblRosterAppointmentList1 As New DBAppointmentList

            ' The type value is added as an integer and converted to AppointmentTypes. Each
            ' storage gets exactly one type, and the fetched appointments are copied into a
            ' DBAppointmentList that becomes that storage's appointment data source.
            aList = New List(Of Common.DevTypes.AppointmentTypes)
            aList.Add(4)
            tblRosterAppointmentList1.AddRange(Data.SchedulerService.Instance.GetAppointmentsByTypes(aList).ToArray)

            CustomerStorage.Appointments.DataSource = tblRosterAppointmentList1
            CustomerStorage.Resources.DataSource = currentContext.tbl_RosterEmployees


            'InternalWork
            Dim tblRosterAppointmentList As New DBAppointmentList

            aList = New List(Of Common.DevTypes.AppointmentTypes)
            aList.Add(1)

            tblRosterAppointmentList.AddRange(Data.SchedulerService.Instance.GetAppointmentsByTypes(aList).ToArray)

            InternalWorkStorage.Appointments.DataSource = tblRosterAppointmentList
            InternalWorkStorage.Resources.DataSource = currentContext.tbl_RosterEmployees


            'Functions
            Dim tblRosterAppointmentList2 As New DBAppointmentList

            ' Type 5 appointments feed the function storage, so the IDs in their col_EmployeeID
            ' column are compared with function IDs in the inner loop below.
            aList = New List(Of Common.DevTypes.AppointmentTypes)
            aList.Add(5)
            tblRosterAppointmentList2.AddRange(Data.SchedulerService.Instance.GetAppointmentsByTypes(aList).ToArray)

            FunctionsStorage.Appointments.DataSource = tblRosterAppointmentList2
            FunctionsStorage.Resources.DataSource = currentContext.tbl_RosterFunctions

            'Change of task
            Dim tblRosterAppointmentList3 As New DBAppointmentList

            aList = New List(Of Common.DevTypes.AppointmentTypes)
            aList.Add(2)
            tblRosterAppointmentList3.AddRange(Data.SchedulerService.Instance.GetAppointmentsByTypes(aList).ToArray)

            ChangeOfTaskStorage.Appointments.DataSource = tblRosterAppointmentList3
            ChangeOfTaskStorage.Resources.DataSource = currentContext.tbl_RosterEmployees

            ' Each employee yields exactly one row, even when all of its totals are zero.
            For Each employeeElement As Data.tbl_RosterEmployee In currentContext.RosterEmployeeRepository.Instance.GetEmployeesByDepartmentList(pDepartmentsList)

                Dim newRecord As New EmployeeWitTotalHours

                newRecord.Employee = employeeElement.FullName

                Dim customerAppointments As TimeSpan = TimeSpan.Zero
                Dim internalWorkAppointments As TimeSpan = TimeSpan.Zero
                Dim changeOfTaskAppointments As TimeSpan = TimeSpan.Zero

                ' An appointment returned for the range counts if the employee's col_ID is among
                ' its resource IDs. Its length is its own End minus Start, and this code does not
                ' clip it to pStartDate or pEndDate. The Aggregate seed makes an employee with no
                ' matches total TimeSpan.Zero, while two matches of 9:00 to 12:30 total 7:00.
                customerAppointments = CType(CustomerStorage.GetAppointments(pStartDate, pEndDate, False) _
                                             .Where(Function(a) a.ResourceIds.ToArray.Contains(employeeElement.col_ID)) _
                                             .Select(Function(a) a.End - a.Start) _
                                             .Aggregate(TimeSpan.Zero, _
                                                        Function(subtotal, t) subtotal.Add(t)), TimeSpan)


                ' Same per-employee sum, over the storage fed with type 1 appointments.
                internalWorkAppointments = CType(InternalWorkStorage.GetAppointments(pStartDate, pEndDate, False) _
                                             .Where(Function(a) a.ResourceIds.ToArray.Contains(employeeElement.col_ID)) _
                                             .Select(Function(a) a.End - a.Start) _
                                             .Aggregate(TimeSpan.Zero, _
                                                        Function(subtotal, t) subtotal.Add(t)), TimeSpan)


                ' Same per-employee sum, over the storage fed with type 2 appointments.
                changeOfTaskAppointments = CType(ChangeOfTaskStorage.GetAppointments(pStartDate, pEndDate, False) _
                                             .Where(Function(a) a.ResourceIds.ToArray.Contains(employeeElement.col_ID)) _
                                             .Select(Function(a) a.End - a.Start) _
                                             .Aggregate(TimeSpan.Zero, _
                                                      Function(subtotal, t) subtotal.Add(t)), TimeSpan)

                ' Function hours are summed as doubles, with one storage query for each function
                ' of the employee. An appointment shared by two of the employee's functions is
                ' therefore counted once for each of them.
                Dim CustomerHours As Double = 0
                For Each employeeFunctionElement As Data.tbl_RosterFunction In currentContext.RosterEmployeeRepository.Instance.GetEmployeeFunctionsList(employeeElement.col_ID)
                    Dim customerSupportAppointments As TimeSpan = CType(FunctionsStorage.GetAppointments(pStartDate, pEndDate, False) _
                                                                            .Where(Function(a) a.ResourceIds.ToArray.Contains(employeeFunctionElement.col_ID)) _
                                                                            .Select(Function(a) a.End - a.Start) _
                                                                            .Aggregate(TimeSpan.Zero, _
                                                             Function(subtotal, t) subtotal.Add(t)), TimeSpan)

                    CustomerHours += customerSupportAppointments.TotalHours
                Next

                ' Totals map to properties as follows: the type 4 storage fills WorkTimeHours, the
                ' type 1 storage RosterHours, the type 2 storage PrivateHours and the function
                ' storage CustomerHours. TotalHours is fractional, so 90 minutes becomes 1.5.
                newRecord.WorkTimeHours = customerAppointments.TotalHours
                newRecord.RosterHours = internalWorkAppointments.TotalHours
                newRecord.PrivateHours = changeOfTaskAppointments.TotalHours
                newRecord.CustomerHours = CustomerHours

                newList.Add(newRecord)

            Next

        End Using


        ' The list is returned after the context is disposed. The rows hold only strings and
        ' doubles, so nothing in them depends on the context.
        Return newList


    End Function


    ''' <summary>
    ''' Joins the integers with a comma in front of each one, so {3, 7} gives ",3,7" and an empty
    ''' list gives an empty string. The leading comma stays in the result.
    ''' </summary>
    Private Function ListToString(list As List(Of Integer)) As String

        Dim sb As New StringBuilder
        For Each element As Integer In list
            sb.Append("," & element.ToString)
        Next
        Return sb.ToString

    End Function


    ''' <summary>
    ''' Same leading-comma join for an untyped Array. Each element is converted to Integer as it is
    ''' enumerated, so the array has to hold values that convert to Integer.
    ''' </summary>
    Private Function ArrayToString(list As Array) As String

        Dim sb As New StringBuilder
        For Each element As Integer In list
            sb.Append("," & element.ToString)
        Next
        Return sb.ToString

    End Function



    ''' <summary>
    ''' One report row per employee: the employee's FullName and four totals, in fractional hours,
    ''' for the requested range.
    ''' </summary>
    Public Class EmployeeWitTotalHours
        Public Property Employee As String
        Public Property WorkTimeHours As Double
        Public Property RosterHours As Double
        Public Property PrivateHours As Double
        Public Property CustomerHours As Double
    End Class

End Class
