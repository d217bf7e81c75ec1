Namespace Torritix.Data.MedicalRecords

    ''' <summary>ctx.MedicalRecords: the medical-record services of a data context.</summary>
    Public Class MedicalRecordsAccess
        Public Sub New(ByVal pContext As TorriTixDataContext)
            MedicalRecord = New MedicalRecordRepository(pContext)
        End Sub

        Public ReadOnly Property MedicalRecord As MedicalRecordRepository
    End Class

    ''' <summary>Medical records (tbl_Journals) of animals, on the context it came from.</summary>
    Public Class MedicalRecordRepository
        Private ReadOnly m_Context As TorriTixDataContext

        Public Sub New(ByVal pContext As TorriTixDataContext)
            m_Context = pContext
        End Sub

        ''' <summary>
        ''' Opens a new medical record for the animal and saves it. When pKeepOpenRecords is False the
        ''' animal's other open records are closed first. Throws AnimalIsInactiveException for an animal
        ''' that is not active, and AnimalIsHospitalizedException while the animal is hospitalized under
        ''' an open record.
        ''' </summary>
        Public Function CreateNewMedicalRecord(ByVal pAnimalId As Integer, ByVal pDepartmentId As Integer?, ByVal pKeepOpenRecords As Boolean,
                                               ByVal pHospitalize As Boolean, ByVal pResponsibleUserId As Integer, ByVal pRegistrationDate As Date) As tbl_Journal
            Dim animal = m_Context.tbl_Animals.SingleOrDefault(Function(a) a.col_ID = pAnimalId)
            If animal Is Nothing Then Throw New ArgumentException("No animal has the id " & pAnimalId & ".", NameOf(pAnimalId))
            If animal.tbl_AnimalStatus IsNot Nothing AndAlso animal.tbl_AnimalStatus.col_StatusTypeEnumID <> TorriTixDataContext.AnimalStatusTypeEnum.active Then
                Throw New Torritix.Common.Bll.Exceptions.AnimalIsInactiveException(animal.col_Name)
            End If
            If GetJournalIdUnderWhichTheAnimalIsHospitalized(pAnimalId) <> -1 Then
                Throw New AnimalIsHospitalizedException(animal.col_Name)
            End If
            If Not pKeepOpenRecords Then CloseOpenRecords(pAnimalId)
            Dim vJournal As New tbl_Journal With {.col_AnimalID = pAnimalId, .col_DepartmentID = pDepartmentId, .col_Date = pRegistrationDate,
                                                 .col_ResponsibleUserID = pResponsibleUserId, .col_IsHospitalized = pHospitalize}
            m_Context.tbl_Journals.InsertOnSubmit(vJournal)
            m_Context.SubmitChanges()
            Return vJournal
        End Function

        ''' <summary>The open record under which the animal is hospitalized, or -1 when there is none.</summary>
        Public Function GetJournalIdUnderWhichTheAnimalIsHospitalized(ByVal pAnimalId As Integer) As Integer
            Dim ids = (From j In m_Context.tbl_Journals
                       Where j.col_AnimalID = pAnimalId AndAlso j.col_IsHospitalized AndAlso Not j.col_IsClosed
                       Order By j.col_Date Descending
                       Select j.col_ID).ToList
            Return If(ids.Count = 0, -1, ids(0))
        End Function

        ''' <summary>Closes the animal's open records that it is not hospitalized under; True when none is left open.</summary>
        Public Function AttemptToCloseOpenRecordsForAnimal(ByVal pAnimalId As Integer) As Boolean
            Try
                CloseOpenRecords(pAnimalId)
                Return Not m_Context.tbl_Journals.Any(Function(j) j.col_AnimalID = pAnimalId AndAlso Not j.col_IsClosed)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Sub CloseOpenRecords(ByVal pAnimalId As Integer)
            For Each vJournal In m_Context.tbl_Journals.Where(Function(j) j.col_AnimalID = pAnimalId AndAlso Not j.col_IsClosed AndAlso Not j.col_IsHospitalized).ToList
                vJournal.col_IsClosed = True
            Next
            m_Context.SubmitChanges()
        End Sub

        ''' <summary>The bills made under the record.</summary>
        Public Function GetRelatedBills(ByVal pJournalId As Integer) As IQueryable(Of tbl_Bill)
            Return From b In m_Context.GetTable(Of tbl_Bill)() Where b.col_JournalID = pJournalId Order By b.col_ID Select b
        End Function

        Public Function GetRelatedBillIds(ByVal pJournalId As Integer) As List(Of Integer)
            Return GetRelatedBills(pJournalId).Select(Function(b) b.col_ID).ToList
        End Function
    End Class

    ''' <summary>A new medical record cannot be opened while the animal is hospitalized under another.</summary>
    Public Class AnimalIsHospitalizedException
        Inherits Exception

        Public Sub New(ByVal pAnimalName As String)
            MyBase.New(String.Format("{0} is hospitalized.", pAnimalName))
        End Sub
    End Class

End Namespace
