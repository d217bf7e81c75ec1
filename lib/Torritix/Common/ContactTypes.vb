Namespace Torritix.Common

    ''' <summary>
    ''' The kind of a customer's contact (tbl_ContactTypes.col_ContactTypeEnumID). The program's
    ''' versions name the kinds in two ways; ContactTypes carries the same numbers.
    ''' </summary>
    Public Enum ContactTypeEnum
        Phone = 1
        Mobile = 2
        EMail = 3
        Fax = 4
    End Enum

    ''' <summary>The kind of a customer's contact, by its newer names (same numbers as ContactTypeEnum; 5 a private phone).</summary>
    Public Enum ContactTypes
        BusinessPhoneNo = 1
        CellularPhoneNo = 2
        EmailAddress = 3
        PrivatePhoneNo = 5
    End Enum

End Namespace
