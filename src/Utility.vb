' Shared helpers for the scheduling screens: finding the current user and their resource, and
' turning resource and animal ID lists into and out of small XML strings kept in appointment
' custom fields. Others draw shapes and resize images, trim delegation lookups in grid editors,
' print an appointment confirmation, build visit rows and check email addresses. No fields are
' shared, so the methods keep no state between calls and can be used in any order.
' AnimalXMLSerialize writes an Animals root holding Animal elements with an AnimalID attribute.
' AnimalXMLDeserializeToList, PrintConfirmation and AnimalXMLDeserializeToAppointmentVisit read
' that format back.
Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports CommonRes
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports DevExpress.Utils.Serializing
Imports DevExpress.XtraScheduler.Xml
Imports DevExpress.XtraScheduler.UI
Imports Torritix.Data
Imports Torritix.Security
Imports System.Collections.Generic
Imports DevExpress.XtraEditors
Imports System.Xml
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions
Imports System.Net.Mail

Public Class Utility

#Region "Properties"

    ''' <summary>
    ''' Returns User.UserId; if reading it throws, the message is shown and the function falls
    ''' through to the Integer default, so callers get 0.
    ''' </summary>
    Public Shared Function GetCurrentUserID() As Integer
        Try
            Return User.UserId
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Linear search that returns the col_ID of the first employee whose col_RefUserID equals
    ''' pUserID; with a Nothing list or no match the function ends without Return and yields 0.
    ''' Example: employees (ID 4, user 9) and (ID 7, user 12) with pUserID 12 give 7.
    ''' </summary>
    Public Shared Function GetCurrentUserResourceID(pResourceList As List(Of tbl_RosterEmployee), pUserID As Integer) As Integer
        If pResourceList IsNot Nothing Then
            For Each resource In pResourceList
                If resource.col_RefUserID = pUserID Then
                    Return resource.col_ID
                End If
            Next

        End If
    End Function

    Public Shared Function GetCurrentUserDelegeeesList(pEmployeeID As Integer) As List(Of Integer)
        Dim l_List As New List(Of Integer)
        Dim l_Delegees As IQueryable(Of tbl_RosterEmployeeDelegate)
        Using l_Context As New TorriTixDataContext()
            l_Delegees = l_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployeeID)
            ' The query is enumerated inside the Using, so every col_Delegee value is copied into
            ' the plain list before the context is disposed and the caller never holds the query
            ' itself.
            For Each l_Employeedelegate In l_Delegees
                l_List.Add(l_Employeedelegate.col_Delegee)
            Next

        End Using
        Return l_List
    End Function

    ''' <summary>
    ''' GetElementsByTagName("*") matches every element at any depth in document order, root
    ''' included, so IDs may sit at any level. Only elements whose Value attribute is present,
    ''' non-empty and parses as an Integer add an ID; others are skipped silently. Example:
    ''' &lt;r&gt;&lt;i Value="3"/&gt;&lt;i Value="x"/&gt;&lt;i Value="8"/&gt;&lt;/r&gt; gives {3,
    ''' 8}. Nothing or an empty string gives an empty list; text that is not well-formed XML makes
    ''' LoadXml throw.
    ''' </summary>
    Public Shared Function DeserializeResourceIds(CustomField As String) As List(Of Integer)
        Dim ResourceIdsList As New List(Of Integer)
        Dim document As New XmlDocument()
        ' Load the XML document in the object model.
        If CustomField IsNot Nothing AndAlso CustomField <> String.Empty Then
            document.LoadXml(CustomField)

            Dim resourceNodes As XmlNodeList = document.GetElementsByTagName("*")

            For Each node As XmlNode In resourceNodes


                Dim attributesCollection As XmlAttributeCollection = node.Attributes
                If attributesCollection("Value") IsNot Nothing AndAlso Not String.IsNullOrEmpty(attributesCollection("Value").Value) Then
                    Dim l_id As Integer
                    ' TryParse guards the CInt below, so a non-numeric Value is skipped instead of
                    ' throwing.
                    If Integer.TryParse(attributesCollection("Value").Value, l_id) Then
                        Dim resourceId As Integer = CInt(attributesCollection("Value").Value)

                        ResourceIdsList.Add(resourceId)
                    End If
                End If

            Next

        End If
        Return ResourceIdsList
    End Function

    ''' <summary>
    ''' Same walk and filters as DeserializeResourceIds, but each parsed Integer is stored boxed in
    ''' a List(Of Object); empty input again gives an empty list.
    ''' </summary>
    Public Shared Function DeserializeResourceIdsToObjects(CustomField As String) As List(Of Object)
        Dim ResourceIdsList As New List(Of Object)
        Dim document As New XmlDocument()
        ' Load the XML document in the object model.
        If CustomField IsNot Nothing AndAlso CustomField <> String.Empty Then
            document.LoadXml(CustomField)

            Dim resourceNodes As XmlNodeList = document.GetElementsByTagName("*")

            For Each node As XmlNode In resourceNodes


                Dim attributesCollection As XmlAttributeCollection = node.Attributes
                If attributesCollection("Value") IsNot Nothing AndAlso Not String.IsNullOrEmpty(attributesCollection("Value").Value) Then
                    Dim l_id As Integer
                    If Integer.TryParse(attributesCollection("Value").Value, l_id) Then
                        Dim resourceId As Integer = CInt(attributesCollection("Value").Value)

                        ResourceIdsList.Add(resourceId)
                    End If
                End If

            Next

        End If
        Return ResourceIdsList
    End Function

    ''' <summary>
    ''' Turns the scheduler's resource ID collection into an XML string with the library's
    ''' persistence helper for that collection type.
    ''' </summary>
    Public Shared Function SerializeScheduleResourceIds(pIds As AppointmentResourceIdCollection) As String
        Dim CollectionPersistHelper As New AppointmentResourceIdCollectionXmlPersistenceHelper(pIds)
        Return CollectionPersistHelper.ToXml()

    End Function

    ''' <summary>
    ''' Not on a Byte gives the bitwise complement, that is 255 minus the channel, so R=200 becomes
    ''' 55 and 128 becomes 127; alpha is copied unchanged.
    ''' </summary>
    Public Shared Function Invert(srcColor As Color) As Color
        Dim r As Byte = CByte(Not srcColor.R)
        Dim g As Byte = CByte(Not srcColor.G)
        Dim b As Byte = CByte(Not srcColor.B)
        Return Color.FromArgb(CInt(srcColor.A), CInt(r), CInt(g), CInt(b))
    End Function

    ''' <summary>
    ''' Traces the outline clockwise: top line, top-right arc from 270 degrees, right line,
    ''' bottom-right arc from 0, bottom line, bottom-left arc from 90, left line, top-left arc from
    ''' 180. Each arc sweeps 90 degrees in a square of side radius*2. GraphicsPath joins each
    ''' segment's end to the next start with a straight line, and CloseFigure joins the last arc
    ''' back to the first line. Example: Rectangle(0,0,100,50) with radius 10 gives a top line from
    ''' (10,0) to (80,0) and a top-right arc in the box (80,0,20,20).
    ''' </summary>
    Public Shared Function CreateRoundedRectPath(r As Rectangle, radius As Integer) As GraphicsPath
        Dim path As GraphicsPath = New GraphicsPath()
        path.AddLine(r.Left + radius, r.Top, r.Left + r.Width - (radius * 2), r.Top)
        path.AddArc(r.Left + r.Width - (radius * 2), r.Top, radius * 2, radius * 2, 270, 90)
        path.AddLine(r.Left + r.Width, r.Top + radius, r.Left + r.Width, r.Top + r.Height - (radius * 2))
        path.AddArc(r.Left + r.Width - (radius * 2), r.Top + r.Height - (radius * 2), radius * 2, radius * 2, 0, 90)
        path.AddLine(r.Left + r.Width - (radius * 2), r.Top + r.Height, r.Left + radius, r.Top + r.Height)
        path.AddArc(r.Left, r.Top + r.Height - (radius * 2), radius * 2, radius * 2, 90, 90)
        path.AddLine(r.Left, r.Top + r.Height - (radius * 2), r.Left, r.Top + radius)
        path.AddArc(r.Left, r.Top, radius * 2, radius * 2, 180, 90)
        path.CloseFigure()
        Return path
    End Function

    ''' <summary>
    ''' Hands the image back through ByRef NewImage. GetUpperBound(0) &gt; 0 needs at least two
    ''' bytes, so an empty or one-byte array yields Nothing; a Nothing array or unreadable bytes
    ''' raise an exception that is caught and also yields Nothing. The stream stays open, since an
    ''' image loaded from a stream needs it for its lifetime.
    ''' </summary>
    Public Shared Sub Byte2Image(ByRef NewImage As Image, ByVal ByteArr() As Byte)
        Dim l_MemStream As MemoryStream
        Try
            If ByteArr.GetUpperBound(0) > 0 Then
                l_MemStream = New MemoryStream(ByteArr)
                NewImage = Image.FromStream(l_MemStream)
            Else
                NewImage = Nothing
            End If
        Catch ex As Exception
            NewImage = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies the source into a Bitmap, then draws it into a new bitmap whose sides are the source
    ''' sides times pScaleFactor. CType to Int32 rounds to nearest with ties to even, so a 101 by 40
    ''' image at 0.5 becomes 50 by 20. A factor giving a zero side makes the Bitmap constructor
    ''' throw. The intermediate bitmap and Graphics are disposed; the caller owns the returned
    ''' bitmap.
    ''' </summary>
    Public Shared Function ScaleImage(pScaleFactor As Single, pImage As Image) As Image
        Dim bm As New Bitmap(pImage)
        Dim bm2 As New Bitmap(CType(bm.Width * pScaleFactor, Int32), CType(bm.Height * pScaleFactor, Int32))
        Dim g As Graphics = Graphics.FromImage(bm2)
        g.DrawImage(bm, 0, 0, bm2.Width + 1, bm2.Height + 1)
        g.Dispose()
        bm.Dispose()
        Return bm2
    End Function

    ''' <summary>
    ''' Like ScaleImage, but the target size is given directly, so the aspect ratio is not kept: a
    ''' 200 by 100 image sized to 50 by 50 is narrowed four times but shortened only twice.
    ''' </summary>
    Public Shared Function SizeImage(pWidth As Single, pHeight As Single, pImage As Image) As Image
        Dim bm As New Bitmap(pImage)
        Dim bm2 As New Bitmap(CType(pWidth, Int32), CType(pHeight, Int32))
        Dim g As Graphics = Graphics.FromImage(bm2)
        g.DrawImage(bm, 0, 0, bm2.Width + 1, bm2.Height + 1)
        g.Dispose()
        bm.Dispose()
        Return bm2

    End Function

    ''' <summary>
    ''' Requires the grid's active editor to be a LookUpEdit whose DataSource is an array. OfType
    ''' keeps only its tbl_RosterEmployee items in a new list. Each tbl_RosterEmployee1 reached
    ''' through pEmployee's delegations is then taken out, and the data source itself is left
    ''' unchanged.
    ''' </summary>
    Public Shared Function FilterEmployeeDelegees(pGridView As GridView, pEmployee As tbl_RosterEmployee) As List(Of tbl_RosterEmployee)
        Dim l_List As New List(Of tbl_RosterEmployee)
        Dim lookupEdit As DevExpress.XtraEditors.LookUpEdit = CType(pGridView.ActiveEditor, LookUpEdit)
        Dim lookUpDataSource As Array = CType(lookupEdit.Properties.DataSource, Array)
        'Get current Employees from Datasource
        l_List.AddRange(lookUpDataSource.OfType(Of tbl_RosterEmployee).ToList())

        'Remove Delegating employee and employees he cannot delegate to from list
        For Each l_Employeedelegate As tbl_RosterEmployeeDelegate In pEmployee.tbl_RosterEmployeeDelegates
            ' Remove takes out only the first matching entry, so an employee listed twice in the
            ' data source stays in once.
            If l_List.Contains(l_Employeedelegate.tbl_RosterEmployee1) Then
                l_List.Remove(l_Employeedelegate.tbl_RosterEmployee1)
            End If
        Next
        Return l_List
    End Function

    ''' <summary>
    ''' Same filtering as FilterEmployeeDelegees, driven by the function's delegations and their
    ''' tbl_RosterEmployee. When the editor has no data source it returns Nothing rather than an
    ''' empty list, so callers must check for Nothing.
    ''' </summary>
    Public Shared Function FilterFunctionDelegees(pGridView As GridView, pFunction As tbl_RosterFunction) As List(Of tbl_RosterEmployee)
        Dim l_List As New List(Of tbl_RosterEmployee)
        Dim lookupEdit As DevExpress.XtraEditors.LookUpEdit = CType(pGridView.ActiveEditor, LookUpEdit)
        Dim lookUpDataSource As Array = CType(lookupEdit.Properties.DataSource, Array)
        If lookUpDataSource Is Nothing Then Return Nothing
        'Get current Employees from Datasource
        l_List.AddRange(lookUpDataSource.OfType(Of tbl_RosterEmployee).ToList())

        'Remove Delegating employee and employees he cannot delegate to from list
        For Each l_Employeedelegate As tbl_RosterFunctionDelegate In pFunction.tbl_RosterFunctionDelegates
            If l_List.Contains(l_Employeedelegate.tbl_RosterEmployee) Then
                l_List.Remove(l_Employeedelegate.tbl_RosterEmployee)
            End If
        Next
        Return l_List
    End Function

    ''' <summary>
    ''' Reads checked items in list order; each must be a ResourceCheckedListBoxItem whose
    ''' Resource.Id converts with CInt, otherwise the cast throws.
    ''' </summary>
    Public Shared Function GetCheckedResourcesList(pResourceControl As ResourcesCheckedListBoxControl) As List(Of Integer)
        Dim l_Resources As New List(Of Integer)
        For i As Integer = 0 To pResourceControl.CheckedItems.Count - 1
            Dim l_ResourceID As Integer = CInt(CType(pResourceControl.CheckedItems(i), ResourceCheckedListBoxItem).Resource.Id)
            l_Resources.Add(l_ResourceID)
        Next

        Return l_Resources
    End Function

    ''' <summary>
    ''' Writes one Animal element per checked item, taking the ID from the ShortAnimal in its Tag;
    ''' with nothing checked the result is "&lt;Animals&gt;&lt;/Animals&gt;". Example: IDs 3 and 9
    ''' give &lt;Animals&gt;&lt;Animal AnimalID="3"/&gt;&lt;Animal
    ''' AnimalID="9"/&gt;&lt;/Animals&gt;.
    ''' </summary>
    Public Shared Function AnimalXMLSerialize(pAnimalList As ListView) As String
        Dim l_Build As New StringBuilder
        l_Build.Append("<Animals>")
        For Each l_ListItem As ListViewItem In pAnimalList.Items
            If l_ListItem.Checked Then
                Dim l_ID = DirectCast(l_ListItem.Tag, ShortAnimal).col_ID
                l_Build.Append("<Animal AnimalID=""" & l_ID.ToString & """/>")
            End If
        Next
        l_Build.Append("</Animals>")

        Return l_Build.ToString
    End Function

    ''' <summary>
    ''' Single-animal form of the same XML: 5 gives &lt;Animals&gt;&lt;Animal
    ''' AnimalID="5"/&gt;&lt;/Animals&gt;.
    ''' </summary>
    Public Shared Function AnimalXMLSerialize(pAnimalId As Integer) As String
        Dim l_Build As New StringBuilder
        l_Build.Append("<Animals>")

        l_Build.Append("<Animal AnimalID=""" & pAnimalId.ToString & """/>")

        l_Build.Append("</Animals>")

        Return l_Build.ToString
    End Function

    ''' <summary>
    ''' Reverses AnimalXMLSerialize: each Animal element at any depth with an AnimalID attribute
    ''' adds one ID, in document order, duplicates kept. Nothing or an empty string gives an empty
    ''' list. A non-numeric AnimalID makes CInt throw, unlike the TryParse used for resource IDs.
    ''' </summary>
    Public Shared Function AnimalXMLDeserializeToList(pCustomField As String) As List(Of Integer)
        Dim l_Animals As New List(Of Integer)
        Dim l_XMLDocument As New XmlDocument
        Dim l_Nodes As XmlNodeList
        Dim l_Attributes As XmlAttributeCollection

        If pCustomField IsNot Nothing AndAlso pCustomField <> String.Empty Then
            l_XMLDocument.LoadXml(pCustomField)
            l_Nodes = l_XMLDocument.GetElementsByTagName("Animal")

            For Each l_Node As XmlNode In l_Nodes
                l_Attributes = l_Node.Attributes
                If l_Attributes("AnimalID") IsNot Nothing Then
                    l_Animals.Add(CInt(l_Attributes("AnimalID").Value))
                End If
            Next
        End If

        Return l_Animals
    End Function

    ''' <summary>
    ''' Reads the integer attribute pAttribute of every pElement element at any depth, as
    ''' AnimalXMLDeserializeToList does for Animal/AnimalID.
    ''' </summary>
    Public Shared Function XMLDeserializeToList(pCustomField As String, pElement As String, pAttribute As String) As List(Of Integer)
        Dim l_Ids As New List(Of Integer)
        ' A Nothing or empty field returns the empty list before any parsing, so LoadXml never
        ' sees empty input.
        If String.IsNullOrEmpty(pCustomField) Then Return l_Ids
        Dim l_XMLDocument As New XmlDocument
        l_XMLDocument.LoadXml(pCustomField)
        For Each l_Node As XmlNode In l_XMLDocument.GetElementsByTagName(pElement)
            ' Elements without the attribute are skipped; a present but non-numeric value makes
            ' CInt throw.
            If l_Node.Attributes(pAttribute) IsNot Nothing Then l_Ids.Add(CInt(l_Node.Attributes(pAttribute).Value))
        Next
        Return l_Ids
    End Function

    ''' <summary>
    ''' Prints the customer's confirmation of the appointment: who, when, where and for which
    ''' animals, in a print preview owned by pOwner.
    ''' </summary>
    Public Shared Sub PrintConfirmation(pAppointment As Appointment, pOwner As IWin32Window)
        If pAppointment Is Nothing Then Return
        ' Starts with the subject and a range built from the full date and short time of the
        ' start, a dash, then only the short time of the end, so an end on another day shows no
        ' date.
        Dim lines As New List(Of String) From {pAppointment.Subject, pAppointment.Start.ToString("f") & " - " & pAppointment.End.ToShortTimeString()}
        If Not String.IsNullOrEmpty(pAppointment.Location) Then lines.Add(pAppointment.Location)
        Using ctx As New TorriTixDataContext()
            Dim customerId As Object = pAppointment.CustomFields("CustomerID")
            ' Both Nothing and DBNull mean no customer; any other value must convert with CInt.
            If customerId IsNot Nothing AndAlso Not IsDBNull(customerId) Then
                Dim customer = ctx.tbl_Customers.FirstOrDefault(Function(c) c.col_ID = CInt(customerId))
                ' The customer name goes in at index 0 so it heads the printout above the subject.
                If customer IsNot Nothing Then lines.Insert(0, customer.col_Customer)
            End If
            ' If(..., "") turns a missing AnimalID field into an empty string, which
            ' AnimalXMLDeserializeToList maps to an empty list instead of failing.
            Dim animalIds As List(Of Integer) = AnimalXMLDeserializeToList(If(pAppointment.CustomFields("AnimalID"), "").ToString())
            ' AddRange runs the query at once, while the context is still open; names arrive in
            ' the order the query returns them.
            lines.AddRange(From a In ctx.tbl_Animals Where animalIds.Contains(a.col_ID) Select a.col_Name)
        End Using
        If Not String.IsNullOrEmpty(pAppointment.Description) Then lines.Add(pAppointment.Description)
        Using link As New DevExpress.XtraPrinting.PrintableComponentLink(New DevExpress.XtraPrinting.PrintingSystem())
            ' The handler draws all collected lines as one newline-joined string, top-left
            ' aligned, in a rectangle the size of the client page area.
            AddHandler link.CreateReportHeaderArea, Sub(sender, e)
                                                        e.Graph.Font = New Font("Arial", 12)
                                                        e.Graph.StringFormat = New DevExpress.XtraPrinting.BrickStringFormat(StringAlignment.Near, StringAlignment.Near)
                                                        e.Graph.DrawString(String.Join(Environment.NewLine, lines), New RectangleF(PointF.Empty, e.Graph.ClientPageSize))
                                                    End Sub
            ' CreateDocument must run before the preview so the header handler has drawn the page;
            ' the modal dialog returns before the link is disposed.
            link.CreateDocument()
            link.ShowPreviewDialog(pOwner)
        End Using
    End Sub

    ' Create visits from appointment
    Public Shared Function AnimalXMLDeserializeToAppointmentVisit(ByVal pCustomField As String, pAppointmentID As Integer) As List(Of tbl_AppointmentVisit)
        ' Builds one tbl_AppointmentVisit per Animal element that has an AnimalID, filling the
        ' animal, the appointment and the journal ID looked up for that pair. The objects are only
        ' returned, not saved here. Empty input gives an empty list.
        Dim l_Animals As New List(Of tbl_AppointmentVisit)
        Dim l_XMLDocument As New XmlDocument
        Dim l_Nodes As XmlNodeList
        Dim l_Attributes As XmlAttributeCollection

        If pCustomField IsNot Nothing AndAlso pCustomField <> String.Empty Then
            l_XMLDocument.LoadXml(pCustomField)
            l_Nodes = l_XMLDocument.GetElementsByTagName("Animal")

            For Each l_Node As XmlNode In l_Nodes
                l_Attributes = l_Node.Attributes
                If l_Attributes("AnimalID") IsNot Nothing Then
                    Using l_Context As New Data.TorriTixDataContext()
                        Dim l_Visit As New tbl_AppointmentVisit
                        l_Visit.col_AnimalID = CInt(l_Attributes("AnimalID").Value)
                        l_Visit.col_JournalID = SchedulerService.Instance.GetJournalIDByVisit(pAppointmentID, CInt(l_Attributes("AnimalID").Value))
                        l_Visit.col_AppointmentID = pAppointmentID
                        l_Animals.Add(l_Visit)
                    End Using

                End If
            Next
        End If

        Return l_Animals
    End Function

    Public Shared Function IsValidEmailAddress(ByVal strEmail As String) As Boolean
        Dim pattern As String = "^[a-z0-9][_a-z0-9-\.]+@[_a-z0-9-\.]+\.([a-z]{2,4})$"
        ' A Nothing address makes Regex.IsMatch throw ArgumentNullException.
        Dim match As Boolean = Regex.IsMatch(strEmail, pattern, RegexOptions.IgnoreCase)
        If match Then
            Try
                ' A pattern match is then checked by the MailAddress constructor; only a
                ' FormatException from it turns the result to False.
                Dim addr As New System.Net.Mail.MailAddress(strEmail)
                ' mail address is valid
            Catch ex As FormatException
                ' mail address is invalid
                match = False
            End Try
        End If
        Return match
    End Function

#End Region

#Region "Functions"

#End Region

End Class
