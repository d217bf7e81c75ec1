' Stand-in for DevExpress.XtraScheduler.Printing (print styles, the print options form) and Reporting event arguments:
' the scheduler prints a plain picture of its visible interval through a print preview.
Imports System.Collections.ObjectModel
Imports System.Drawing.Printing

Namespace DevExpress.XtraScheduler.Printing

    Public Enum ResourcesKind
        All = 0
        OnScreen = 1
        Custom = 2
    End Enum

    Public Class ResourceOptions
        Public Property ResourcesKind As ResourcesKind = ResourcesKind.All
    End Class

    ''' <summary>
    ''' In this stub the fonts, CalendarHeaderVisible, UseActiveViewTimeScale, ResourceOptions and
    ''' PageSettings are stored but never read when printing, whereas in DevExpress they shape the
    ''' printed output of each style.
    ''' </summary>
    Public MustInherit Class SchedulerPrintStyle
        Public Property DisplayName As String
        Public Property AppointmentFont As Font
        Public Property HeadingsFont As Font
        Public Property CalendarHeaderVisible As Boolean = True
        Public Property UseActiveViewTimeScale As Boolean
        Public ReadOnly Property ResourceOptions As New ResourceOptions
        Public Property PageSettings As New PageSettings
        Public Overrides Function ToString() As String
            Return If(DisplayName, GetType(SchedulerPrintStyle).Name)
        End Function
    End Class
    Public Class DailyPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            DisplayName = "Daily Style"
        End Sub
    End Class
    Public Class WeeklyPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            DisplayName = "Weekly Style"
        End Sub
    End Class
    Public Class MonthlyPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            DisplayName = "Monthly Style"
        End Sub
    End Class
    Public Class TriFoldPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            DisplayName = "Tri-fold Style"
        End Sub
    End Class
    Public Class CalendarDetailsPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            DisplayName = "Calendar Details Style"
        End Sub
    End Class
    Public Class MemoPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            DisplayName = "Memo Style"
        End Sub
    End Class

    Public Class SchedulerPrintStyleCollection
        Inherits Collection(Of SchedulerPrintStyle)
    End Class

    ' Print options: style and orientation; OK opens the preview.
    Public Class PrintOptionsForm
        Inherits Form
        ''' <summary>
        ''' Only a style and one landscape flag are chosen here, and that flag is kept in
        ''' SchedulerPrinter and shared by all styles, whereas in DevExpress orientation belongs to
        ''' each style's own PageSettings.
        ''' </summary>
        Public Sub New(control As SchedulerControl)
            Text = "Print"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(320, 130)
            Dim styles As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(100, 12), .Width = 200}
            For Each s In control.PrintStyles
                styles.Items.Add(s)
            Next
            If styles.Items.Count > 0 Then styles.SelectedIndex = 0
            Dim landscape As New CheckBox With {.Text = "Landscape", .Location = New Point(100, 44), .AutoSize = True, .Checked = SchedulerPrinter.Landscape}
            Controls.Add(New Label With {.Text = "Print style", .Location = New Point(12, 15), .AutoSize = True})
            Controls.AddRange({styles, landscape})
            Dim ok As New Button With {.Text = "Preview", .DialogResult = DialogResult.OK, .Location = New Point(100, 86)}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(190, 86)}
            Controls.AddRange({ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
            AddHandler ok.Click, Sub()
                                     SchedulerPrinter.Landscape = landscape.Checked
                                     SchedulerPrinter.Style = CType(styles.SelectedItem, SchedulerPrintStyle)
                                 End Sub
        End Sub
    End Class

    Friend Module SchedulerPrinter
        Public Landscape As Boolean = True
        Public Style As SchedulerPrintStyle
        ' One page: the scheduler as it is drawn on screen, scaled to the page; the Weekly style draws it in the week view,
        ' the Monthly style in the month view from the first of the month, and then the view is turned back.
        Public Function CreateDocument(control As SchedulerControl) As PrintDocument
            Dim doc As New PrintDocument With {.DocumentName = If(control.FindForm() IsNot Nothing, control.FindForm().Text, "Scheduler")}
            doc.DefaultPageSettings.Landscape = Landscape
            Dim size = If(control.Width > 0 AndAlso control.Height > 0, control.Size, New Size(1000, 700))
            Dim bmp As New Bitmap(size.Width, size.Height)
            Dim viewType = control.ActiveViewType, start = control.Start, weeks = control.MonthView.WeekCount
            If TypeOf Style Is WeeklyPrintStyle Then control.ActiveViewType = SchedulerViewType.Week
            If TypeOf Style Is MonthlyPrintStyle Then
                control.MonthView.WeekCount = 6
                control.Start = New Date(start.Year, start.Month, 1)
                control.ActiveViewType = SchedulerViewType.Month
            End If
            control.DrawToBitmap(bmp, New Rectangle(Point.Empty, size))
            If TypeOf Style Is MonthlyPrintStyle Then control.MonthView.WeekCount = weeks
            control.ActiveViewType = viewType
            control.Start = start
            AddHandler doc.PrintPage, Sub(s, e)
                                          Dim m = e.MarginBounds
                                          Dim scale = Math.Min(m.Width / bmp.Width, m.Height / bmp.Height)
                                          e.Graphics.DrawImage(bmp, New Rectangle(m.Left, m.Top, CInt(bmp.Width * scale), CInt(bmp.Height * scale)))
                                          e.HasMorePages = False
                                      End Sub
            AddHandler doc.Disposed, Sub() bmp.Dispose()
            Return doc
        End Function
    End Module

End Namespace

Namespace DevExpress.XtraScheduler.Reporting
    Public Class AppointmentsValidationEventArgs
        Inherits EventArgs
        Public Sub New(appointments As AppointmentBaseCollection)
            Me.Appointments = appointments
        End Sub
        Public ReadOnly Property Appointments As AppointmentBaseCollection
    End Class
End Namespace
