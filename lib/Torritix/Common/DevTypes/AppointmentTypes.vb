Namespace Torritix.Common.DevTypes

    ''' <summary>
    ''' The kind of a row of tbl_RosterAppointments (col_AppointmentTypeID). The program's
    ''' versions named the same kind in several ways; every name a caller uses stands here with
    ''' the number of its kind:
    ''' 1 a roster entry (an employee or function on duty), 2 a private appointment (time blocked
    ''' without a customer), 3 the work time of a function, 4 the work time of an employee,
    ''' 5 a customer appointment, 6 a public holiday, 7 a free-text appointment, 8 an EOC rate,
    ''' 9 a reminder appointment booked for a customer, 10 a surgery.
    ''' </summary>
    Public Enum AppointmentTypes
        Roster = 1
        RosterEntry = 1
        RosterByFunction = 1
        RosterAppointment = 1
        Rooster = 1
        Function_Appointment = 1
        EmployeeAppointment = 1
        ooo = 1

        [Private] = 2
        PRIVATE_EVENT = 2
        Blocked_Time = 2

        FunctionWorktime = 3
        WorkingTimeForFunction = 3
        Functions_Worktime = 3
        Functional_Worktime = 3
        DefaultWorktime = 3
        Job = 3

        EmployeeWorktime = 4
        WorkTimeForEmployee = 4
        Employees_Worktime = 4
        Worktime = 4
        Vehicle = 4

        Customer = 5
        Client = 5
        Client_Appointments = 5
        RDV = 5
        Custom = 5
        RosterTimeReservation = 5

        PublicHolidays = 6
        Public_Holidays = 6
        Public_Holiday = 6
        Holiday = 6

        FREE_TEXT = 7
        Rescheduled_Client_Appointments = 7

        Reminder = 9

        Surgery = 10
    End Enum

    ''' <summary>Ids of the scheduler's appointment statuses (Storage.Appointments.Statuses).</summary>
    Public Enum AppointmentStatus
        None = 0
        Free = 0
        Busy = 2
    End Enum

    ''' <summary>Why an SMS about an appointment is sent.</summary>
    Public Enum SmsMessageType
        Progress = 1
        Reminder = 2
        ReminderOfAppointment = 3
    End Enum

    ''' <summary>The kind of a reminder message template.</summary>
    Public Enum ReminderMessageType
        CustomLabel = 1
    End Enum

End Namespace

Namespace Torritix.Common.DevTypes

    ''' <summary>The form of the program that opened another (e.g. the SMS form).</summary>
    Public Enum TorriTixForm
        Main = 0
    End Enum

End Namespace
