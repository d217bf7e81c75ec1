Imports System.IO
Imports System.Text
Imports System.Xml.Linq
Imports System.Xml.Serialization

Namespace Torritix.Data

    ''' <summary>An animal as lookup lists show it.</summary>
    Public Class ShortAnimal
        Public Property col_ID As Integer
        Public Property col_Name As String
        Public Property Breed As String
        Public Property Species As String
        Public Property AnimalRegistrationNo As String
        Public Property col_CustomerName As String

        Public Overrides Function ToString() As String
            Return col_Name
        End Function
    End Class

    ''' <summary>A customer reduced to its id and what the customer lookup shows.</summary>
    Public Class CustomerCompact
        Public Property col_ID As Integer
        Public Property col_Customer As String
        Public Property col_Address As String
        Public Property col_BirthDate As Date?
    End Class

    ''' <summary>A bill of a medical record, as the appointment's menu offers it.</summary>
    Public Class BillInfo
        Public Property ID As Integer
        Public Property BillNo As String

        Public Overrides Function ToString() As String
            Return BillNo
        End Function
    End Class

    ''' <summary>A rate of the end-of-care (EOC) rates page: an appointment of type 8 and its price.</summary>
    Public Class EOCRate
        Public Property Name As String
        Public Property AppointmentId As Integer
        ''' <summary>The id of the journal price charged once (tbl_Prices), or Nothing for a general rate.</summary>
        Public Property OneTimeChargePrice As Integer?
        Public Property PricePercentage As Decimal?
        Public Property OneTimeChargePriceName As String
    End Class

    ''' <summary>A price of the practice's price list, as medical records charge it.</summary>
    <Global.System.Data.Linq.Mapping.Table(Name:="tbl_Prices")>
    Public Class tbl_Price
        <Global.System.Data.Linq.Mapping.Column(IsPrimaryKey:=True, IsDbGenerated:=True)> Public Property col_ID As Integer
        <Global.System.Data.Linq.Mapping.Column> Public Property col_PriceText As String
        ''' <summary>The clinic's price without tax.</summary>
        <Global.System.Data.Linq.Mapping.Column> Public Property col_ClinicPrice As Decimal
        <Global.System.Data.Linq.Mapping.Column> Public Property col_TaxPercentage As Decimal

        Public ReadOnly Property ClinicPriceTotalWithTax As Decimal
            Get
                Return Math.Round(col_ClinicPrice * (1D + col_TaxPercentage / 100D), 2)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return col_PriceText
        End Function
    End Class

    ''' <summary>
    ''' A task of the practice program dragged onto the calendar; col_MyClinic holds a serialized
    ''' MyClinicAppointment (an appointment a customer asked for).
    ''' </summary>
    <Serializable>
    Public Class tbl_Task
        Public Property col_ID As Integer
        Public Property col_MyClinic As String

        Public ReadOnly Property MyClinicAppointment As MyClinicAppointment
            Get
                If String.IsNullOrEmpty(col_MyClinic) Then Return Nothing
                Using reader As New StringReader(col_MyClinic)
                    Return CType(New XmlSerializer(GetType(MyClinicAppointment)).Deserialize(reader), MyClinicAppointment)
                End Using
            End Get
        End Property
    End Class

    <Serializable>
    Public Class MyClinicAppointment
        Public Property CustomerId As Integer
        Public Property AnimalId As Integer
        Public Property Description As String
        Public Property StartDate As Date
        Public Property StartTime As String
        Public Property OptionalStartDate As String
        Public Property OptionalStartTime As String
    End Class

    ''' <summary>The outcome of booking (or previewing) an appointment for a reminder.</summary>
    Public Class BookedAppointmentReminderDetails
        Public Sub New(ByVal pAppointmentId As Integer?, ByVal pStart As Date?, ByVal pVeterinarianId As Integer?, ByVal pMessage As String)
            AppointmentId = pAppointmentId
            Start = pStart
            VeterinarianId = pVeterinarianId
            Message = pMessage
        End Sub

        Public ReadOnly Property AppointmentId As Integer?
        Public ReadOnly Property Start As Date?
        Public ReadOnly Property VeterinarianId As Integer?
        Public ReadOnly Property Message As String
    End Class

    ''' <summary>Writes what a data context logs (its SQL) to the debug output.</summary>
    Public Class LinqToSqlDebugWriter
        Inherits TextWriter

        Public Overrides ReadOnly Property Encoding As Encoding
            Get
                Return Encoding.UTF8
            End Get
        End Property

        Public Overrides Sub Write(value As Char)
            Debug.Write(value)
        End Sub

        Public Overrides Sub Write(value As String)
            Debug.Write(value)
        End Sub

        Public Overrides Sub Write(buffer() As Char, index As Integer, count As Integer)
            Debug.Write(New String(buffer, index, count))
        End Sub
    End Class

    ''' <summary>The resource-id lists the scheduler keeps in col_EmployeeID, col_FunctionID and col_LinkedAppointments.</summary>
    Friend Module ResourceIdXml
        ''' <summary>The integer values of "&lt;ResourceIds&gt;&lt;ResourceId Type=.. Value=../&gt;..." (empty for Nothing or bad XML).</summary>
        Function Parse(ByVal pXml As String) As List(Of Integer)
            Dim ids As New List(Of Integer)
            If String.IsNullOrWhiteSpace(pXml) Then Return ids
            Try
                For Each element In XElement.Parse(pXml).Elements("ResourceId")
                    Dim value As Integer
                    If Integer.TryParse(CStr(element.Attribute("Value")), value) Then ids.Add(value)
                Next
            Catch ex As Xml.XmlException
            End Try
            Return ids
        End Function
    End Module

End Namespace
