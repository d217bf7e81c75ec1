Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Tools
Imports Torritix.Data

Public Class RosterFreeTimeCalculatorUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private vSchedulerControl As SchedulerControl
    Private vTimeZoneHelper As TimeZoneHelper
    'non-working time from 06 pm to 09 am of the next day ( should be replace by SchedulerControl.WorkTimeRanges )
    Private vNonWorkingTime As TimeOfDayInterval = _
           New TimeOfDayInterval(TimeSpan.FromHours(18.0), TimeSpan.FromDays(1.0) + TimeSpan.FromHours(9.0))
    Public Event RosterFreeTimeCalculator_Close()
    Friend ReadOnly Property TimeZoneHelper() As TimeZoneHelper
        Get
            Return vTimeZoneHelper
        End Get
    End Property
    Friend Property NonWorkingTime() As TimeOfDayInterval
        Get
            Return vNonWorkingTime
        End Get
        Set(value As TimeOfDayInterval)
            vNonWorkingTime = value
        End Set
    End Property

    Public Sub AttachSchedulerControl(ByVal pSchedulerControl As SchedulerControl)
        vSchedulerControl = pSchedulerControl
        vTimeZoneHelper = New TimeZoneHelper(vSchedulerControl.OptionsBehavior.ClientTimeZoneId)
        ' Initialize page controls.
        '
        DateEditEndDate.DateTime = vSchedulerControl.ActiveView.SelectedInterval.End.AddDays(14)

        LookUpEditResource.Properties.DataSource = vSchedulerControl.Storage.Resources.DataSource
        LookUpEditResource.Properties.DisplayMember = vSchedulerControl.Storage.Resources.Mappings.Caption
        LookUpEditResource.Properties.ValueMember = vSchedulerControl.Storage.Resources.Mappings.Id
        LookUpEditResource.Properties.Columns.Clear()
        Dim xLookUpColumnInfo As New DevExpress.XtraEditors.Controls.LookUpColumnInfo
        If TypeOf LookUpEditResource.Properties.DataSource Is List(Of tbl_RosterFunction) Then
            xLookUpColumnInfo.FieldName = "col_Name"
            xLookUpColumnInfo.Caption = "Function"
        ElseIf TypeOf LookUpEditResource.Properties.DataSource Is List(Of tbl_RosterEmployee) Then
            xLookUpColumnInfo.FieldName = "FullName"
            xLookUpColumnInfo.Caption = "Employee"
        End If
        LookUpEditResource.Properties.Columns.Add(xLookUpColumnInfo)
    End Sub


    Private Sub BeginSearch()
        ' Find a time interval based on the UI parameters.
        ' 
        Dim duration As TimeSpan = CDate(TimeEditDuration.EditValue).TimeOfDay
        Dim searchStartDate As Date = vSchedulerControl.ActiveView.SelectedInterval.End
        Dim searchEndDate As Date = DateEditEndDate.DateTime.Date

        If searchStartDate > searchEndDate Then
            XtraMessageBox.Show("Selected date is greater than End Date.")
            Return
        End If
        SearchForFreeinterval(New TimeInterval(searchStartDate, searchEndDate), duration)
    End Sub


    Private Sub SearchForFreeinterval(ByVal pInterval As TimeInterval, ByVal pDuration As TimeSpan)
        ' Find a time interval with the specified duration.

        Dim freeInterval As TimeInterval = FindInterval(pInterval, pDuration)
        Dim resultText As String

        If Object.Equals(freeInterval, TimeInterval.Empty) Then
            resultText = "Not found"
        Else
            Dim freeIntervalInClientTimeZone As TimeInterval = TimeZoneHelper.ToClientTime(freeInterval)

            ' Show search results.
            '
            resultText = "Free time interval equal to " & freeIntervalInClientTimeZone.Duration.ToString() & _
                " is found! " & ControlChars.CrLf & "It starts on " & freeIntervalInClientTimeZone.Start.Date.ToShortDateString() & _
                " at " & freeIntervalInClientTimeZone.Start.TimeOfDay.ToString() & "."

            ' Select the found time interval in Scheduler views.
            '
            If LookUpEditResource.EditValue Is Nothing Then
                vSchedulerControl.ActiveView.SetSelection(freeIntervalInClientTimeZone, ResourceEmpty.Resource)
            Else
                vSchedulerControl.ActiveView.SetSelection(freeIntervalInClientTimeZone, vSchedulerControl.Storage.Resources _
                    .GetResourceById(LookUpEditResource.EditValue))
            End If
        End If
        EmptySpaceItemSearchResult.Text = resultText
    End Sub
    Private Function FindInterval(ByVal clientInterval As TimeInterval, ByVal duration As TimeSpan) As TimeInterval
        ' Create a FreeTimeCalculator object.
        Dim calculator As New FreeTimeCalculator(vSchedulerControl.Storage)
        AddHandler calculator.IntervalFound, AddressOf OnIntervalFound

        ' Create a time interval used as a bound of the search range.
        Dim interval As TimeInterval = TimeZoneHelper.FromClientTime(clientInterval)

        ' Find a free time interval with the specified interval and duration parameters. 
        If LookUpEditResource.EditValue Is Nothing Then
            Return calculator.FindFreeTimeInterval(interval, duration, True)
        Else
            Return calculator.FindFreeTimeInterval(interval, vSchedulerControl.Storage.Resources _
                    .GetResourceById(LookUpEditResource.EditValue), duration, True)
        End If
    End Function

    Private Sub OnIntervalFound(ByVal sender As Object, ByVal args As IntervalFoundEventArgs)
        ' Use the argument parameter as the source of free time intervals to show the resulting time segments in the console window. 
        Dim freeIntervals As TimeIntervalCollectionEx = args.FreeIntervals
        Console.WriteLine("{0}-{1}", freeIntervals.Start, freeIntervals.End)

        ' Iterate through the search bounds to retrieve time intervals used in the calculation of free and
        ' busy time for each day.
        Dim day As Date = freeIntervals.Start.Date.AddDays(-1)
        Dim e As Date = freeIntervals.End

        Do While day < e
            ' Remove non-working hours from time segments representing the day.
            RemoveFreeTime(freeIntervals, day)

            ' Remove non-working time segment from time segments representing the day. 
            RemoveNonworkingDay(freeIntervals, day)

            day = day.AddDays(1)
        Loop
    End Sub
    Private Sub RemoveFreeTime(ByVal freeIntervals As TimeIntervalCollectionEx, ByVal [date] As Date)
        Dim workDayStart As Date = TimeZoneHelper.ToClientTime([date]).Date
        Dim workingTime As New TimeInterval(workDayStart + NonWorkingTime.Start, workDayStart + NonWorkingTime.[End])

        ' The TimeIntervalCollectionEx.Remove() method implements the logic of time segmentation.
        ' That is, it splits a list of time intervals at the specified interval and adjusts their bounds.

        freeIntervals.Remove(TimeZoneHelper.FromClientTime(workingTime))
        Console.WriteLine(" -- Free time")
    End Sub
    Private Sub RemoveNonworkingDay(ByVal freeIntervals As TimeIntervalCollectionEx, ByVal [date] As Date)
        ' Calculate Real date
        Dim dayStart As Date = TimeZoneHelper.ToClientTime([date]).Date
        ' A Boolean value that specifies whether the specified date is a scheduler workday.
        Dim isWorkDay As Boolean = vSchedulerControl.WorkDays.IsWorkDay(dayStart)
        If Not isWorkDay Then
            ' Get a time interval that represents a nonworking day.
            Dim day As New TimeInterval(dayStart, TimeSpan.FromDays(1.0))
            ' The TimeIntervalCollectionEx.Remove() method implements the logic of time segmentation.
            ' That is, it splits a list of time intervals at the specified interval and adjusts their bounds.

            freeIntervals.Remove(TimeZoneHelper.FromClientTime(day)) ' remove daily interval from  the collection
            Console.WriteLine(" -- Non working Day")
        End If
    End Sub
    Private Sub PictureEditClose_Click(sender As Object, e As EventArgs) Handles PictureEditClose.Click
        RaiseEvent RosterFreeTimeCalculator_Close()
    End Sub

    Private Sub SimpleButtonSearch_Click(sender As Object, e As EventArgs) Handles SimpleButtonSearch.Click
        BeginSearch()
    End Sub
End Class
