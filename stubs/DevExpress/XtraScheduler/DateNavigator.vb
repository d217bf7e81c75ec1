' Stand-in for DevExpress.XtraScheduler.DateNavigator (a month calendar tied to a SchedulerControl), on System.Windows.Forms.Control:
' draws the months that fit, selects a day or a dragged range, shows that range in the scheduler and follows the scheduler's interval.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.XtraEditors.Calendar
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraScheduler.Native
    Public Interface IDateNavigatorControllerOwner
        ReadOnly Property StartDate As Date
        ReadOnly Property EndDate As Date
    End Interface
End Namespace

Namespace DevExpress.XtraScheduler

    Public Class DateRangeCollection
        Inherits Collection(Of DateRange)
        Public ReadOnly Property Start As Date
            Get
                Return If(Count = 0, Date.Today, Items.Min(Function(r) r.StartDate))
            End Get
        End Property
        Public ReadOnly Property [End] As Date
            Get
                Return If(Count = 0, Date.Today.AddDays(1), Items.Max(Function(r) r.EndDate))
            End Get
        End Property
        Public Function Contains(d As Date) As Boolean
            Return Items.Any(Function(r) d >= r.StartDate.Date AndAlso d < If(r.EndDate.Date > r.StartDate.Date, r.EndDate.Date, r.StartDate.Date.AddDays(1)))
        End Function
    End Class

    <DesignerCategory("Code")>
    Public Class DateNavigator
        Inherits Control
        Implements ISupportInitialize, Native.IDateNavigatorControllerOwner

        Private Const CellW As Integer = 26
        Private Const CellH As Integer = 18
        Private m_Month As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
        Private m_Scheduler As SchedulerControl
        Private m_DragFrom As Date?
        Private m_Syncing As Boolean
        Private ReadOnly m_Cells As New List(Of KeyValuePair(Of Rectangle, Date))
        Private m_TodayBox As Rectangle
        Private m_PrevBox As Rectangle
        Private m_NextBox As Rectangle

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            SelectedRanges.Add(New DateRange(Date.Today, Date.Today.AddDays(1)))
        End Sub

        Public ReadOnly Property SelectedRanges As New DateRangeCollection
        Public ReadOnly Property CalendarTimeProperties As New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
        Public Property CellPadding As Padding
        Public Property FirstDayOfWeek As DayOfWeek = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek
        Public Property HotDate As Date?
        ''' <summary>
        ''' The stub never reads this setting and always switches months without animation, whereas
        ''' in DevExpress this property turns on animated content changes when the calendar moves to
        ''' another month.
        ''' </summary>
        Public Property AllowAnimatedContentChange As Boolean
        Public Property ShowTodayButton As Boolean = True
        Public Property HighlightHolidays As Boolean = True
        Public Property CellStyleProvider As ICalendarCellStyleProvider
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel()
        Public Property BoldAppointmentDates As Boolean = True
        Public Property StyleController As DevExpress.XtraEditors.IStyleController
        ' Ends a batch of changes: the navigator repaints.
        Public Sub EndUpdate()
            Invalidate()
        End Sub

        Public Event EditValueChanged As EventHandler
        Public Event TodayClick As EventHandler
        Public Event CustomDrawDayNumberCell As CustomDrawDayNumberCellEventHandler

        Public Property SchedulerControl As SchedulerControl
            Get
                Return m_Scheduler
            End Get
            Set(value As SchedulerControl)
                If m_Scheduler IsNot Nothing Then RemoveHandler m_Scheduler.DatesShownChanged, AddressOf SchedulerChanged
                m_Scheduler = value
                If m_Scheduler IsNot Nothing Then AddHandler m_Scheduler.DatesShownChanged, AddressOf SchedulerChanged
                SchedulerChanged(Nothing, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property SelectionStart As Date
            Get
                Return SelectedRanges.Start
            End Get
        End Property
        Public ReadOnly Property SelectionEnd As Date
            Get
                Return SelectedRanges.End
            End Get
        End Property
        Public Property DateTime As Date
            Get
                Return SelectionStart
            End Get
            Set(value As Date)
                SetSelection(value.Date, value.Date.AddDays(1), True)
            End Set
        End Property
        Public Property EditValue As Object
            Get
                Return DateTime
            End Get
            Set(value As Object)
                If TypeOf value Is Date Then DateTime = CDate(value)
            End Set
        End Property

        Private Function MonthsShown() As Integer
            Dim perRow = Math.Max(1, Width \ (CellW * 7 + 10))
            Dim rows = Math.Max(1, (Height - 24) \ (CellH * 8 + 4))
            Return perRow * rows
        End Function
        Private Function GridStart(month As Date) As Date
            Dim diff = (7 + CInt(month.DayOfWeek) - CInt(FirstDayOfWeek)) Mod 7
            Return month.AddDays(-diff)
        End Function
        Public ReadOnly Property StartDate As Date Implements Native.IDateNavigatorControllerOwner.StartDate
            Get
                Return GridStart(m_Month)
            End Get
        End Property
        Public ReadOnly Property EndDate As Date Implements Native.IDateNavigatorControllerOwner.EndDate
            Get
                Return GridStart(m_Month.AddMonths(MonthsShown() - 1)).AddDays(42)
            End Get
        End Property

        Private Sub SetSelection(start As Date, [end] As Date, fromUser As Boolean)
            SelectedRanges.Clear()
            SelectedRanges.Add(New DateRange(start, [end]))
            If start < m_Month OrElse start >= m_Month.AddMonths(MonthsShown()) Then m_Month = New Date(start.Year, start.Month, 1)
            Invalidate()
            If fromUser AndAlso m_Scheduler IsNot Nothing AndAlso Not m_Syncing Then
                m_Syncing = True
                Try
                    Dim days = Math.Max(1, CInt(([end] - start).TotalDays))
                    If days <= 14 AndAlso (m_Scheduler.ActiveViewType = SchedulerViewType.Day) Then m_Scheduler.DayView.DayCount = days
                    m_Scheduler.GoToDate(start)
                Finally
                    m_Syncing = False
                End Try
            End If
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub SchedulerChanged(sender As Object, e As EventArgs)
            If m_Scheduler Is Nothing OrElse m_Syncing Then Return
            Dim days = m_Scheduler.VisibleDays(m_Scheduler.ActiveView)
            If days.Count = 0 Then Return
            ' Following the scheduler, one range a shown day (a work week holds five).
            SelectedRanges.Clear()
            For Each d In days
                SelectedRanges.Add(New DateRange(d, d.AddDays(1)))
            Next
            If days(0) < m_Month OrElse days(0) >= m_Month.AddMonths(MonthsShown()) Then m_Month = New Date(days(0).Year, days(0).Month, 1)
            Invalidate()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Function GetHitInfo(e As MouseEventArgs) As CalendarHitInfo
            For Each kv In m_Cells
                If kv.Key.Contains(e.Location) Then Return New CalendarHitInfo(e.Location, kv.Value, kv.Value)
            Next
            Return New CalendarHitInfo(e.Location, Date.MinValue, Nothing)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            m_Cells.Clear()
            Dim g = e.Graphics
            Dim perRow = Math.Max(1, Width \ (CellW * 7 + 10))
            Dim busy As New HashSet(Of Date)
            If BoldAppointmentDates AndAlso m_Scheduler IsNot Nothing AndAlso m_Scheduler.Storage IsNot Nothing Then
                For Each a In m_Scheduler.Storage.GetAppointments(StartDate, EndDate)
                    Dim d = a.Start.Date
                    While d < a.End AndAlso d <= EndDate
                        busy.Add(d)
                        d = d.AddDays(1)
                    End While
                Next
            End If
            Using normal As New Font(Font.FontFamily, 8.25F), bold As New Font(Font.FontFamily, 8.25F, FontStyle.Bold), sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                For m = 0 To MonthsShown() - 1
                    Dim month = m_Month.AddMonths(m)
                    Dim ox = (m Mod perRow) * (CellW * 7 + 10) + 4
                    Dim oy = (m \ perRow) * (CellH * 8 + 4) + 2
                    Dim title As New Rectangle(ox, oy, CellW * 7, CellH)
                    g.FillRectangle(SystemBrushes.Control, title)
                    g.DrawString(month.ToString("MMMM yyyy"), bold, Brushes.Black, title, sf)
                    If m = 0 Then
                        m_PrevBox = New Rectangle(ox, oy, CellH, CellH)
                        g.DrawString("<", bold, Brushes.Black, m_PrevBox, sf)
                    End If
                    If m = MonthsShown() - 1 Then
                        m_NextBox = New Rectangle(title.Right - CellH, oy, CellH, CellH)
                        g.DrawString(">", bold, Brushes.Black, m_NextBox, sf)
                    End If
                    Dim gs = GridStart(month)
                    For c = 0 To 6
                        g.DrawString(gs.AddDays(c).ToString("ddd").Substring(0, 2), normal, Brushes.Gray, New Rectangle(ox + c * CellW, oy + CellH, CellW, CellH), sf)
                    Next
                    For i = 0 To 41
                        Dim d = gs.AddDays(i)
                        Dim b As New Rectangle(ox + (i Mod 7) * CellW, oy + CellH * (2 + i \ 7), CellW, CellH)
                        If d.Month <> month.Month Then Continue For
                        m_Cells.Add(New KeyValuePair(Of Rectangle, Date)(b, d))
                        Dim selected = SelectedRanges.Contains(d)
                        Dim ce As New CustomDrawDayNumberCellEventArgs(g, b, d, selected)
                        RaiseEvent CustomDrawDayNumberCell(Me, ce)
                        If ce.Handled Then Continue For
                        Dim style As New CalendarCellStyle(d, If(selected, DevExpress.Utils.Drawing.ObjectState.Selected, DevExpress.Utils.Drawing.ObjectState.Normal))
                        If CellStyleProvider IsNot Nothing Then CellStyleProvider.UpdateAppearance(style)
                        Dim back = If(style.Appearance.Options.UseBackColor AndAlso Not style.Appearance.BackColor.IsEmpty, style.Appearance.BackColor, If(selected, Color.LightSteelBlue, Color.Empty))
                        If Not back.IsEmpty Then
                            Using bb As New SolidBrush(back)
                                g.FillRectangle(bb, b)
                            End Using
                        End If
                        If d = Date.Today Then g.DrawRectangle(Pens.Red, b.Left, b.Top, b.Width - 1, b.Height - 1)
                        Dim holiday = HighlightHolidays AndAlso m_Scheduler IsNot Nothing AndAlso m_Scheduler.WorkDays.IsHoliday(d)
                        Dim fore = If(ce.Style.Options.UseForeColor AndAlso Not ce.Style.ForeColor.IsEmpty, ce.Style.ForeColor, If(style.Appearance.Options.UseForeColor AndAlso Not style.Appearance.ForeColor.IsEmpty, style.Appearance.ForeColor, If(holiday OrElse d.DayOfWeek = DayOfWeek.Sunday OrElse d.DayOfWeek = DayOfWeek.Saturday, Color.DarkRed, Color.Black)))
                        Using fb As New SolidBrush(fore)
                            g.DrawString(d.Day.ToString(), If(busy.Contains(d), bold, normal), fb, b, sf)
                        End Using
                    Next
                Next
                If ShowTodayButton Then
                    m_TodayBox = New Rectangle(4, Height - 22, 60, 20)
                    g.DrawRectangle(SystemPens.ControlDark, m_TodayBox)
                    g.DrawString("Today", normal, Brushes.Black, m_TodayBox, sf)
                End If
            End Using
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            If m_PrevBox.Contains(e.Location) Then
                m_Month = m_Month.AddMonths(-1)
                Invalidate()
                Return
            End If
            If m_NextBox.Contains(e.Location) Then
                m_Month = m_Month.AddMonths(1)
                Invalidate()
                Return
            End If
            ' A click on Today here only raises TodayClick and leaves the selection and the shown
            ' month as they were, whereas the DevExpress DateNavigator's Today button itself moves
            ' the selection to the current date.
            If ShowTodayButton AndAlso m_TodayBox.Contains(e.Location) Then
                RaiseEvent TodayClick(Me, EventArgs.Empty)
                Return
            End If
            Dim h = GetHitInfo(e)
            If h.HitObject IsNot Nothing Then m_DragFrom = h.HitDate
        End Sub
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If m_DragFrom Is Nothing Then Return
            Dim h = GetHitInfo(e)
            Dim a = m_DragFrom.Value
            Dim b = If(h.HitObject IsNot Nothing, h.HitDate, a)
            m_DragFrom = Nothing
            If b < a Then
                Dim t = a
                a = b
                b = t
            End If
            SetSelection(a, b.AddDays(1), True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub
    End Class

End Namespace
