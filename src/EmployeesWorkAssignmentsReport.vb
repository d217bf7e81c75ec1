' Builds a two-table DataSet of hours that selected employees spent per roster function and per
' day, for a report. GetEmployeeWorkAssignment sets up a scheduler storage, and PopulateDataSource
' loads roster appointments into it, creates the Employees and Functions tables, fills hour cells
' with HoursWithinDay, totals them and links the two tables on EmployeeID. The group flag picks
' the layout: either one detail row per employee and function with a column per date, or one row
' per employee and date with a column per function. Both tables are added by name to the
' instance's DataSet, so a second call on the same instance fails on the duplicate table name and
' returns an empty DataSet.
Imports DevExpress.XtraScheduler
Imports Torritix.Common
Imports System.Linq
Imports System.Text
Imports DevExpress.XtraScheduler.Reporting
Imports Torritix.Data
Imports System.Xml

Public Class EmployeesWorkAssignmentsReport : Implements IDisposable

#Region "   Consts "

	Private m_WorkAssignement As New DataSet
	Private m_EmployeesDatatable As New DataTable
	Private m_FunctionsDatatable As New DataTable
	Private m_StartDate As Date
	Private m_EndDate As Date
	''' <summary>
	''' The selected function list shapes rows only when not grouping by function; the grouped
	''' layout uses every function in the database instead.
	''' </summary>
	Private m_SelectedEmployeeList As List(Of tbl_RosterEmployee)
	Private m_SelectedFunctionList As List(Of tbl_RosterFunction)
	''' <summary>
	''' Must be set before CreateDataSource runs, because it decides the second column of the
	''' Functions table.
	''' </summary>
	Private m_GroupByFunction As Boolean
#End Region

	Sub New(pStartDate As Date, pEndDate As Date, pSelectedEmployeeList As List(Of tbl_RosterEmployee), pSelectedFunctionList As List(Of tbl_RosterFunction))
		m_StartDate = pStartDate
		m_EndDate = pEndDate
		m_SelectedEmployeeList = pSelectedEmployeeList
		m_SelectedFunctionList = pSelectedFunctionList
	End Sub

#Region "   DataSource Methods "

	''' <summary>
	''' Public funtion Get Data for the selected employees
	''' </summary>
	''' <param name="pGroupByFunction"></param>
	''' <returns></returns>
	Public Function GetEmployeeWorkAssignment(pGroupByFunction As Boolean) As DataSet
		m_GroupByFunction = pGroupByFunction
		Dim RosterSchedulerStorage As New SchedulerStorage
		' Resource sharing lets one appointment belong to several employees; the fill loops read
		' them back through ResourceIds.
		RosterSchedulerStorage.Appointments.ResourceSharing = True
		RosterSchedulerStorage.Appointments.Mappings.AllDay = "col_AllDay"
		RosterSchedulerStorage.Appointments.Mappings.Description = "col_Description"
		RosterSchedulerStorage.Appointments.Mappings.End = "col_EndDate"
		RosterSchedulerStorage.Appointments.Mappings.Label = "col_Label"
		RosterSchedulerStorage.Appointments.Mappings.Location = "col_Location"
		RosterSchedulerStorage.Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
		RosterSchedulerStorage.Appointments.Mappings.ReminderInfo = "col_ReminderInfo"
		RosterSchedulerStorage.Appointments.Mappings.ResourceId = "col_EmployeeID"
		RosterSchedulerStorage.Appointments.Mappings.Start = "col_StartDate"
		RosterSchedulerStorage.Appointments.Mappings.Status = "col_Status"
		RosterSchedulerStorage.Appointments.Mappings.Subject = "col_Subject"
		RosterSchedulerStorage.Appointments.Mappings.Type = "col_Type"
		RosterSchedulerStorage.Appointments.CustomFieldMappings.Clear()
		' The col_FunctionID field holds XML of function IDs, parsed later by
		' ResourceXMLDeserializeToList to match appointments to functions.
		RosterSchedulerStorage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("col_FunctionID", "col_FunctionID"))

		RosterSchedulerStorage.Resources.Mappings.Id = "col_ID"
		RosterSchedulerStorage.Resources.Mappings.Caption = "FullName"
		Try
			Return PopulateDataSource(RosterSchedulerStorage)
		Finally
			' The storage is disposed once the DataSet is built; the returned tables hold computed
			' hour values only.
			RosterSchedulerStorage.Dispose()
		End Try
	End Function

	Private Function PopulateDataSource(pRosterStorage As SchedulerStorage) As DataSet
		Dim RosterCustomScheduledList As New DBAppointmentList
		Dim RosterTypes As New List(Of AppointmentTypes)
		Try
			Using context As New TorriTixDataContext
				context.ObjectTrackingEnabled = False
				' Every appointment of this type is loaded regardless of date; the per-day
				' GetAppointments calls below narrow them to the report range.
				RosterCustomScheduledList.AddRange(Data.SchedulerService.Instance.GetAppointmentsByTypeReadOnly(AppointmentTypes.Rooster).ToArray)
				pRosterStorage.Appointments.DataSource = RosterCustomScheduledList
				pRosterStorage.Resources.DataSource = context.tbl_RosterEmployees
				CreateDataSource()
				' The query is deferred and is enumerated again for each employee and date in the
				' grouped branch, which works only while the context is open.
				Dim RosterFunctionLst As IQueryable(Of Data.tbl_RosterFunction) = From f In context.tbl_RosterFunctions Select f
				Dim CurrDate As Date
				If Not m_GroupByFunction Then
					CurrDate = m_StartDate
					Do Until CurrDate > m_EndDate
						' Columns are named by the current culture's short date string, and the
						' same string later addresses the cell, so both must be built from the
						' same date.
						m_FunctionsDatatable.Columns.Add(New DataColumn(CurrDate.ToShortDateString, Type.GetType("System.Decimal")))
						m_EmployeesDatatable.Columns.Add(New DataColumn(CurrDate.ToShortDateString, Type.GetType("System.Decimal")))
						CurrDate = CurrDate.AddDays(1)
					Loop
					' Only the Functions table gets a SUM column; CalculateSumByRow fills it.
					m_FunctionsDatatable.Columns.Add(New DataColumn("SUM", Type.GetType("System.Decimal")))
					For Each CurrEmployee In m_SelectedEmployeeList
						Dim CurrEmployeeId = CurrEmployee.col_ID
						Dim NewRow = m_EmployeesDatatable.NewRow
						NewRow("EmployeeID") = CurrEmployeeId
						NewRow("FullName") = CurrEmployee.FullName
						m_EmployeesDatatable.Rows.Add(NewRow)
						Dim InfoRow As DataRow
						For Each CurrFunction In m_SelectedFunctionList
							InfoRow = m_FunctionsDatatable.NewRow
							InfoRow("EmployeeID") = CurrEmployee.col_ID
							InfoRow("Function") = CurrFunction.col_Name
							m_FunctionsDatatable.Rows.Add(InfoRow)
							CurrDate = m_StartDate
							Do Until CurrDate > m_EndDate
								' Only the part of the appointment inside this day is added, so an
								' overnight shift is split between the days it touches.
								For Each CurrAppointment In pRosterStorage.GetAppointments(CurrDate, CurrDate.AddDays(1), False).Where(Function(a As Appointment) a.ResourceIds.ToArray.Contains(CurrEmployeeId)).Select(Function(a) a)
									If ResourceXMLDeserializeToList(CurrAppointment.CustomFields("col_FunctionID").ToString).Contains(CurrFunction.col_ID) Then
										' A cell stays DBNull until its first matching
										' appointment, so the first hit sets it and later ones
										' add. Example: shifts of 3 and 2.5 hours on one day give
										' 5.5.
										If Not IsDBNull(InfoRow(CurrDate.ToShortDateString)) Then
											InfoRow(CurrDate.ToShortDateString) = CDbl(InfoRow(CurrDate.ToShortDateString)) + HoursWithinDay(CurrAppointment, CurrDate)
										Else
											InfoRow(CurrDate.ToShortDateString) = HoursWithinDay(CurrAppointment, CurrDate)
										End If
									End If
								Next
								CurrDate = CurrDate.AddDays(1)
							Loop
						Next
					Next
				Else
					For Each CurrFunction In RosterFunctionLst
						m_FunctionsDatatable.Columns.Add(New DataColumn(CurrFunction.col_Name, Type.GetType("System.Decimal")))
						m_EmployeesDatatable.Columns.Add(New DataColumn(CurrFunction.col_Name, Type.GetType("System.Decimal")))
					Next
					m_FunctionsDatatable.Columns.Add(New DataColumn("SUM", Type.GetType("System.Decimal")))
					For Each CurrEmployee In m_SelectedEmployeeList
						Dim CurrEmployeeId = CurrEmployee.col_ID
						Dim NewRow = m_EmployeesDatatable.NewRow
						NewRow("EmployeeID") = CurrEmployeeId
						NewRow("FullName") = CurrEmployee.FullName
						m_EmployeesDatatable.Rows.Add(NewRow)
						Dim InfoRow As DataRow
						CurrDate = m_StartDate
						Do Until CurrDate > m_EndDate
							InfoRow = m_FunctionsDatatable.NewRow
							InfoRow("EmployeeID") = CurrEmployee.col_ID
							InfoRow("Date") = CurrDate.ToShortDateString
							For Each CurrFunction In RosterFunctionLst
								For Each CurrAppointment In pRosterStorage.GetAppointments(CurrDate, CurrDate.AddDays(1), False).Where(Function(a As Appointment) a.ResourceIds.ToArray.Contains(CurrEmployeeId)).Select(Function(a) a)
									If ResourceXMLDeserializeToList(CurrAppointment.CustomFields("col_FunctionID").ToString).Contains(CurrFunction.col_ID) Then
										If Not IsDBNull(InfoRow(CurrFunction.col_Name)) Then
											InfoRow(CurrFunction.col_Name) = CDbl(InfoRow(CurrFunction.col_Name)) + HoursWithinDay(CurrAppointment, CurrDate)
										Else
											InfoRow(CurrFunction.col_Name) = HoursWithinDay(CurrAppointment, CurrDate)
										End If
									End If
								Next
							Next
							CurrDate = CurrDate.AddDays(1)
							' The row is added only after all functions for the date are filled;
							' the date increment before it does not affect this row.
							m_FunctionsDatatable.Rows.Add(InfoRow)
						Loop
					Next
				End If

				CalculateSumForMainGrid()
				CalculateSumByRow()
				' Hidden mapping keeps the key for the relation while consumers that honour
				' ColumnMapping, such as XML output, leave it out.
				m_WorkAssignement.Tables("Employees").Columns("EmployeeID").ColumnMapping = MappingType.Hidden
				m_WorkAssignement.Tables("Functions").Columns("EmployeeID").ColumnMapping = MappingType.Hidden
				' The relation needs every Functions EmployeeID to exist in Employees; this holds
				' because each employee's parent row is added before its detail rows.
				m_WorkAssignement.Relations.Add("Work Assignment", m_WorkAssignement.Tables("Employees").Columns("EmployeeID"), m_WorkAssignement.Tables("Functions").Columns("EmployeeID"))
				Return m_WorkAssignement
			End Using
		Catch ex As Exception
			' Any failure, including a duplicate employee hitting the primary key, yields an empty
			' DataSet instead of an exception.
			Return New DataSet

		End Try
	End Function

	''' <summary>
	''' Private sub calculate the SUM for the employee Workassignment for the main grid 
	''' </summary>
	Private Sub CalculateSumForMainGrid()
		' For each employee row and each hour column, Compute sums that column over the employee's
		' Functions rows; an employee with no hours in a column gets DBNull.
		For Each InfoRow In m_EmployeesDatatable.Rows
			For Each column In m_EmployeesDatatable.Columns
				If CType(column, DataColumn).ColumnName <> "EmployeeID" And CType(column, DataColumn).ColumnName <> "FullName" Then
					Dim expr As String = "SUM([" & CType(column, DataColumn).ColumnName & "])"
					' EmployeeID columns are untyped (String), so the ID is quoted to compare as
					' text.
					Dim filter As String = "EmployeeID='" & CType(InfoRow, DataRow).Item("EmployeeID").ToString & "'"
					CType(InfoRow, DataRow).Item(CType(column, DataColumn).ColumnName) = m_FunctionsDatatable.Compute(expr, filter)
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Private sub calculate the SUM for the employee Workassignment by row
	''' </summary>
	Private Sub CalculateSumByRow()
		' Adds every Decimal column of a detail row into SUM. SUM is itself Decimal but still
		' DBNull here, so it adds nothing. Example: 2 and 6 hours give SUM 8.
		For Each r As DataRow In m_FunctionsDatatable.Rows.Cast(Of DataRow)()
			Dim sum As Decimal = 0.0
			For Each c As DataColumn In m_FunctionsDatatable.Columns.Cast(Of DataColumn)()
				If c.DataType Is Type.GetType("System.Decimal") Then
					If Not IsDBNull(r(c)) Then sum += System.Convert.ToDecimal(r(c))
				End If
			Next
			r("SUM") = sum
			sum = Nothing
		Next
	End Sub

	''' <summary>
	''' Private sub creates the employee workassignment datasource
	''' </summary>
	Private Sub CreateDataSource()
		' Clear empties the rows of the current tables; new tables are then created and added to
		' the DataSet under the same names.
		m_EmployeesDatatable.Clear()
		m_FunctionsDatatable.Clear()
		m_EmployeesDatatable.Clear()
		m_EmployeesDatatable = m_WorkAssignement.Tables.Add("Employees")
		Dim EmployeeIDColumn As DataColumn = m_EmployeesDatatable.Columns.Add("EmployeeID")
		Dim EmployeeFullNameColumn As DataColumn = m_EmployeesDatatable.Columns.Add("FullName")
		' A primary key on EmployeeID makes a repeated employee in the selection throw when its
		' row is added.
		m_EmployeesDatatable.PrimaryKey = New DataColumn() {EmployeeIDColumn}
		m_FunctionsDatatable = m_WorkAssignement.Tables.Add("Functions")
		' The second key column is Date when grouping by function and Function otherwise; both are
		' strings, so row sums skip them.
		If m_GroupByFunction Then
			Dim EmployeeIDColumn2 As DataColumn = m_FunctionsDatatable.Columns.Add("EmployeeID")
			Dim EmployeeFunctionColumn As DataColumn = m_FunctionsDatatable.Columns.Add("Date")
		Else
			Dim EmployeeIDColumn2 As DataColumn = m_FunctionsDatatable.Columns.Add("EmployeeID")
			Dim EmployeeFunctionColumn As DataColumn = m_FunctionsDatatable.Columns.Add("Function")
		End If
	End Sub

	''' <summary>
	''' Public funtion deserializes the custom field and convert to a list of integers
	''' </summary>
	''' <param name="pCustomField"></param>
	''' <returns></returns>
	Public Shared Function ResourceXMLDeserializeToList(pCustomField As String) As List(Of Integer)
		' Returns the Value attribute of every ResourceId element as an integer. Example:
		' <ResourceIds><ResourceId Value="3"/><ResourceId Value="7"/></ResourceIds> gives {3, 7}.
		' Nothing or an empty string gives an empty list; a non-numeric Value makes CInt throw.
		Dim ResourceIDs As New List(Of Integer)

		Dim xmlDoc As New XmlDocument()
		' With no resolver, the parser fetches no external entities or DTDs referenced by the XML.
		xmlDoc.XmlResolver = Nothing
		If pCustomField IsNot Nothing AndAlso pCustomField <> String.Empty Then
			xmlDoc.LoadXml(pCustomField)
			Dim nodes As XmlNodeList = xmlDoc.GetElementsByTagName("ResourceId")
			For Each currNode As XmlNode In nodes
				Dim attributes As XmlAttributeCollection = currNode.Attributes
				If attributes("Value") IsNot Nothing Then
					ResourceIDs.Add(CInt(attributes("Value").Value))
				End If
			Next
		End If
		Return ResourceIDs
	End Function

	''' <summary>
	''' This private function converts list to an string
	''' </summary>
	''' <param name = "list" > List Of Integer</param>
	''' <returns></returns>
	Private Function ListToString(list As List(Of Integer)) As String
		' Each ID is prefixed with a comma, so {1, 2} becomes ",1,2" and an empty list becomes an
		' empty string.
		Dim sb As New StringBuilder()
		For Each id As Integer In list
			sb.Append("," + id.ToString())
		Next id
		Return sb.ToString()
	End Function

	''' <summary>
	''' This private method converts the array to string
	''' </summary>
	''' <param name="list">Array of Integer</param>
	''' <returns></returns>
	Private Function ArrayToString(list As Array) As String
		' Same format as ListToString; every element must convert to Integer or the loop throws.
		Dim sb As New StringBuilder()
		For Each id As Integer In list
			sb.Append("," + id.ToString())
		Next id
		Return sb.ToString()
	End Function

	''' <summary>
	''' Private function returns the hours of the appointment that fall inside the given day
	''' </summary>
	Private Function HoursWithinDay(pAppointment As Appointment, pDay As Date) As Double
		' The appointment is clipped to midnight-to-midnight of the given day. Example: 22:00 to
		' 06:00 gives 2 hours on the first day and 6 on the next.
		Dim DayEnd As Date = pDay.AddDays(1)
		Dim StartTime As Date = If(pAppointment.Start > pDay, pAppointment.Start, pDay)
		Dim EndTime As Date = If(pAppointment.End < DayEnd, pAppointment.End, DayEnd)
		' An appointment outside the day clips to an empty or negative span and counts as zero.
		If EndTime <= StartTime Then Return 0
		Return (EndTime - StartTime).TotalHours
	End Function

#End Region

#Region "IDisposable Support"
	Private disposedValue As Boolean ' To detect redundant calls

	' IDisposable
	Protected Overridable Sub Dispose(disposing As Boolean)
		' Managed tables and the DataSet are disposed only on the first explicit Dispose call; the
		' flag makes repeat calls do nothing.
		If Not Me.disposedValue Then
			If disposing Then
				Me.m_WorkAssignement.Dispose()
				Me.m_FunctionsDatatable.Dispose()
				Me.m_EmployeesDatatable.Dispose()
			End If
		End If
		Me.disposedValue = True
	End Sub

	' This code added by Visual Basic to correctly implement the disposable pattern.
	Public Sub Dispose() Implements IDisposable.Dispose
		' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
		Dispose(True)
		' Suppresses finalization because cleanup has already run.
		GC.SuppressFinalize(Me)
	End Sub
#End Region
End Class
