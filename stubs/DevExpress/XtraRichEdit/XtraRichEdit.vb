' Stand-in for DevExpress.XtraRichEdit (DevExpress WinForms): the document formats a rich-text cell is given in.
Namespace DevExpress.XtraRichEdit
    Public Enum DocumentFormat
        Undefined
        PlainText
        Rtf
        Html
        OpenXml
        Mht
    End Enum
End Namespace
