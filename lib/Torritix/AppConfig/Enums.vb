Namespace Torritix.AppConfig.Enums

    ''' <summary>The order of first and last name when a person's name is shown.</summary>
    Public Enum NameDisplaySequence
        SequenceNone = 0
        FirstLast = 1
        LastFirstName = 2
    End Enum

    ''' <summary>The part of the day in which reminder appointments are booked; None: any time.</summary>
    Public Enum ReminderAppointmentBookingTimePreference
        None = 0
        EarlyNoon = 1
        Noon = 2
        LateNoon = 3
        Night = 4
    End Enum

    ''' <summary>The kind of a customer's contact (tbl_ContactTypes.col_ContactTypeEnumID); the numbers of Common.ContactTypeEnum.</summary>
    Public Enum ContactType
        TelePhoneNumber = 1
    End Enum

End Namespace
