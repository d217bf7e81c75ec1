Namespace Torritix.Interop

    ''' <summary>Calls into the rest of the program that the modules make without a form of their own.</summary>
    Public Interface IMain
        Function GetCustomerForm() As Form
        Function GetCustomerForm(pOwner As Form, ParamArray pFactoryArgs() As Object) As Form
        Function GetAnimalForm(pOwner As Form, pAnimalId As Integer) As Form
        Sub SearchInitiate(pText As String, pEditor As Control)
        Sub ShowAlert(pText As String, pAlertType As Torritix.Common.Bll.iMDIParent.AlertTypeEnums, pFormType As Type, pRecordId As Integer)
        Function OpenSMSLabelContentEditorDialog(pOwner As Form, pMessageType As Torritix.Common.DevTypes.ReminderMessageType, pTemplateId As Object) As Integer
    End Interface

    Public NotInheritable Class Interfaces
        Private Sub New()
        End Sub

        ''' <summary>Set by the main window when it starts.</summary>
        Public Shared Property Main As IMain
    End Class

    ''' <summary>The kind of record a task or form points at.</summary>
    Public Enum TaskRecordType
        Roster = 1
    End Enum

End Namespace
