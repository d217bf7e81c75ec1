' Reads roster labels from the data cache, drops deleted ones and filters by label type, draws a
' small color swatch for a label, and supplies a placeholder label with ID 0, an empty name and
' color -1.
Imports Torritix.data

''' <summary>
''' Class to handle Customlabels
''' </summary>
Public Class LabelHandler

#Region "Functions"


    Public Shared Function GetCustomLabels(pLabelType As Enumerators.LabelType) As List(Of Torritix.Data.tbl_RosterLabel)
        ' Labels with no type or type 0 count as generic and match any requested type, so asking
        ' for Roster (1) returns labels of type 1, type 0 and with no type.
        Dim labels = From l In Torritix.Data.DataCache.GetRosterLabels() _
                     Where Not l.col_Deleted _
                     And (l.col_AppointmentTypeID = pLabelType Or l.col_AppointmentTypeID Is Nothing Or l.col_AppointmentTypeID = 0) _
                     Select l
        Return labels.ToList

    End Function

    ''' <summary>
    ''' Get image for custom Label collors
    ''' </summary>
    Public Shared Function GetLabelImage(pLabel As Data.tbl_RosterLabel) As Drawing.Bitmap

        'Black Border
        Dim vBitmap16x16 = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        Using gr = Graphics.FromImage(vBitmap16x16)
            Using vBorderBrush As New SolidBrush(Color.Black)
                gr.FillRectangle(vBorderBrush, New Rectangle(0, 0, 16, 16))
            End Using
            ' col_Color must have a value here, or Value throws; the 14x14 fill leaves a one-pixel
            ' black frame from the 16x16 background.
            Using vFillBrush As New SolidBrush(Color.FromArgb(pLabel.col_Color.Value))
                gr.FillRectangle(vFillBrush, New Rectangle(1, 1, 14, 14))
            End Using
        End Using

        Return vBitmap16x16
    End Function

    Public Shared Function CreateEmptyLabel() As Data.tbl_RosterLabel
        Return New Data.tbl_RosterLabel() With _
            {.col_LabelID = 0, _
             .col_DisplayName = String.Empty, _
             .col_Color = -1
            }
    End Function


#End Region

End Class
