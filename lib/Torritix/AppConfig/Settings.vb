Imports System.Configuration

Namespace Torritix.AppConfig

    ''' <summary>
    ''' The program's settings for the enterprise and the clinic. Each is read from the
    ''' appSettings of the application's configuration file under "Enterprise.Name" or
    ''' "Clinic.Name"; a missing or unreadable value takes the default written here.
    ''' </summary>
    Public NotInheritable Class Settings
        Private Sub New()
        End Sub

        Private Shared s_Enterprise As EnterpriseSettings
        Private Shared s_Clinic As ClinicSettings

        Public Shared ReadOnly Property Enterprise As EnterpriseSettings
            Get
                If s_Enterprise Is Nothing Then s_Enterprise = New EnterpriseSettings
                Return s_Enterprise
            End Get
        End Property

        Public Shared ReadOnly Property Clinic As ClinicSettings
            Get
                If s_Clinic Is Nothing Then s_Clinic = New ClinicSettings
                Return s_Clinic
            End Get
        End Property

        Friend Shared Function Read(Of T)(pKey As String, pDefault As T) As T
            Dim text As String = ConfigurationManager.AppSettings(pKey)
            If String.IsNullOrEmpty(text) Then Return pDefault
            Try
                If GetType(T).IsEnum Then Return CType([Enum].Parse(GetType(T), text, True), T)
                Return CType(Convert.ChangeType(text, GetType(T), Globalization.CultureInfo.InvariantCulture), T)
            Catch ex As FormatException
                Return pDefault
            Catch ex As ArgumentException
                Return pDefault
            End Try
        End Function
    End Class

    Public Class EnterpriseSettings
        ''' <summary>Two-letter country code in lower case ("se" shows the personal id search; "dk" skips the yellow pages).</summary>
        Public Property CountryCode As String = Settings.Read("Enterprise.CountryCode", "se")
        Public Property IsUsingDelegeesInRoster As Boolean = Settings.Read("Enterprise.IsUsingDelegeesInRoster", True)
        Public Property IsUsingRosterResourcePlanning As Boolean = Settings.Read("Enterprise.IsUsingRosterResourcePlanning", True)
        Public Property IsUsingRosterConflictManager As Boolean = Settings.Read("Enterprise.IsUsingRosterConflictManager", True)
        Public Property UseEOCRates As Boolean = Settings.Read("Enterprise.UseEOCRates", True)
        ''' <summary>True: a booking dragged onto the calendar is saved at once, without the edit form.</summary>
        Public Property CreateAppointmentSilently As Boolean = Settings.Read("Enterprise.CreateAppointmentSilently", False)
        Public Property AlwaysUseVistRegistration As Boolean = Settings.Read("Enterprise.AlwaysUseVistRegistration", False)
        ''' <summary>501: "animals - customer"; 502: animals only; any other: "customer - animals".</summary>
        Public Property AppointmentSubjectFormat As Integer = Settings.Read("Enterprise.AppointmentSubjectFormat", 0)
        Public Property FirstLastNameOrderEnumID As Integer = Settings.Read("Enterprise.FirstLastNameOrderEnumID", CInt(Enums.NameDisplaySequence.FirstLast))
    End Class

    Public Class ClinicSettings
        ''' <summary>The text of the SMS sent for a customer appointment.</summary>
        Public Property SmsContentAppointment As String = Settings.Read("Clinic.SmsContentAppointment", "Reminder: you have an appointment at the clinic.")
        Public Property IsUsingQuickJournalRegistration As Boolean = Settings.Read("Clinic.IsUsingQuickJournalRegistration", True)
        ''' <summary>True: opening a new medical record closes the animal's older open records.</summary>
        Public Property CloseOldRecordsOnNew As Boolean = Settings.Read("Clinic.CloseOldRecordsOnNew", False)
        Public Property ReminderAppointmentBookingTimePreference As Enums.ReminderAppointmentBookingTimePreference = Settings.Read("Clinic.ReminderAppointmentBookingTimePreference", Enums.ReminderAppointmentBookingTimePreference.None)
    End Class

End Namespace
