Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components

''' <summary>
''' Collects the year (exercício), the month and the optional razão, rota and sequência filters,
''' then opens the water-charge report built from them.
''' </summary>
Public Class FrmRelConfCalculoAgua

    ''' <summary>
    ''' Checks the year and month, then loads the template from wk_caminho_rel and points it at the
    ''' rel_caminho database. It rewrites the SQL behind DataBand1 and compiles and shows the
    ''' report. Any exception, including a failing Long.Parse or DirectCast, ends in one generic
    ''' message box.
    ''' </summary>
    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click

        Try
            ' Only emptiness is checked here, so text that is not a number makes Long.Parse throw
            ' below, and the Catch handles it.
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' The DropDownList style blocks typing a month, so -1 means nothing was picked.
            If cmbMes.SelectedIndex = -1 Then
                MsgBox("Selecione o mês!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim relatorio As StiReport = New StiReport()
            relatorio.Load(wk_caminho_rel & "\rel_calculo_agua.mrt")

            'seta conexao referente a empresa que selecionou
            relatorio.Dictionary.Databases.Clear()
            ' Clearing first drops the template's own connections, so the report reads only from
            ' the database added here under the name fonte_dados.
            relatorio.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

            ' Joins the user code and name with a hyphen, for example 15 and ADMIN give
            ' "15-ADMIN".
            relatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

            ' DirectCast throws if DataBand1 is missing or its source is not an SQL source, and
            ' the Catch below handles that.
            Dim dataBand As StiDataBand = DirectCast(relatorio.GetComponentByName("DataBand1"), StiDataBand)
            Dim sqlSource As StiSqlSource = DirectCast(dataBand.DataSource, StiSqlSource)
            Dim sql As String
            ' valor_total adds the four charge columns. Because of the inner joins, a calculation
            ' row shows only when its cadastro has a connection record, a contributor and a
            ' category. The month comes from the list order: index 2 ("3 - Março") gives mes = 3.
            ' Rows with data_exclusao set are excluded.
            sql = "SELECT tb_calculo_agua.exercicio, tb_calculo_agua.mes, tb_calculo_agua.cadastro, tb_calculo_agua.valor_agua, tb_calculo_agua.valor_esgoto, tb_calculo_agua.valor_expediente, tb_calculo_agua.valor_servicos, tb_calculo_agua.vencimento, tb_contribuinte.nome, ( tb_calculo_agua.valor_agua + tb_calculo_agua.valor_esgoto + tb_calculo_agua.valor_expediente + tb_calculo_agua.valor_servicos ) AS valor_total,tb_calculo_agua.consumo,tb_cadlig_agua.categoria,tb_agua_categoria.descricao " & _
            "FROM tb_contribuinte " & _
            "INNER JOIN tb_cadlig_agua " & _
            "ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " & _
            "INNER JOIN tb_calculo_agua " & _
            "ON tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro " & _
            "inner join tb_agua_categoria on tb_cadlig_agua.categoria = tb_agua_categoria.codigo " & _
            "WHERE tb_calculo_agua.exercicio = " & Long.Parse(TxtExercicio.Text) & " AND tb_calculo_agua.mes = " & cmbMes.SelectedIndex + 1 & _
            " AND tb_calculo_agua.data_exclusao IS NULL"

            ' Each filter adds an AND clause only when its box has text. With all three blank,
            ' every connection for the month is listed, and filled boxes narrow the list together.
            If TxtRazao.Text <> "" Then
                sql = sql & " and tb_cadlig_agua.razao = " & Long.Parse(TxtRazao.Text)
            End If

            If TxtRota.Text <> "" Then
                sql = sql & " and tb_cadlig_agua.rota = " & Long.Parse(TxtRota.Text)
            End If

            If TxtSequencia.Text <> "" Then
                sql = sql & " and tb_cadlig_agua.sequencia = " & Long.Parse(TxtSequencia.Text)
            End If

            ' The built query replaces the template's SQL, so it has to be set before Compile.
            sqlSource.SqlCommand = sql

            relatorio.Compile()
            relatorio.Show()

        Catch ex As Exception
            MsgBox("Erro ao Imprimir Relatório!", MsgBoxStyle.Critical)
        End Try


    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    ''' <summary>
    ''' Cancels the key whenever SoNumeros returns 0 for its character code, so the character never
    ''' reaches the box.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim resultado As Short
        resultado = Asc(e.KeyChar)
        resultado = SoNumeros(resultado)


        If resultado = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtRazao_TextChanged(sender As Object, e As EventArgs) Handles TxtRazao.TextChanged

    End Sub
    ''' <summary>
    ''' Same key filter as TxtExercicio_KeyPress.
    ''' </summary>
    Private Sub TxtRazao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRazao.KeyPress
        Dim resultado As Short
        resultado = Asc(e.KeyChar)
        resultado = SoNumeros(resultado)


        If resultado = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtRota_TextChanged(sender As Object, e As EventArgs) Handles TxtRota.TextChanged

    End Sub
    ''' <summary>
    ''' Same key filter as TxtExercicio_KeyPress.
    ''' </summary>
    Private Sub TxtRota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim resultado As Short
        resultado = Asc(e.KeyChar)
        resultado = SoNumeros(resultado)


        If resultado = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtSequencia_TextChanged(sender As Object, e As EventArgs) Handles TxtSequencia.TextChanged

    End Sub
    ''' <summary>
    ''' Same key filter as TxtExercicio_KeyPress.
    ''' </summary>
    Private Sub TxtSequencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSequencia.KeyPress
        Dim resultado As Short
        resultado = Asc(e.KeyChar)
        resultado = SoNumeros(resultado)


        If resultado = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
