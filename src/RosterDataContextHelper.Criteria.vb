' Filters roster appointments of type 5 by whichever optional criteria hold a valid edit value,
' newest start first. Each accepted criterion narrows resQuery in turn and most also add a caption
' entry to a ReportCriteriaHelper. Filters on plain columns stay query expressions, but the animal
' and resource filters read ids stored as XML, so they load the current rows into a list, drop
' non-matching rows and continue from that list. After such a step, every later filter runs on the
' loaded objects rather than in the database.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Data.Linq
Imports TorriTix.Data
Imports TorriTix.Common.StdLib
Imports DevExpress.XtraScheduler
Imports TorriTix.Common.Bll
Imports TorriTix.Common.Bll.LanguageLib

Partial Public Class RosterDataContextHelper
    Inherits TorriTixDataContext

    Public Function GetAppointmentsByCriteria(pCustomerID As Object, pUserID As Object, pAnimalId As Object, pLabelId As Integer?, pSubject As Object, pDateComparation As Object, pDate1 As Object, pDate2 As Object, _
                                              pTimeComparation As Object, pTime1 As Object, pTime2 As Object, pDescription As Object, _
                                              pResourceID As Object, pCustomer As String, pUser As String, pAnimal As String, pLabel As String, pResource As String, pIncludeInactiveAppointments As Boolean, _
                                              ByRef pSearchByFunction As Boolean) As List(Of tbl_RosterAppointment)

        ' Only appointments whose type id is 5 are considered, and this sort order carries through
        ' every later Where, so the result stays newest first.
        Dim resQuery = From a In Me.tbl_RosterAppointments
                       Where a.col_AppointmentTypeID = 5
                       Order By a.col_StartDate Descending

        ' Collects one caption per applied filter: a glossary label paired with the display text
        ' passed in alongside each id.
        Dim rh As New ReportCriteriaHelper

        If IsEditValueValid(pCustomerID) Then
            resQuery = resQuery.Where(Function(t) t.col_CustomerID.Value = CInt(pCustomerID))
            rh.AddCriteria(GetGlossaryResText(GlossaryResKeys.Customers), pCustomer)
        End If


        If IsEditValueValid(pUserID) Then
            resQuery = resQuery.Where(Function(t) t.col_UserID.Value = CInt(pUserID))
            rh.AddCriteria(GetGlossaryResText(GlossaryResKeys.User), pUser)
        End If

        ' The animal ids live in an XML column, so this filter cannot be a query predicate; a row
        ' is kept only when the deserialized "AnimalID" values include pAnimalId.
        If IsEditValueValid(pAnimalId) Then
            Dim list = resQuery.ToList
            For Each item In resQuery
                If Not Utility.XMLDeserializeToList(item.col_AnimalID, "Animal", "AnimalID").Contains(CInt(pAnimalId)) Then
                    list.Remove(item)
                End If
            Next

            ' Wrapping the filtered list keeps resQuery's type, but from here on every Where,
            ' including the date and time filters, is evaluated in memory over these rows.
            resQuery = list.AsQueryable
            rh.AddCriteria(GetGlossaryResText(GlossaryResKeys.Animals), pAnimal)
        End If


        ' The label filter applies only when both the label text and its id are valid, and unlike
        ' the other filters it adds no caption.
        If IsEditValueValid(pLabel) Then
            If IsEditValueValid(pLabelId) Then
                resQuery = resQuery.Where(Function(t) t.col_Label = CInt(pLabelId))
            End If
        End If

        '   Tipologia appuntamento
        If IsEditValueValid(pSubject) Then
            resQuery = resQuery.Where(Function(t) t.col_Subject.Contains(pSubject.ToString))
            rh.AddCriteria(GetGlossaryResText(GlossaryResKeys.Subject), pSubject.ToString)
        End If

        '   Data
        If IsEditValueValid(pDateComparation) Then
            ' A comparison value with no matching Case, or a missing date, adds no filter, though
            ' the date caption below is still added.
            Select Case CInt(pDateComparation)
                Case DateComparation.IsEqualTo
                    If pDate1 IsNot Nothing Then
                        ' The lower bound is inclusive and the upper exclusive: for pDate1 = 10 March 00:00
                        ' it keeps starts from that instant up to before 11 March 00:00.
                        resQuery = resQuery.Where(Function(t) t.col_StartDate >= CDate(pDate1) AndAlso t.col_StartDate < CDate(pDate1).AddDays(1))
                    End If
                Case DateComparation.IsBefore
                    If pDate1 IsNot Nothing Then
                        resQuery = resQuery.Where(Function(t) t.col_StartDate < CDate(pDate1))
                    End If
                Case DateComparation.IsAfter
                    If pDate1 IsNot Nothing Then
                        resQuery = resQuery.Where(Function(t) t.col_StartDate > CDate(pDate1))
                    End If
                ' Both bounds are exclusive here: with pDate1 = 1 March 00:00 and pDate2 = 5
                ' March, a start at exactly 1 March 00:00 is neither before nor after and is
                ' dropped.
                Case DateComparation.IsNotBetween
                    If pDate1 IsNot Nothing AndAlso pDate2 IsNot Nothing Then
                        resQuery = resQuery.Where(Function(t) t.col_StartDate < CDate(pDate1) OrElse t.col_StartDate > CDate(pDate2))
                    End If
            End Select


            rh.AddDateCriteria(CStr(pDateComparation), pDate1, pDate2)
        End If

        '   Ora
        If IsEditValueValid(pTimeComparation) Then
            ' Time filters compare only the time of day of the start, so a 09:30 limit matches
            ' appointments on any date.
            Select Case CInt(pTimeComparation)
                Case DateComparation.IsEqualTo
                    If pTime1 IsNot Nothing Then
                        ' Equality is exact to the tick, so a start at 09:30:15 does not equal a
                        ' 09:30 limit.
                        resQuery = resQuery.Where(Function(t) t.col_StartDate.TimeOfDay = CDate(pTime1).TimeOfDay)
                    End If
                Case DateComparation.IsBefore
                    If pTime1 IsNot Nothing Then
                        resQuery = resQuery.Where(Function(t) t.col_StartDate.TimeOfDay < CDate(pTime1).TimeOfDay)
                    End If
                Case DateComparation.IsAfter
                    If pTime1 IsNot Nothing Then
                        resQuery = resQuery.Where(Function(t) t.col_StartDate.TimeOfDay > CDate(pTime1).TimeOfDay)
                    End If
                Case DateComparation.IsNotBetween
                    If pTime1 IsNot Nothing AndAlso pTime2 IsNot Nothing Then
                        ' As with dates, starts falling exactly on pTime1 or pTime2 are excluded.
                        resQuery = resQuery.Where(Function(t) t.col_StartDate.TimeOfDay < CDate(pTime1).TimeOfDay OrElse t.col_StartDate.TimeOfDay > CDate(pTime2).TimeOfDay)
                    End If
            End Select

            rh.AddTimeCriteria(CStr(pTimeComparation), pTime1, pTime2)
        End If

        '   Descrizione
        If IsEditValueValid(pDescription) Then
            resQuery = resQuery.Where(Function(t) t.col_Description.Contains(pDescription.ToString))
            rh.AddCriteria(GetGlossaryResText(GlossaryResKeys.Description), pDescription.ToString)
        End If



        '  Filtro per risorsa individuale o funzione
        If pSearchByFunction Then
            ' The flag chooses which XML column holds the resource ids: the function column here,
            ' the employee column in the Else branch, both read from "ResourceId"/"Value"
            ' elements.
            If IsEditValueValid(pResourceID) Then
                Dim list = resQuery.ToList
                For Each item In resQuery
                    If Not Utility.XMLDeserializeToList(item.col_FunctionID, "ResourceId", "Value").Contains(CInt(pResourceID)) Then
                        list.Remove(item)
                    End If
                Next

                resQuery = list.AsQueryable
                rh.AddCriteria(GetGlossaryResText(GlossaryResKeys.ResourceLabel), pResource)
            End If
        Else
            If IsEditValueValid(pResourceID) Then
                Dim list = resQuery.ToList
                For Each item In resQuery
                    If Not Utility.XMLDeserializeToList(item.col_EmployeeID, "ResourceId", "Value").Contains(CInt(pResourceID)) Then
                        list.Remove(item)
                    End If
                Next

                resQuery = list.AsQueryable
                rh.AddCriteria(GetGlossaryResText(GlossaryResKeys.ResourceLabel), pResource)
            End If
        End If


        ' Materializes whatever filters remain, returning all type 5 appointments when no
        ' criterion is valid.
        Return resQuery.ToList
    End Function
End Class
