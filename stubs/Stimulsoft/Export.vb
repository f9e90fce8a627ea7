' Stand-in for Stimulsoft Reports' PDF export (Stimulsoft.Report.Export): writes the rendered text
' pages as a plain PDF file, one PDF page a report page, in the Courier font.
Imports System.Globalization
Imports System.Text

Namespace Stimulsoft.Report.Export

    Public Class StiPdfExportService

        Public Sub ExportPdf(report As StiReport, fileName As String)
            If report.RenderedPages Is Nothing Then report.Render()
            Dim pages = report.RenderedPages
            Dim latin1 = Encoding.GetEncoding(28591)
            Dim widest = Math.Max(80, pages.SelectMany(Function(p) p.Split(ChrW(10))).Select(Function(l) l.TrimEnd().Length).DefaultIfEmpty(0).Max())
            ' The font size is fitted to the widest line across 535 points, unlike Stimulsoft,
            ' which keeps the components' own fonts. Courier glyphs are 0.6 em wide, so 100
            ' characters give 535 / 60 ≈ 8.92 pt, and lines of 80 or fewer stay at 10 pt.
            Dim size = Math.Min(10, 535 / (widest * 0.6))
            Dim objs As New List(Of String) From {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" & String.Join(" ", pages.Select(Function(p, i) (4 + 2 * i) & " 0 R")) & "] /Count " & pages.Count & " >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"}
            For i = 0 To pages.Count - 1
                Dim content As New StringBuilder
                content.AppendFormat(CultureInfo.InvariantCulture, "BT /F1 {0:0.##} Tf {1:0.##} TL 30 800 Td", size, size * 1.2).Append(vbLf)
                For Each line In pages(i).Replace(vbCr, "").Split(ChrW(10))
                    content.Append("(").Append(line.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")).Append(") Tj T*").Append(vbLf)
                Next
                content.Append("ET")
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * i) & " 0 R >>")
                objs.Add("<< /Length " & latin1.GetByteCount(content.ToString()) & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream")
            Next
            Using out As New FileStream(fileName, FileMode.Create)
                Dim write = Sub(s As String)
                                Dim b = latin1.GetBytes(s)
                                out.Write(b, 0, b.Length)
                            End Sub
                write("%PDF-1.4" & vbLf)
                Dim offsets As New List(Of Long)
                For i = 0 To objs.Count - 1
                    offsets.Add(out.Position)
                    write((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
                Next
                Dim xref = out.Position
                write("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each o In offsets
                    write(o.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                write("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            End Using
        End Sub

    End Class

End Namespace
