Namespace My.Resources

    ''' <summary>
    ''' The project's strings, read from My Project\Resources.resx, and its images. The images are
    ''' blank placeholders of their size, made in code.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Torritix.Roster.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property _Delete() As String
            Get
                Return ResourceManager.GetString("_Delete", Culture)
            End Get
        End Property

        Friend ReadOnly Property AnimalRegNo() As String
            Get
                Return ResourceManager.GetString("AnimalRegNo", Culture)
            End Get
        End Property

        Friend ReadOnly Property Appointment_Delete() As String
            Get
                Return ResourceManager.GetString("Appointment_Delete", Culture)
            End Get
        End Property

        Friend ReadOnly Property AppointmentHasVisitRegistered() As String
            Get
                Return ResourceManager.GetString("AppointmentHasVisitRegistered", Culture)
            End Get
        End Property

        Friend ReadOnly Property AppointmentsImported() As String
            Get
                Return ResourceManager.GetString("AppointmentsImported", Culture)
            End Get
        End Property

        Friend ReadOnly Property AppointmentTime() As String
            Get
                Return ResourceManager.GetString("AppointmentTime", Culture)
            End Get
        End Property

        Friend ReadOnly Property Completed() As String
            Get
                Return ResourceManager.GetString("Completed", Culture)
            End Get
        End Property

        Friend ReadOnly Property CreatedBy() As String
            Get
                Return ResourceManager.GetString("CreatedBy", Culture)
            End Get
        End Property

        Friend ReadOnly Property DataChanged() As String
            Get
                Return ResourceManager.GetString("DataChanged", Culture)
            End Get
        End Property

        Friend ReadOnly Property DefaultWorktime() As String
            Get
                Return ResourceManager.GetString("DefaultWorktime", Culture)
            End Get
        End Property

        Friend ReadOnly Property Delegee() As String
            Get
                Return ResourceManager.GetString("Delegee", Culture)
            End Get
        End Property

        Friend ReadOnly Property DeleteFailed() As String
            Get
                Return ResourceManager.GetString("DeleteFailed", Culture)
            End Get
        End Property

        Friend ReadOnly Property DeleteLabelConfirm() As String
            Get
                Return ResourceManager.GetString("DeleteLabelConfirm", Culture)
            End Get
        End Property

        Friend ReadOnly Property DeleteNotPermitted() As String
            Get
                Return ResourceManager.GetString("DeleteNotPermitted", Culture)
            End Get
        End Property

        Friend ReadOnly Property Description() As String
            Get
                Return ResourceManager.GetString("Description", Culture)
            End Get
        End Property

        Friend ReadOnly Property DiseaseHistory() As String
            Get
                Return ResourceManager.GetString("DiseaseHistory", Culture)
            End Get
        End Property

        Friend ReadOnly Property DisplayNameLenght() As String
            Get
                Return ResourceManager.GetString("DisplayNameLenght", Culture)
            End Get
        End Property

        Friend ReadOnly Property DisplayNameMissing() As String
            Get
                Return ResourceManager.GetString("DisplayNameMissing", Culture)
            End Get
        End Property

        Friend ReadOnly Property DoubleClickToShowHide() As String
            Get
                Return ResourceManager.GetString("DoubleClickToShowHide", Culture)
            End Get
        End Property

        Friend ReadOnly Property EditedBy() As String
            Get
                Return ResourceManager.GetString("EditedBy", Culture)
            End Get
        End Property

        Friend ReadOnly Property Employee_Delete() As String
            Get
                Return ResourceManager.GetString("Employee_Delete", Culture)
            End Get
        End Property

        Friend ReadOnly Property Employee_DeleteFailed() As String
            Get
                Return ResourceManager.GetString("Employee_DeleteFailed", Culture)
            End Get
        End Property

        Friend ReadOnly Property Employee_DeleteWithExistingAppointment_Part1() As String
            Get
                Return ResourceManager.GetString("Employee_DeleteWithExistingAppointment_Part1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Employee_DeleteWithExistingAppointment_Part2() As String
            Get
                Return ResourceManager.GetString("Employee_DeleteWithExistingAppointment_Part2", Culture)
            End Get
        End Property

        Friend ReadOnly Property Employee_NoWorkTimeSet() As String
            Get
                Return ResourceManager.GetString("Employee_NoWorkTimeSet", Culture)
            End Get
        End Property

        Friend ReadOnly Property Employee_Select() As String
            Get
                Return ResourceManager.GetString("Employee_Select", Culture)
            End Get
        End Property

        Friend ReadOnly Property Employees() As String
            Get
                Return ResourceManager.GetString("Employees", Culture)
            End Get
        End Property

        Friend ReadOnly Property EmployeeWorkAssignment() As String
            Get
                Return ResourceManager.GetString("EmployeeWorkAssignment", Culture)
            End Get
        End Property

        Friend ReadOnly Property EmployeeWorkTime() As String
            Get
                Return ResourceManager.GetString("EmployeeWorkTime", Culture)
            End Get
        End Property

        Friend ReadOnly Property Function_Delete() As String
            Get
                Return ResourceManager.GetString("Function_Delete", Culture)
            End Get
        End Property

        Friend ReadOnly Property Function_DeleteFailed() As String
            Get
                Return ResourceManager.GetString("Function_DeleteFailed", Culture)
            End Get
        End Property

        Friend ReadOnly Property Function_DeleteWithExistingAppointment_Part1() As String
            Get
                Return ResourceManager.GetString("Function_DeleteWithExistingAppointment_Part1", Culture)
            End Get
        End Property

        Friend ReadOnly Property Function_DeleteWithExistingAppointment_Part2() As String
            Get
                Return ResourceManager.GetString("Function_DeleteWithExistingAppointment_Part2", Culture)
            End Get
        End Property

        Friend ReadOnly Property Function_NoWorkTimeSet() As String
            Get
                Return ResourceManager.GetString("Function_NoWorkTimeSet", Culture)
            End Get
        End Property

        Friend ReadOnly Property Function_Select() As String
            Get
                Return ResourceManager.GetString("Function_Select", Culture)
            End Get
        End Property

        Friend ReadOnly Property Functions() As String
            Get
                Return ResourceManager.GetString("Functions", Culture)
            End Get
        End Property

        Friend ReadOnly Property FunctionWorkTime() As String
            Get
                Return ResourceManager.GetString("FunctionWorkTime", Culture)
            End Get
        End Property

        Friend ReadOnly Property GeneralRateEOC() As String
            Get
                Return ResourceManager.GetString("GeneralRateEOC", Culture)
            End Get
        End Property

        Friend ReadOnly Property GroupByDate() As String
            Get
                Return ResourceManager.GetString("GroupByDate", Culture)
            End Get
        End Property

        Friend ReadOnly Property GroupByFunction() As String
            Get
                Return ResourceManager.GetString("GroupByFunction", Culture)
            End Get
        End Property

        Friend ReadOnly Property ImportTimeReservation() As String
            Get
                Return ResourceManager.GetString("ImportTimeReservation", Culture)
            End Get
        End Property

        Friend ReadOnly Property LabelMenuItem() As String
            Get
                Return ResourceManager.GetString("LabelMenuItem", Culture)
            End Get
        End Property

        Friend ReadOnly Property LabelMissing() As String
            Get
                Return ResourceManager.GetString("LabelMissing", Culture)
            End Get
        End Property

        Friend ReadOnly Property Message_EmployeeNonWorkingHoursPart2() As String
            Get
                Return ResourceManager.GetString("Message_EmployeeNonWorkingHoursPart2", Culture)
            End Get
        End Property

        Friend ReadOnly Property Message_FunctionNonWorkingHoursPart2() As String
            Get
                Return ResourceManager.GetString("Message_FunctionNonWorkingHoursPart2", Culture)
            End Get
        End Property

        Friend ReadOnly Property Message_StartEndDate() As String
            Get
                Return ResourceManager.GetString("Message_StartEndDate", Culture)
            End Get
        End Property

        Friend ReadOnly Property MessageCustomerIsReferred() As String
            Get
                Return ResourceManager.GetString("MessageCustomerIsReferred", Culture)
            End Get
        End Property

        Friend ReadOnly Property MessageCustomerIsReferredConfirmation() As String
            Get
                Return ResourceManager.GetString("MessageCustomerIsReferredConfirmation", Culture)
            End Get
        End Property

        Friend ReadOnly Property OneTimeRateEOC() As String
            Get
                Return ResourceManager.GetString("OneTimeRateEOC", Culture)
            End Get
        End Property

        Friend ReadOnly Property OptionalAppointmentTime() As String
            Get
                Return ResourceManager.GetString("OptionalAppointmentTime", Culture)
            End Get
        End Property

        Friend ReadOnly Property PredefinedLabelDeleteWarning() As String
            Get
                Return ResourceManager.GetString("PredefinedLabelDeleteWarning", Culture)
            End Get
        End Property

        Friend ReadOnly Property PrintConfirmation() As String
            Get
                Return ResourceManager.GetString("PrintConfirmation", Culture)
            End Get
        End Property

        Friend ReadOnly Property PrivateAppointment() As String
            Get
                Return ResourceManager.GetString("PrivateAppointment", Culture)
            End Get
        End Property

        Friend ReadOnly Property ProposedAppointmentTime() As String
            Get
                Return ResourceManager.GetString("ProposedAppointmentTime", Culture)
            End Get
        End Property

        Friend ReadOnly Property PublicHolidayAddAppointment() As String
            Get
                Return ResourceManager.GetString("PublicHolidayAddAppointment", Culture)
            End Get
        End Property

        Friend ReadOnly Property RemoveLabel() As String
            Get
                Return ResourceManager.GetString("RemoveLabel", Culture)
            End Get
        End Property

        Friend ReadOnly Property ResourceMissing() As String
            Get
                Return ResourceManager.GetString("ResourceMissing", Culture)
            End Get
        End Property

        Friend ReadOnly Property Roster() As String
            Get
                Return ResourceManager.GetString("Roster", Culture)
            End Get
        End Property

        Friend ReadOnly Property SaveChanges() As String
            Get
                Return ResourceManager.GetString("SaveChanges", Culture)
            End Get
        End Property

        Friend ReadOnly Property SelectAssignee() As String
            Get
                Return ResourceManager.GetString("SelectAssignee", Culture)
            End Get
        End Property

        Friend ReadOnly Property SelectAssignment() As String
            Get
                Return ResourceManager.GetString("SelectAssignment", Culture)
            End Get
        End Property

        Friend ReadOnly Property UsedLabelDeleteWarning() As String
            Get
                Return ResourceManager.GetString("UsedLabelDeleteWarning", Culture)
            End Get
        End Property

        Friend ReadOnly Property VisitRegistered() As String
            Get
                Return ResourceManager.GetString("VisitRegistered", Culture)
            End Get
        End Property

        Friend ReadOnly Property WarningMessage() As String
            Get
                Return ResourceManager.GetString("WarningMessage", Culture)
            End Get
        End Property

        Friend ReadOnly Property Worktime() As String
            Get
                Return ResourceManager.GetString("Worktime", Culture)
            End Get
        End Property

        Private Function Blank(pSize As Integer) As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(pSize, pSize)
        End Function

        Friend ReadOnly Property Album_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property Back() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property Edit_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property Fglas() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property _Next() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property calendar_edit() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property delete() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property multifunction() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property realvista_3dgraphics_image_mapping_32() As Global.System.Drawing.Bitmap
            Get
                Return Blank(32)
            End Get
        End Property

        Friend ReadOnly Property save_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property vista_3dgraphics_select_object_16() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property vista_medical_search_appointment_scheduler_16() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

        Friend ReadOnly Property warning() As Global.System.Drawing.Bitmap
            Get
                Return Blank(16)
            End Get
        End Property

    End Module
End Namespace
