Namespace Torritix.Common.Bll

    ''' <summary>
    ''' The main window as the screens see it (BaseForm.Main): opens screens and the other
    ''' modules of the program (medical record, visit registration, bill, SMS form ...).
    ''' </summary>
    Public Interface IFormControl
        ReadOnly Property MainHandler As IMainHandler

        Sub ShowAlert(pText As String, pAlertType As iMDIParent.AlertTypeEnums, pFormType As Type, pRecordId As Integer, pArgument As String)
        Sub ShowWaitForm(pOwner As Form)
        Sub HideWaitForm()
        Sub SetMergeMenu(pStyle As iMDIParent.MenuMergeStyleEnum)

        Sub RegisterVisit(pCustomerId As Integer, pAnimalIds As List(Of Integer), pDescription As String, pAppointmentId As Integer)
        Sub RegisterVisit(pAnimalId As Integer, pAppointmentId As Integer, pMedicalRecordId As Integer, pResponsibleUserId As Integer)
        Sub OpenVisitRegistrationForm(pAnimalId As Integer, pAppointmentId As Integer, pReuseMedicalRecordId As Integer, pOwner As Form)
        Sub OpenMedicalRecord(pMedicalRecordId As Integer)
        Sub NotifyPatientRecordListUpdated(pMedicalRecordId As Integer)
        Sub ShowMedicalHistoryForAnimal(pAnimalId As Integer)
        Sub ShowReferralsDialog(pMedicalRecordId As Integer)
        Sub OpenBill(pBillId As Integer)
        Sub OpenSendSmsForm(pParameter As Object)
        Sub RaiseEOCRatesWereUpdated()
    End Interface

    ''' <summary>Opens the program's screens.</summary>
    Public Interface IMainHandler
        ''' <summary>
        ''' Opens the screen of the given form type, or brings its open instance to the front,
        ''' and returns it.
        ''' </summary>
        Function OpenSingleInstance(pFormType As Type, pArgument As String, pModal As Boolean, pHidden As Boolean, pNewInstance As Boolean) As Form
    End Interface

    ''' <summary>The main window of the program (Application.OpenForms("Main")).</summary>
    Public Interface iMDIParent
        Sub OpenSendSmsResultForm(pOwner As Form, pParameter As Object)

        Enum AlertTypeEnums
            Information = 0
            Warning = 1
            [Error] = 2
        End Enum

        Enum MenuMergeStyleEnum
            None = 0
            Journal = 1
        End Enum
    End Interface

End Namespace
