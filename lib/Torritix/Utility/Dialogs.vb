Imports DevExpress.XtraEditors

Namespace Torritix.Utility

    Public NotInheritable Class Dialogs
        ''' <summary>
        ''' The private constructor stops instances from being created, so callers use the shared
        ''' members only.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>Asks the user to confirm; True for Yes.</summary>
        Public Shared Function ShowConfirm(pText As String) As Boolean
            ' The box is titled with the application name, and any answer other than Yes returns
            ' False.
            Return XtraMessageBox.Show(pText, Torritix.Common.Bll.LanguageLib.AppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
        End Function
    End Class

End Namespace
