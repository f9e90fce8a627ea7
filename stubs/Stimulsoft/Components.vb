' Stand-in for Stimulsoft Reports' page, band and component classes (Stimulsoft.Report.Components):
' what a template holds, with the members the program sets before rendering. Positions are text
' columns and lines (see Template.vb); Top and Height are kept but don't move anything.
Namespace Stimulsoft.Report.Components

    Public Class StiComponent
        Friend Name As String = ""
        Public Property Enabled As Boolean = True
        Public Property Top As Double
        Public Property Height As Double
        ' Text column, width in characters and line inside the band.
        Friend Left As Integer
        Friend Width As Integer
        Friend Line As Integer
        Friend Align As String = "left"
    End Class

    ' A text that may hold {expressions}.
    Public Class StiExpression
        Public Property Value As String = ""
        Public Overrides Function ToString() As String
            Return Value
        End Function
    End Class

    Public Class StiText
        Inherits StiComponent
        Public Property Text As New StiExpression
    End Class

    ' Images don't print in the text pages.
    Public Class StiImage
        Inherits StiComponent
        Public Property Image As Image
    End Class

    Public Class StiHorizontalLinePrimitive
        Inherits StiComponent
    End Class

    Public Class StiBand
        Inherits StiComponent
        Friend ReadOnly Components As New List(Of StiComponent)
    End Class

    Friend Class StiReportTitleBand
        Inherits StiBand
    End Class

    Friend Class StiReportSummaryBand
        Inherits StiBand
    End Class

    Public Class StiPageHeaderBand
        Inherits StiBand
    End Class

    Friend Class StiPageFooterBand
        Inherits StiBand
    End Class

    Friend Class StiHeaderBand
        Inherits StiBand
    End Class

    Friend Class StiFooterBand
        Inherits StiBand
    End Class

    Public Class StiGroupHeaderBand
        Inherits StiBand
        Public Property Condition As New StiExpression
    End Class

    Public Class StiGroupFooterBand
        Inherits StiBand
    End Class

    Public Class StiDataBand
        Inherits StiBand
        Friend Report As StiReport
        Friend DataSourceName As String = ""
        Friend Filter As String = ""
        Public Property FilterOn As Boolean = True
        ' Pairs of "ASC"/"DESC" and a column name.
        Public Property Sort As String() = New String() {}
        Public Property CalcInvisible As Boolean

        Public ReadOnly Property DataSource As Dictionary.StiDataSource
            Get
                Return Report.Dictionary.DataSources(DataSourceName)
            End Get
        End Property
    End Class

    Public Class StiMargins
        Public Property Left As Double
        Public Property Right As Double
        Public Property Top As Double
        Public Property Bottom As Double
    End Class

    Public Class StiPage
        Inherits StiComponent
        Public Property Margins As New StiMargins
        ' Characters a line and lines a page.
        Friend Columns As Integer = 100
        Friend Lines As Integer = 60
        Friend ReadOnly Bands As New List(Of StiBand)
    End Class

    Public Class StiPagesCollection
        Inherits List(Of StiPage)
    End Class

End Namespace
