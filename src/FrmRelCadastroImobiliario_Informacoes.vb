''' <summary>
''' Builds and shows a Stimulsoft report of IPTU register totals, filtered by the year, exemption
''' type and register-code range entered on the form. On load, the exemption combo is filled from
''' tb_tipoisencao and left with nothing selected. The print button checks the text boxes, adds a
''' WHERE condition only for each filter that was filled in, and puts the finished query into the
''' report template's data band before compiling and showing it. It relies on the shared conn,
''' wk_caminho_rel, rel_caminho, WkCodUsuario and WkUsuario values.
''' </summary>
Public Class FrmRelCadastroImobiliario_Informacoes

    Sub AlimentaIsencao()
        Try

            ' Each item shows as "codigo - descricao", for example code 3 shows as "3 - " followed
            ' by its description. The codigo_sistema = 2 filter matches the one in the report
            ' query, so the combo offers only types the report can return.
            Dim sAdapter As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as descricao FROM tb_tipoisencao WHERE codigo_sistema = 2 ORDER BY codigo", conn)
            Dim sTable As New DataTable
            sAdapter.Fill(sTable)
            Me.CmbIsencao.DataSource = sTable.DefaultView
            Me.CmbIsencao.DisplayMember = "descricao"
            Me.CmbIsencao.ValueMember = "codigo"

        Catch ex As Exception
            ' If loading fails, the combo stays unbound and the form still opens.
            MsgBox("Erro ao buscar as informações do tipo de isencao")
        End Try
    End Sub

    Private Sub CmbIsencao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbIsencao.KeyUp
        ' Pressing Delete clears the selection, so SelectedValue becomes Nothing and printing
        ' drops the exemption filter.
        If e.KeyCode = Keys.Delete Then
            Me.CmbIsencao.SelectedIndex = -1
        End If
    End Sub

    Private Sub FrmRelCadastroImobiliario_Informacoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AlimentaIsencao()
        ' The form opens with no exemption chosen, so the report covers every type unless the user
        ' picks one.
        Me.CmbIsencao.SelectedValue = -1
        Me.TxtExercicio.Focus()
    End Sub

    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        Dim wSql As String = ""

        Dim report As New Stimulsoft.Report.StiReport

        Dim numero As Long
        ' An empty box means no filter for that field. Any box that is not empty must parse as a
        ' Long, so "2024a" is rejected. numero is used only for this check.
        If (Me.TxtExercicio.Text <> "" AndAlso Not Long.TryParse(Me.TxtExercicio.Text, numero)) OrElse
           (Me.TxtCodigoIni.Text <> "" AndAlso Not Long.TryParse(Me.TxtCodigoIni.Text, numero)) OrElse
           (Me.TxtCodigoFin.Text <> "" AndAlso Not Long.TryParse(Me.TxtCodigoFin.Text, numero)) Then
            MsgBox("Informe apenas números no exercício e nos cadastros.")
            Exit Sub
        End If

        ' Sums terreno, edificacao and testada_imovel for each year and exemption type. GROUP BY
        ' is added last so that every filter goes into the WHERE clause first.
        wSql = "SELECT ci.exercicio," &
               "CAST (ci.codigo_isencao AS VARCHAR)+'-'+UPPER (i.descricao) AS tipo_isencao," &
               "SUM (ci.terreno) AS total_terreno," &
               "SUM (ci.edificacao) AS total_edificacao," &
               "SUM (ci.testada_imovel) AS total_testada " &
               "FROM tb_cadastro_iptu ci " &
               "INNER JOIN tb_tipoisencao i ON ci.codigo_isencao=i.codigo " &
               "WHERE i.codigo_sistema=2"

        If Me.TxtExercicio.Text <> "" Then
            wSql = wSql & " AND ci.exercicio = " & Me.TxtExercicio.Text
        End If

        If Me.CmbIsencao.SelectedValue <> Nothing Then
            wSql = wSql & " AND ci.codigo_isencao = " & Me.CmbIsencao.SelectedValue
        End If

        ' With both codes, BETWEEN includes both ends. With only the start, the filter is >=; with
        ' only the end, it is <=; with neither, there is no filter. For example, 100 with an empty
        ' end box gives "ci.cadastro >= 100".
        If Me.TxtCodigoIni.Text <> "" Then
            If Me.TxtCodigoFin.Text = "" Then
                wSql = wSql & " AND ci.cadastro >= " & Me.TxtCodigoIni.Text
            Else
                wSql = wSql & " AND ci.cadastro BETWEEN " & Me.TxtCodigoIni.Text & " AND " & Me.TxtCodigoFin.Text
            End If
        Else
            If Me.TxtCodigoFin.Text <> "" Then
                wSql = wSql & " AND ci.cadastro <= " & Me.TxtCodigoFin.Text
            End If
        End If
        wSql = wSql & " GROUP BY ci.exercicio,ci.codigo_isencao,i.descricao ORDER BY ci.exercicio"

        report.Load(wk_caminho_rel & "\rel_cadastro_imobiliario_informacoes.mrt")
        ' The template must contain a band named DataBand1 whose data source is an SQL source,
        ' because its command is replaced with wSql.
        Dim dt As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
        Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource = dt.DataSource

        'conecta na fonte de dados. Nao estavam sendo carregado os parametros
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        sqlSource.SqlCommand = wSql


        ' Compiling comes after every dictionary change, so the new connection, variable and query
        ' all take effect.
        report.Compile()
        report.Show()

    End Sub
End Class
