' Stand-in for Stimulsoft Reports' viewer window and printing: the rendered pages as read-only text,
' with a button that prints them through System.Drawing.Printing.
Imports System.Drawing.Printing

Namespace Stimulsoft.Report

    Friend Class StiViewerForm
        Inherits Form

        Friend ReadOnly Box As New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False,
            .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9)}

        Friend Sub New(report As StiReport)
            Text = "Visualizar relatório"
            Size = New Size(900, 700)
            Dim bar As New ToolStrip
            bar.Items.Add("Imprimir", Nothing, Sub()
                                                   Try
                                                       report.Print()
                                                   Catch ex As Exception
                                                       MessageBox.Show(ex.Message, Text)
                                                   End Try
                                               End Sub)
            Box.Text = report.RenderedText()
            Controls.Add(Box)
            Controls.Add(bar)
            AddHandler Shown, Sub() Box.Select(0, 0)
        End Sub

        Friend Shared Sub Print(report As StiReport)
            Dim index = 0
            Using doc As New PrintDocument, font As New Font(FontFamily.GenericMonospace, 8)
                AddHandler doc.PrintPage,
                    Sub(sender, e)
                        ' Each text page is drawn as one 8-point monospace block on its own sheet,
                        ' unlike Stimulsoft, which prints each component where the design places
                        ' it.
                        e.Graphics.DrawString(report.RenderedPages(index), font, Brushes.Black, e.MarginBounds.Location)
                        index += 1
                        e.HasMorePages = index < report.RenderedPages.Count
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Class

End Namespace
