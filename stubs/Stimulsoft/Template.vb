' Stand-in for Stimulsoft Reports' template loader: reads a .mrt file written in the plain XML
' format below (not the maker's own format) into the report's dictionary and pages.
'
' Template format (src/Relatorios/<name>.mrt)
'   <Report>
'     <Variable name="usuario" value="" />          a variable and its default; the program sets it
'     <Variable name="Codigo_Inicial" />             one without a value is null (sent as NULL) until set
'     <DataSource name="logradouros" database="fonte_dados">
'       SELECT codigo, nome FROM tb_logradouro WHERE nome LIKE {inicial}
'     </DataSource>                                  SQL run on the connection the program adds under
'                                                    that name; a {Variable} in it is sent as parameter
'                                                    and an @name in it takes the variable of that name
'     <DataSource name="itens" />                    data the program hands by RegData/RegBusinessObject
'     <Page name="Page1" columns="100" lines="60" margins="1 1 1 1">
'       <PageHeader name="..."> ... </PageHeader>    top of every page; PageFooter: its end
'       <ReportTitle>, <ReportSummary>               once, where they stand
'       <Header>                                     once before the next Data band; Footer: once after it
'       <GroupHeader name="G1" condition="{logradouros.tipo}" />
'                                                    before the first row, and again each time the
'                                                    condition's value changes; GroupFooter after the
'                                                    Data band closes the innermost open group
'       <Data name="DataBand1" source="logradouros" sort="ASC,nome" filter="codigo &gt;= {De}">
'         <Text name="Text1" left="0" width="8" align="right">{logradouros.codigo}</Text>
'         <Text left="10" line="1">{logradouros.nome}</Text>
'         <Line name="Linha1" left="0" width="100" />
'         <Image name="Logo" />
'       </Data>                                      printed once a row of its source
'     </Page>
'   </Report>
' Bands and components: name (what the program looks up), enabled="false"; components: left (column),
' width (characters; default to the line's end, longer text wraps), line (inside the band), align
' (left, right, center). A Line prints dashes; an Image prints nothing.
' Expressions in {}: Source.Column (the current row; outside its band, the first row), Variable,
' Sum(Source.Column) and Count() (over the group in a group band, else over the Data band's rows),
' PageNumber, Today; a ":format" may follow, as in {itens.valor:N2}. Dates print as dd/MM/yyyy.
' sort: "ASC"/"DESC" then column names. filter: conditions joined by "and", each "a op b" with op one
' of = <> < <= > >=, and a, b columns of the row, numbers, 'text' or {expressions}; numbers compare as
' numbers. The program's FilterOn = False turns the filter off.
Imports System.Globalization
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Namespace Stimulsoft.Report

    Friend Module StiTemplate

        Friend Sub Load(report As StiReport, path As String)
            If Not File.Exists(path) AndAlso IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
            Dim root = XDocument.Load(path).Root
            For Each el In root.Elements()
                Select Case el.Name.LocalName
                    Case "Variable"
                        report.Dictionary.Variables(Attr(el, "name")).ValueObject = el.Attribute("value")?.Value
                    Case "DataSource"
                        If Attr(el, "database") = "" Then
                            report.Dictionary.DataSources.Add(New StiDataSource With {.Name = Attr(el, "name")})
                        Else
                            report.Dictionary.DataSources.Add(New StiSqlSource With {.Name = Attr(el, "name"),
                                .DatabaseName = Attr(el, "database"), .SqlCommand = el.Value.Trim()})
                        End If
                    Case "Page"
                        Dim page As New StiPage
                        Fill(page, el)
                        page.Columns = Int(el, "columns", 100)
                        page.Lines = Int(el, "lines", 60)
                        Dim m = Attr(el, "margins").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        If m.Length = 4 Then
                            page.Margins.Left = Num(m(0)) : page.Margins.Right = Num(m(1))
                            page.Margins.Top = Num(m(2)) : page.Margins.Bottom = Num(m(3))
                        End If
                        For Each bel In el.Elements()
                            page.Bands.Add(Band(report, bel))
                        Next
                        report.Pages.Add(page)
                    Case Else
                        Throw New FormatException(path & ": elemento desconhecido " & el.Name.LocalName)
                End Select
            Next
        End Sub

        Private Function Band(report As StiReport, el As XElement) As StiBand
            Dim b As StiBand
            Select Case el.Name.LocalName
                Case "ReportTitle" : b = New StiReportTitleBand
                Case "ReportSummary" : b = New StiReportSummaryBand
                Case "PageHeader" : b = New StiPageHeaderBand
                Case "PageFooter" : b = New StiPageFooterBand
                Case "Header" : b = New StiHeaderBand
                Case "Footer" : b = New StiFooterBand
                Case "GroupHeader" : b = New StiGroupHeaderBand With {.Condition = New StiExpression With {.Value = Attr(el, "condition")}}
                Case "GroupFooter" : b = New StiGroupFooterBand
                Case "Data"
                    Dim d As New StiDataBand With {.Report = report, .DataSourceName = Attr(el, "source"), .Filter = Attr(el, "filter")}
                    If Attr(el, "sort") <> "" Then d.Sort = Attr(el, "sort").Split(","c).Select(Function(s) s.Trim()).ToArray()
                    b = d
                Case Else
                    Throw New FormatException("banda desconhecida: " & el.Name.LocalName)
            End Select
            Fill(b, el)
            For Each cel In el.Elements()
                Dim c As StiComponent
                Select Case cel.Name.LocalName
                    Case "Text" : c = New StiText With {.Text = New StiExpression With {.Value = cel.Value}}
                    Case "Line" : c = New StiHorizontalLinePrimitive
                    Case "Image" : c = New StiImage
                    Case Else : Throw New FormatException("componente desconhecido: " & cel.Name.LocalName)
                End Select
                Fill(c, cel)
                c.Left = Int(cel, "left", 0)
                c.Width = Int(cel, "width", 0)
                c.Line = Int(cel, "line", 0)
                c.Align = If(Attr(cel, "align") = "", "left", Attr(cel, "align").ToLowerInvariant())
                b.Components.Add(c)
            Next
            Return b
        End Function

        Private Sub Fill(c As StiComponent, el As XElement)
            c.Name = Attr(el, "name")
            c.Enabled = Attr(el, "enabled").ToLowerInvariant() <> "false"
        End Sub

        Private Function Attr(el As XElement, name As String) As String
            Return If(el.Attribute(name)?.Value, "")
        End Function

        Private Function Int(el As XElement, name As String, dflt As Integer) As Integer
            Return If(Attr(el, name) = "", dflt, Integer.Parse(Attr(el, name), CultureInfo.InvariantCulture))
        End Function

        Private Function Num(s As String) As Double
            Return Double.Parse(s, CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
