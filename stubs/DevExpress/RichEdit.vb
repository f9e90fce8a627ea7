' Stand-in for DevExpress.XtraRichEdit.UI ribbon page groups: the program's designer creates and
' names them, and puts them on no form, so they only keep their settings.
Namespace XtraRichEdit.UI
    Public Class EditingRibbonPageGroup
        Inherits Component
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Glyph As Image
    End Class
    Public Class StylesRibbonPageGroup
        Inherits EditingRibbonPageGroup
    End Class
End Namespace
