' Stand-in for Stimulsoft Reports' rendering engine: runs the data sources on the program's
' connections and lays the enabled bands out as lines of text, page by page (format in Template.vb).
Imports System.Data.Common
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Namespace Stimulsoft.Report

    Friend Class StiEngine
        Private Shared ReadOnly Expr As New Regex("\{([^{}]*)\}")
        Private Shared ReadOnly Aggregate As New Regex("^(Sum|Count)\((.*)\)$", RegexOptions.IgnoreCase)

        Private ReadOnly report As StiReport
        Private ReadOnly pages As New List(Of String)
        Private ReadOnly tables As New Global.System.Collections.Generic.Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly current As New Global.System.Collections.Generic.Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)
        Private lines As New List(Of String)
        Private page As StiPage
        Private scope As New List(Of DataRow)

        Friend Sub New(report As StiReport)
            Me.report = report
        End Sub

        ' A band with the data band it belongs to: headers, group headers, group footers, footers.
        Private Class Block
            Public Plain As StiBand
            Public Data As StiDataBand
            Public Headers As New List(Of StiBand), Groups As New List(Of StiGroupHeaderBand)
            Public GroupFooters As New List(Of StiBand), Footers As New List(Of StiBand)
        End Class

        Friend Function Run() As List(Of String)
            For Each p In report.Pages.Where(Function(x) x.Enabled)
                page = p
                lines = New List(Of String)
                PrintBand(p.Bands.OfType(Of StiPageHeaderBand).FirstOrDefault())
                For Each b In Blocks(p)
                    If b.Plain IsNot Nothing Then PrintBand(b.Plain) Else PrintData(b)
                Next
                EndPage()
            Next
            Return pages
        End Function

        Private Shared Function Blocks(p As StiPage) As List(Of Block)
            Dim result As New List(Of Block)
            Dim pending As New Block, last As Block = Nothing
            For Each b In p.Bands
                If TypeOf b Is StiPageHeaderBand OrElse TypeOf b Is StiPageFooterBand Then Continue For
                If TypeOf b Is StiHeaderBand Then
                    pending.Headers.Add(b) : last = Nothing
                ElseIf TypeOf b Is StiGroupHeaderBand Then
                    pending.Groups.Add(b) : last = Nothing
                ElseIf TypeOf b Is StiDataBand Then
                    pending.Data = b : result.Add(pending) : last = pending : pending = New Block
                ElseIf last IsNot Nothing AndAlso TypeOf b Is StiGroupFooterBand Then
                    last.GroupFooters.Add(b)
                ElseIf last IsNot Nothing AndAlso TypeOf b Is StiFooterBand Then
                    last.Footers.Add(b)
                Else
                    result.Add(New Block With {.Plain = b})
                End If
            Next
            For Each b In pending.Headers.Concat(pending.Groups)
                result.Add(New Block With {.Plain = b})
            Next
            Return result
        End Function

        Private Sub PrintData(b As Block)
            Dim src = b.Data.DataSourceName
            Dim rows = BandRows(b.Data)
            Dim n = b.Groups.Count
            Dim keys As New List(Of String())
            For Each r In rows
                current(src) = r
                keys.Add(b.Groups.Select(Function(g) Evaluate(g.Condition.Value)).ToArray())
            Next
            ' The outermost group that changes between row i - 1 and row i (n: none; 0 at both ends).
            Dim breakAt = Function(i As Integer) As Integer
                              If i = 0 OrElse i = rows.Count Then Return 0
                              For g = 0 To n - 1
                                  If keys(i)(g) <> keys(i - 1)(g) Then Return g
                              Next
                              Return n
                          End Function

            scope = rows
            For Each h In b.Headers
                PrintBand(h)
            Next
            For i = 0 To rows.Count - 1
                current(src) = rows(i)
                For g = breakAt(i) To n - 1
                    Dim e = i + 1
                    While e < rows.Count AndAlso breakAt(e) > g : e += 1 : End While
                    scope = rows.GetRange(i, e - i)
                    PrintBand(b.Groups(g))
                Next
                scope = rows
                PrintBand(b.Data)
                For g = n - 1 To breakAt(i + 1) Step -1
                    Dim s = i
                    While s > 0 AndAlso breakAt(s) > g : s -= 1 : End While
                    scope = rows.GetRange(s, i - s + 1)
                    If n - 1 - g < b.GroupFooters.Count Then PrintBand(b.GroupFooters(n - 1 - g))
                Next
            Next
            scope = rows
            For Each f In b.Footers
                PrintBand(f)
            Next
        End Sub

        ' The band's rows: its source sorted as Sort says, then filtered while FilterOn; one empty row
        ' for a band with no source.
        Private Function BandRows(band As StiDataBand) As List(Of DataRow)
            If band.DataSourceName = "" Then Return New List(Of DataRow) From {Nothing}
            Dim view As New DataView(Table(band.DataSourceName))
            Dim order As New List(Of String), dir = "ASC"
            For Each s In If(band.Sort, New String() {})
                If s.ToUpperInvariant() = "ASC" OrElse s.ToUpperInvariant() = "DESC" Then dir = s Else order.Add("[" & s & "] " & dir)
            Next
            view.Sort = String.Join(",", order)
            Dim result = view.Cast(Of DataRowView).Select(Function(v) v.Row).ToList()
            If band.FilterOn AndAlso band.Filter <> "" Then
                result = result.Where(Function(r)
                                          current(band.DataSourceName) = r
                                          Return Matches(band.Filter, r)
                                      End Function).ToList()
            End If
            Return result
        End Function

        Private Function Matches(filter As String, row As DataRow) As Boolean
            ' Filters here are only comparisons joined by "and", with no "or", parentheses or
            ' function calls; each side is a quoted text, an {expression}, a column of the row or
            ' a bare literal. Stimulsoft compiles a filter as a full expression of the report
            ' language.
            For Each cond In Regex.Split(filter, "\s+and\s+", RegexOptions.IgnoreCase)
                Dim m = Regex.Match(cond.Trim(), "^(.+?)\s*(<>|!=|<=|>=|==|=|<|>)\s*(.+)$")
                If Not m.Success Then Throw New FormatException("filtro inválido: " & cond)
                Dim a = Term(m.Groups(1).Value, row), b = Term(m.Groups(3).Value, row)
                Dim c As Integer
                If IsNumeric(a) AndAlso IsNumeric(b) Then c = CDbl(a).CompareTo(CDbl(b)) Else c = String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
                Dim ok As Boolean
                Select Case m.Groups(2).Value
                    Case "=", "==" : ok = c = 0
                    Case "<>", "!=" : ok = c <> 0
                    Case "<" : ok = c < 0
                    Case "<=" : ok = c <= 0
                    Case ">" : ok = c > 0
                    Case Else : ok = c >= 0
                End Select
                If Not ok Then Return False
            Next
            Return True
        End Function

        Private Function Term(t As String, row As DataRow) As Object
            t = t.Trim()
            If t.StartsWith("'") AndAlso t.EndsWith("'") AndAlso t.Length > 1 Then Return t.Substring(1, t.Length - 2)
            If t.Contains("{") Then Return Evaluate(t)
            If row IsNot Nothing AndAlso row.Table.Columns.Contains(t) Then Return If(IsDBNull(row(t)), "", row(t))
            Return t
        End Function

        Private Function Table(name As String) As DataTable
            If tables.ContainsKey(name) Then Return tables(name)
            Dim src = report.Dictionary.DataSources(name)
            If src Is Nothing Then Throw New InvalidOperationException("Fonte de dados não encontrada: " & name)
            Dim t = If(TypeOf src Is StiSqlSource, Query(src), If(src.Table, New DataTable(name)))
            tables(name) = t
            Return t
        End Function

        Private Function Query(src As StiSqlSource) As DataTable
            Dim dbs = report.Dictionary.Databases
            Dim db = If(dbs.FirstOrDefault(Function(d) String.Equals(d.Name, src.DatabaseName, StringComparison.OrdinalIgnoreCase)), dbs.FirstOrDefault())
            If db Is Nothing Then Throw New InvalidOperationException("Nenhuma conexão para a fonte de dados " & src.Name)
            Using cn = db.CreateConnection(), cmd = cn.CreateCommand()
                cmd.CommandTimeout = src.CommandTimeout
                ' Each {variable} in the SQL text becomes a command parameter bound to the
                ' variable's value, and a name that isn't a variable stays as written; Stimulsoft
                ' instead evaluates the braces and writes the result into the query text.
                cmd.CommandText = Expr.Replace(src.SqlCommand,
                    Function(m)
                        Dim name = m.Groups(1).Value.Trim()
                        If Not report.Dictionary.Variables.Contains(name) Then Return m.Value
                        If Not cmd.Parameters.Contains("@" & name) Then
                            Dim p = cmd.CreateParameter()
                            p.ParameterName = "@" & name
                            p.Value = If(report.Dictionary.Variables(name).ValueObject, DBNull.Value)
                            cmd.Parameters.Add(p)
                        End If
                        Return "@" & name
                    End Function)
                ' A data source parameter @name takes the report variable of the same name.
                For Each m As Match In Regex.Matches(cmd.CommandText, "(?<![@\w])@(\w+)")
                    Dim name = m.Groups(1).Value
                    If report.Dictionary.Variables.Contains(name) AndAlso Not cmd.Parameters.Contains("@" & name) Then
                        Dim p = cmd.CreateParameter()
                        p.ParameterName = "@" & name
                        p.Value = If(report.Dictionary.Variables(name).ValueObject, DBNull.Value)
                        cmd.Parameters.Add(p)
                    End If
                Next
                Dim t As New DataTable(src.Name)
                db.CreateAdapter(cmd).Fill(t)
                Return t
            End Using
        End Function

        Private Function Evaluate(text As String) As String
            Return Expr.Replace(text, Function(m)
                                          Dim inner = m.Groups(1).Value, fmt = ""
                                          Dim k = inner.IndexOf(":"c)
                                          If k >= 0 Then fmt = inner.Substring(k + 1) : inner = inner.Substring(0, k)
                                          Return Format(Resolve(inner.Trim()), fmt)
                                      End Function)
        End Function

        Private Function Resolve(name As String) As Object
            ' Only Sum and Count are known here, taken over scope (the rows of the current group,
            ' or of the whole band). Stimulsoft offers more totals, such as Avg, Min and Max. Sum
            ' here reads the field named after the last dot and adds it up as Decimal, skipping
            ' DBNull.
            Dim m = Aggregate.Match(name)
            If m.Success Then
                If m.Groups(1).Value.ToLowerInvariant() = "count" Then Return scope.Count
                Dim field = m.Groups(2).Value.Substring(m.Groups(2).Value.LastIndexOf("."c) + 1).Trim()
                Dim total As Decimal = 0
                For Each r In scope
                    If r IsNot Nothing AndAlso Not IsDBNull(r(field)) Then total += CDec(r(field))
                Next
                Return total
            End If
            Select Case name.ToLowerInvariant()
                Case "pagenumber" : Return pages.Count + 1
                Case "today" : Return Date.Today
            End Select
            If report.Dictionary.Variables.Contains(name) Then Return report.Dictionary.Variables(name).ValueObject
            Dim dot = name.LastIndexOf("."c)
            If dot <= 0 Then Return Nothing
            Dim src = name.Substring(0, dot), col = name.Substring(dot + 1)
            Dim row As DataRow = Nothing
            If Not current.TryGetValue(src, row) Then
                Dim t = Table(src)
                If t.Rows.Count > 0 Then row = t.Rows(0)
            End If
            If row Is Nothing OrElse Not row.Table.Columns.Contains(col) Then Return Nothing
            Return row(col)
        End Function

        Private Shared Function Format(value As Object, fmt As String) As String
            ' An image value prints as nothing on these text pages, where Stimulsoft would draw
            ' it.
            If value Is Nothing OrElse IsDBNull(value) OrElse TypeOf value Is Image Then Return ""
            If fmt <> "" AndAlso TypeOf value Is IFormattable Then Return CType(value, IFormattable).ToString(fmt, Nothing)
            If TypeOf value Is Date Then
                Dim d As Date = value
                Return d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss"), CultureInfo.InvariantCulture)
            End If
            Return value.ToString()
        End Function

        Private Sub PrintBand(band As StiBand)
            If band Is Nothing OrElse Not band.Enabled Then Return
            Dim out = Compose(band)
            If TypeOf band IsNot StiPageHeaderBand AndAlso TypeOf band IsNot StiPageFooterBand Then
                Dim footer = page.Bands.OfType(Of StiPageFooterBand).FirstOrDefault()
                Dim room = page.Lines - If(footer Is Nothing OrElse Not footer.Enabled, 0, Compose(footer).Count)
                If lines.Count + out.Count > room AndAlso lines.Count > 0 Then
                    EndPage()
                    lines = New List(Of String)
                    PrintBand(page.Bands.OfType(Of StiPageHeaderBand).FirstOrDefault())
                End If
            End If
            lines.AddRange(out)
        End Sub

        Private Sub EndPage()
            PrintBand(page.Bands.OfType(Of StiPageFooterBand).FirstOrDefault())
            pages.Add(String.Join(vbCrLf, lines))
        End Sub

        ' The band's enabled components placed on text lines: at their column, within their width.
        Private Function Compose(band As StiBand) As List(Of String)
            Dim buf As New List(Of StringBuilder)
            For Each c In band.Components.Where(Function(x) x.Enabled)
                Dim width = If(c.Width > 0, c.Width, Math.Max(1, page.Columns - c.Left))
                Dim parts As List(Of String)
                If TypeOf c Is StiText Then
                    parts = Wrap(Evaluate(CType(c, StiText).Text.Value), width)
                ElseIf TypeOf c Is StiHorizontalLinePrimitive Then
                    parts = New List(Of String) From {New String("-"c, width)}
                Else
                    Continue For
                End If
                For k = 0 To parts.Count - 1
                    Dim s = parts(k)
                    If c.Align = "right" Then s = s.PadLeft(width) Else If c.Align = "center" Then s = s.PadLeft((width + s.Length) \ 2)
                    While buf.Count <= c.Line + k : buf.Add(New StringBuilder) : End While
                    Dim sb = buf(c.Line + k)
                    If sb.Length < c.Left + s.Length Then sb.Append(" "c, c.Left + s.Length - sb.Length)
                    For j = 0 To s.Length - 1
                        sb(c.Left + j) = s(j)
                    Next
                Next
            Next
            Return buf.Select(Function(sb) sb.ToString().TrimEnd()).ToList()
        End Function

        Private Shared Function Wrap(text As String, width As Integer) As List(Of String)
            Dim result As New List(Of String)
            For Each para In text.Replace(vbCrLf, vbLf).Split(ChrW(10))
                Do While para.Length > width
                    Dim cut = para.LastIndexOf(" "c, width)
                    If cut <= 0 Then cut = width
                    result.Add(para.Substring(0, cut).TrimEnd())
                    para = para.Substring(cut).TrimStart()
                Loop
                result.Add(para)
            Next
            Return result
        End Function

        ' What Compile checks: every data band's source exists, every group has a condition, and
        ' every expression names a variable, a known source, an aggregate or PageNumber/Today.
        Friend Shared Sub Check(report As StiReport)
            Dim d = report.Dictionary
            For Each band In report.Pages.SelectMany(Function(p) p.Bands)
                Dim texts As New List(Of String)
                If TypeOf band Is StiDataBand Then
                    Dim db As StiDataBand = band
                    If db.DataSourceName <> "" AndAlso d.DataSources(db.DataSourceName) Is Nothing Then
                        Throw New InvalidOperationException(band.Name & ": fonte de dados inexistente " & db.DataSourceName)
                    End If
                    texts.Add(db.Filter)
                End If
                If TypeOf band Is StiGroupHeaderBand Then
                    Dim cond = CType(band, StiGroupHeaderBand).Condition.Value
                    If cond.Trim() = "" Then Throw New InvalidOperationException(band.Name & ": grupo sem condição")
                    texts.Add(cond)
                End If
                texts.AddRange(band.Components.OfType(Of StiText).Select(Function(t) t.Text.Value))
                For Each m As Match In texts.SelectMany(Function(t) Expr.Matches(t).Cast(Of Match))
                    Dim name = m.Groups(1).Value.Split(":"c)(0).Trim()
                    Dim dot = name.LastIndexOf("."c)
                    If Aggregate.IsMatch(name) OrElse {"pagenumber", "today"}.Contains(name.ToLowerInvariant()) OrElse
                        d.Variables.Contains(name) OrElse (dot > 0 AndAlso d.DataSources(name.Substring(0, dot)) IsNot Nothing) Then Continue For
                    Throw New InvalidOperationException(band.Name & ": expressão desconhecida " & m.Value)
                Next
            Next
        End Sub

    End Class

End Namespace
