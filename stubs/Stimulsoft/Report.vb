' Stand-in for Stimulsoft Reports' StiReport (Stimulsoft.Report): loads a template (Template.vb),
' takes the program's connections, variables and data, renders text pages (Engine.vb), and shows,
' prints or exports them (Viewer.vb, Export.vb).
Imports System.Collections
Imports System.ComponentModel
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Namespace Stimulsoft.Report

    Public Enum StiReportCacheMode
        Off
        [On]
    End Enum

    ' Engine settings; the text renderer keeps no page cache, so they are only held.
    Public NotInheritable Class StiOptions
        Public NotInheritable Class Engine
            Public NotInheritable Class ReportCache
                Public Shared Property AmountOfProcessedPagesForStartGCCollect As Integer
                Public Shared Property AmountOfQuickAccessPages As Integer
            End Class
        End Class
    End Class

    Public NotInheritable Class StiConfig
        Public Shared ReadOnly Property Services As New List(Of Object)
    End Class

    Public Class StiReport
        Implements IDisposable

        Public Property Dictionary As New StiDictionary
        Public Property Pages As New StiPagesCollection
        Public Property ReportCacheMode As StiReportCacheMode

        ' The text of the last report rendered in this process (pages joined), for a look from outside.
        Public Shared Property LastRenderedText As String = ""

        Friend RenderedPages As List(Of String)

        Public Sub Load(path As String)
            Reset()
            StiTemplate.Load(Me, path)
        End Sub

        ' A report variable, as the program reads and sets it by name.
        Default Public Property Item(name As String) As Object
            Get
                Return Dictionary.Variables(name).ValueObject
            End Get
            Set(value As Object)
                Dictionary.Variables(name).ValueObject = value
            End Set
        End Property

        Public Function GetComponentByName(name As String) As StiComponent
            For Each page In Pages
                If String.Equals(page.Name, name, StringComparison.OrdinalIgnoreCase) Then Return page
                For Each band In page.Bands
                    If String.Equals(band.Name, name, StringComparison.OrdinalIgnoreCase) Then Return band
                    For Each c In band.Components
                        If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
                    Next
                Next
            Next
            Return Nothing
        End Function

        ' A DataSet gives each of its tables under its own name, and the first under the name given.
        Public Sub RegData(name As String, data As Object)
            If TypeOf data Is DataSet Then
                Dim ds As DataSet = data
                For Each t As DataTable In ds.Tables
                    Register(t.TableName, t)
                Next
                If ds.Tables.Count > 0 Then Register(name, ds.Tables(0))
            Else
                Register(name, ToTable(data))
            End If
        End Sub

        Public Sub RegBusinessObject(name As String, data As Object)
            Register(name, ToTable(data))
        End Sub

        Private Sub Register(name As String, table As DataTable)
            Dim src = Dictionary.DataSources(name)
            If src Is Nothing Then
                src = New StiDataSource With {.Name = name}
                Dictionary.DataSources.Add(src)
            End If
            src.Table = table
        End Sub

        ' A DataTable as it is; a list of objects as one row an object, one column a public property.
        Private Shared Function ToTable(data As Object) As DataTable
            If TypeOf data Is DataTable Then Return data
            If TypeOf data Is DataView Then Return CType(data, DataView).ToTable()
            Dim t As New DataTable
            Dim items As IEnumerable = If(TypeOf data Is IEnumerable, data, New Object() {data})
            Dim props As PropertyDescriptorCollection = Nothing
            For Each o In items
                If props Is Nothing Then
                    props = TypeDescriptor.GetProperties(o)
                    For Each p As PropertyDescriptor In props
                        t.Columns.Add(p.Name, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType))
                    Next
                End If
                Dim r = t.NewRow()
                For Each p As PropertyDescriptor In props
                    r(p.Name) = If(p.GetValue(o), DBNull.Value)
                Next
                t.Rows.Add(r)
            Next
            Return t
        End Function

        ' Checks that every band's source, group condition and expression names something known.
        Public Sub Compile()
            StiEngine.Check(Me)
            RenderedPages = Nothing
        End Sub

        Public Sub Render(Optional showProgress As Boolean = True)
            RenderedPages = New StiEngine(Me).Run()
            LastRenderedText = RenderedText()
        End Sub

        Friend Function RenderedText() As String
            Return String.Join(vbCrLf & New String("="c, 40) & vbCrLf, RenderedPages)
        End Function

        ' Renders (unless rendered already) and opens the pages in a window.
        Public Sub Show()
            If RenderedPages Is Nothing Then Render()
            Dim viewer As New StiViewerForm(Me)
            viewer.Show()
        End Sub

        Friend Sub Print()
            If RenderedPages Is Nothing Then Render()
            StiViewerForm.Print(Me)
        End Sub

        Public Sub Reset()
            Dictionary = New StiDictionary
            Pages = New StiPagesCollection
            RenderedPages = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RenderedPages = Nothing
        End Sub
    End Class

End Namespace
