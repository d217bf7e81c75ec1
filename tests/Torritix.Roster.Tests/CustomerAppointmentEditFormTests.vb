Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' CustomerAppointmentEditForm, opened by the Appointments screen's EditAppointmentFormShowing.
<Collection("Database")>
Public Class CustomerAppointmentEditFormTests

    Private Shared Function Animal(ByVal pCustomerID As Integer, Optional ByVal pName As String = "Rex") As Integer
        Return DbFixture.Insert(New tbl_Animal With {.col_Name = pName, .col_CustomerID = pCustomerID, .col_Species = "Dog", .col_AnimalStatusID = 1}).col_ID
    End Function

    Private Shared Function Row(ByVal pId As Integer) As tbl_RosterAppointment
        Using ctx As New TorriTixDataContext
            Return ctx.tbl_RosterAppointments.Single(Function(a) a.col_ID = pId)
        End Using
    End Function

    <Fact>
    Public Sub OkOnANewAppointmentWithCustomerAndAnimalInsertsIt()
        Dim ui As New EditFormFixture
        Try
            Dim customer = DbFixture.Customer()
            Dim animal = CustomerAppointmentEditFormTests.Animal(customer)
            Dim apt = ui.NewAppointment()
            Dim result = ui.Edit(apt, Sub(f)
                                          UiFixture.Field(f, "SearchableLookUpEditCustomer").EditValue = customer
                                          UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f.SimpleButtonOk, EventArgs.Empty)
                                      End Sub)

            Assert.Equal(DialogResult.OK, result)
            Assert.Empty(ui.Messages)
            Dim id = CInt(apt.CustomFields("ID"))
            Dim stored = Row(id)
            Assert.Equal(CInt(AppointmentTypes.Customer), stored.col_AppointmentTypeID)
            Assert.Equal(customer, stored.col_CustomerID)
            Assert.Equal({animal}, Torritix.Roster.Utility.AnimalXMLDeserializeToList(stored.col_AnimalID))
            Assert.Equal(apt.Start, stored.col_StartDate)
            Assert.Contains("Rex", stored.col_Subject)
            Assert.False(stored.col_Deleted)
        Finally
            ui.Close()
        End Try
    End Sub

End Class
