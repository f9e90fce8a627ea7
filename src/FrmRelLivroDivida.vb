' Lists debt-ledger books from tb_livro_divida in a grid and prints the selected one as a
' Stimulsoft report. On load the year box is set to the current year and objGeral.AtualizarLivro
' runs before any query. The query button fills the grid through the shared connection conn, which
' is opened on demand and closed after each fill. The print button passes the selected row's year
' and book into the report.
Imports Arrecadacao.Tabelas
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ServiceModel

Public Class FrmRelLivroDivida
    Protected objGeral As New dbGeral
    Public Sub AlimentaGrid(ByVal Grid As DataGridView, ByVal Param As String)
        Try
            Dim DSBanco As New DataSet
            Dim strsql As String

            ' An empty text box lists every year; any other text, such as "2024", keeps only rows
            ' of that year.
            If Param <> "" Then
                strsql = "SELECT DISTINCT exercicio, livro,descricao FROM tb_livro_divida WHERE exercicio=@exercicio AND dt_exclusao IS NULL  ORDER BY exercicio, livro"
            Else
                strsql = "SELECT DISTINCT exercicio, livro,descricao FROM tb_livro_divida WHERE dt_exclusao IS NULL  ORDER BY exercicio, livro"
            End If

            Dim DaBanco As SqlDataAdapter
            Dim Sql As New SqlCommand(strsql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                If Param <> "" Then
                    ' The parameter is added only for the filtered query, and the text-box string
                    ' is converted to an integer when the command runs.
                    Sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = Param
                End If

                DaBanco = New SqlClient.SqlDataAdapter(Sql)
                DSBanco.EnforceConstraints = False

                DaBanco.Fill(DSBanco)
            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' conn is closed whether the fill succeeds or fails, so every call reopens it
                ' above.
                conn.Close()
                Sql.Dispose()
            End Try
            With Grid
                .RowHeadersVisible = False
                .DataSource = DSBanco
                ' The grid is bound to the first filled table, and the column indexes follow the
                ' SELECT order: year, book, description.
                .DataMember = DSBanco.Tables(0).ToString

                .Columns(0).HeaderText = "Exercício"
                .Columns(0).Width = 100

                .Columns(1).HeaderText = "Livro"
                .Columns(1).Width = 50

                .Columns(2).HeaderText = "Observação"
                .Columns(2).Width = 430

            End With
        Catch ex As Exception
        End Try
    End Sub


    Private Sub GerarRelatorio(exercicio As Integer, livro As Integer)
        Dim report As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel & "\rel_livro_divida_ativa.mrt")
        ' The database definitions saved in the .mrt are replaced by one named "fonte_dados" built
        ' from rel_caminho, so the report queries run against that connection.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))


        ' The cast expects DataBand1 to use a SQL source, whose timeout is raised to 120 seconds.
        Dim SourceData As Stimulsoft.Report.Components.StiDataBand = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim SQLSource As Stimulsoft.Report.Dictionary.StiSqlSource = CType(SourceData.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
        SQLSource.CommandTimeout = 120
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' Each value is stored under two names, so the plain and "_d" variants carry the same year
        ' and book.
        report.Item("exercicio") = exercicio
        report.Item("livro") = livro

        report.Item("exercicio_d") = exercicio
        report.Item("livro_d") = livro

        ' The report is compiled only after every value is set, then opened in the viewer.
        report.Compile()
        report.Show()

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Try

            Dim SelIndex As Integer
            ' GetFirstRow returns -1 when no row is selected, and then nothing is printed.
            SelIndex = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If (SelIndex > -1) Then
                GerarRelatorio(exercicio:=DtGrid.Rows(SelIndex).Cells(0).Value, livro:=DtGrid.Rows(SelIndex).Cells(1).Value)
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software: " & ex.Message & " ")
        End Try
    End Sub

    Private Sub btnConsulta_Click(sender As Object, e As EventArgs) Handles btnConsulta.Click
        AlimentaGrid(DtGrid, txtExercicio.Text)
    End Sub

    Private Sub FrmRelLivroDivida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtExercicio.Text = CStr(DateTime.Now.Year)
        objGeral.AtualizarLivro()
    End Sub

    Private Sub txtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key, and setting Handled drops that keystroke.
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
       
        End If
    End Sub
End Class
