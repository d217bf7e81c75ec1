Option Strict On
Option Explicit On
Option Infer Off

Imports Torritix.Common.DevTypes
Imports Torritix.Data
Imports Torritix.Utility
Imports System.Data.Linq.SqlClient
Imports System.Drawing.Drawing2D
Imports Torritix.Common.Bll
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Outlook
Imports DevExpress.XtraScheduler.Localization

Partial Public Class Administration


#Region "Member_declarations_and_variables"

    ''' <summary>
    ''' Define the global DataContext
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Context As TorriTixDataContext

    ''' <summary>
    ''' DB aptpointment list המשמרות 
    ''' </summary>
    ''' <remarks></remarks>
    Private m_RosterAppointmentList As DBAppointmentList

    ''' <summary>
    ''' Remember VisibleTimeinterval to prevent loading twice
    ''' </summary>
    ''' <remarks></remarks>
    Private m_VisibleTime As DevExpress.XtraScheduler.TimeInterval


    ''' <summary>
    ''' Varibel to remember the Resource and time of dragoprtation
    ''' </summary>
    ''' <remarks></remarks>
    Private m_DragOnResource As Resource

    ''' <summary>
    ''' Varible to remember the draggerd employee
    ''' </summary>
    ''' <remarks></remarks>
    Private m_DraggedEmployee As tbl_RosterEmployee

    ''' <summary>
    ''' Varible to remember the draggerd function
    ''' </summary>
    ''' <remarks></remarks>
    Private m_DraggedFunction As tbl_RosterFunction

    Private m_EmployeeList As List(Of tbl_RosterEmployee)

    Private m_EmployeeFunctionList As List(Of tbl_RosterEmployeeFunction)

    Private m_FunctionList As List(Of tbl_RosterFunction)

    Private m_FreeTimeSearchControl As RosterFreeTimeCalculatorUserControl


    ''' <summary>
    ''' Until assigned, this holds the enum member whose underlying value is 0.
    ''' </summary>
    Private m_GroupBy As Enumerators.GroupByEnum


    Private m_SelectedClinic As tbl_Clinic


    ''' <summary>
    ''' This is Nothing until assigned, just like the department id list.
    ''' </summary>
    Private m_UnSelectedResources As List(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem)


    Private m_WorkTimeEmployeeAppointmentList As DBAppointmentList

    Private m_WorkTimeFunctionAppointmentList As DBAppointmentList

    Private m_PublicHolidaysAppointmentList As DBAppointmentList

    Private m_EOCRatesAppointmentList As DBAppointmentList

    ''' <summary>
    ''' Color Schemas für works und wares termine...Eigene Farbe
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SchedulerColorSchemas As SchedulerColorSchemaCollection

    ' Variable to store the drag image window handle

#End Region

#Region "CustomDraw_Properties-WorkTime Pattern , Private, FunctionsWorktimeDay"

#End Region


    ''' <summary>
    ''' Dim at class level declares Private instance fields, so each form has its own copy of these
    ''' three and each starts at 0.
    ''' </summary>
    Dim p As Integer

End Class
