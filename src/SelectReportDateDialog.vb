''' <summary>
''' Dialog that returns a date-only report date through ReportDate. Each change in DateEditSelect
''' stores the picked date with its time part dropped. OK closes with DialogResult.OK and uses
''' today's date if nothing was picked. Cancel closes with DialogResult.Cancel and keeps whatever
''' value was last stored.
''' </summary>
Public Class SelectReportDateDialog
    Inherits Journal.BaseForm

    ''' <summary>
    ''' Date.MinValue means no date has been picked yet; the OK handler tests for it.
    ''' </summary>
    Private m_ReportDate As Date = Date.MinValue
    Public ReadOnly Property ReportDate() As Date
        Get
            Return m_ReportDate
        End Get
    End Property

    Private Sub SimpleButtonOk_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonOk.Click
        If m_ReportDate <> Date.MinValue Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            m_ReportDate = Now.Date
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub DateEditSelect_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles DateEditSelect.EditValueChanged
        m_ReportDate = DateEditSelect.DateTime.Date
    End Sub

    Private Sub SimpleButtonCancel_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
