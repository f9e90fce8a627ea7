Public Class FrmRelConsumoExcAgua
    ''' <summary>
    ''' Builds the query, optionally filtered by the typed year, points the report at the data
    ''' source in rel_caminho and shows the result.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim report As New Stimulsoft.Report.StiReport
        ' The template must define DataBand1 and the variable usuario, since both are looked up by
        ' name below.
        report.Load(wk_caminho_rel & "\rel_cons_exc_agua.mrt")

        'INSERE A STRING DE CONEXÃO NO RELATÓRIO
        report.Dictionary.Databases.Clear()
        ' Clearing first leaves a single database named fonte_dados, using the connection string
        ' in rel_caminho rather than whatever the template saved.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)) 'ATUALIZA A FONTE DE DADOS DO RELATÓRIO

        ' Printed as code, dash, name, for example 12-name.
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario


        'DATA BAND - DETALHAMENTO
        'DADOS REFERENTES AOS ITENS QUE COMPÕEM O DOCUMENTO. PODE SER REPETIDO NA PÁGINA QUANTAS VEZES FOR NECESSÁRIO



        'CONSULTA DETALHES
        Dim band1 As Stimulsoft.Report.Components.StiDataBand
        band1 = report.GetComponentByName("DataBand1")

        Dim fonte1 As Stimulsoft.Report.Dictionary.StiSqlSource
        ' The band's source is treated as an SQL source, so the template must bind DataBand1 to
        ' one.
        fonte1 = band1.DataSource

        Dim Wksql As String = ""
        Wksql = "SELECT tb_cadexcesso_agua.exercicio, tb_cadexcesso_agua.qtd_minima, tb_cadexcesso_agua.qtd_maxima, tb_cadexcesso_agua.valor_agua_resid, tb_cadexcesso_agua.valor_agua_comercial, tb_cadexcesso_agua.valor_agua_industrial, tb_cadexcesso_agua.valor_agua_outros, tb_cadexcesso_agua.valor_esgoto_resid, tb_cadexcesso_agua.valor_esgoto_comercial, tb_cadexcesso_agua.valor_esgoto_industrial, tb_cadexcesso_agua.valor_esgoto_outros FROM tb_cadexcesso_agua"
        ' An empty box lists every year; otherwise the text must parse as an integer, so "0815"
        ' filters on 815 while "20a4" shows a message and prints nothing.
        If TxtExercicio.Text <> "" Then
            Dim exercicio As Integer
            If Not Integer.TryParse(TxtExercicio.Text, exercicio) Then
                MsgBox("Exercício inválido.")
                Exit Sub
            End If
            Wksql = Wksql & " WHERE tb_cadexcesso_agua.exercicio = " & exercicio.ToString()
        End If

        ' Set before Compile so the compiled report runs this query.
        fonte1.SqlCommand = Wksql 'carrega o conteudo da variável

        report.Compile()
        report.Show()

    End Sub

    Private Sub FrmRelConsumoExcAgua_Load(sender As Object, e As EventArgs) Handles Me.Load
        TxtExercicio.Select()
    End Sub
End Class
