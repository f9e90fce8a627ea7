' Builds and previews an IPTU calculation report for one exercise (year) from a Stimulsoft
' template. The load handler fills the exemption combo, and the key handlers keep the exercise and
' code boxes numeric. Button1_Click then checks the inputs and points the template at the
' fonte_dados connection. It writes a SQL query from the chosen exercise, the optional register
' code range and the optional exemption, sets it as the data band's command, and compiles and
' shows the report.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class frmRelCalculoIPTU
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        ' Exercicio is also placed straight into the SQL text, so it must parse as a Long before
        ' any query is built.
        Dim Exercicio As Long
        If Not Long.TryParse(TxtExercicio.Text, Exercicio) Then
            MsgBox("Exercício inválido!")
            Exit Sub
        End If

        Dim CodigoIni As Long
        Dim CodigoFin As Long
        ' The range is all or nothing: either box alone is rejected, and so is Ini 10 with Fin 5.
        ' When both are empty, CodigoIni and CodigoFin stay 0 and the filters below are skipped.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If
            If Not Long.TryParse(TxtCodigoIni.Text, CodigoIni) Or Not Long.TryParse(TxtCodigoFin.Text, CodigoFin) Then
                MsgBox("Código inválido!")
                Exit Sub
            End If
            If CodigoIni > CodigoFin Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If

        Dim Report As New StiReport

        Report.Load(wk_caminho_rel & "\rel_calculo_iptu.mrt")

        ' Drops the connections stored in the template and adds one named fonte_dados, built from
        ' rel_caminho, for the report's SQL source to run against.
        Report.Dictionary.Databases.Clear()
        Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' The DataBand1 source is cast to StiSqlSource so its SqlCommand can be replaced below,
        ' before compiling.
        Dim Band As Stimulsoft.Report.Components.StiDataBand = Report.GetComponentByName("DataBand1")
        Dim DataSource As Stimulsoft.Report.Dictionary.StiSqlSource = Band.DataSource


        Dim sql As String = ""

        ' Returns calculation rows joined to the property register, taxpayer, tax, sector,
        ' construction type, conservation state and street. Only rows with tax system 2 and no
        ' deletion date are kept, and both the register and the tax exercise must equal Exercicio.
        sql = "SELECT DISTINCT dbo.tb_calculo_iptu.id, dbo.tb_calculo_iptu.exercicio, dbo.tb_calculo_iptu.cadastro, dbo.tb_cadastro_iptu.contribuinte, dbo.tb_contribuinte.nome AS NomeContribuinte, dbo.tb_contribuinte.cpf AS CPFCOntribuinte, dbo.tb_contribuinte.rg AS RGContribuinte, dbo.tb_contribuinte.cnpj AS CNPJContribuinte, " & _
              "dbo.tb_calculo_iptu.inscricao, dbo.tb_calculo_iptu.tributo, dbo.tb_tributos.descricao AS TributoDesc, dbo.tb_tributos.sistema, dbo.tb_calculo_iptu.base AS BASEIPTU, dbo.tb_calculo_iptu.valor, dbo.tb_calculo_iptu.valor_venal, " & _
              "dbo.tb_calculo_iptu.usuario, dbo.tb_calculo_iptu.data, dbo.tb_calculo_iptu.data_exclusao, dbo.tb_calculo_iptu.usuario_exclusao, dbo.tb_cadastro_iptu.codigo_isencao, dbo.tb_tributos.exercicio, dbo.tb_calculo_iptu.valor_referencia, dbo.tb_calculo_iptu.valor_calculado, " & _
              "dbo.tb_cadastro_iptu.terreno, dbo.tb_cadastro_iptu.edificacao, dbo.tb_cadastro_iptu.codigo_setor, tb_setor_iptu.descricao AS setor, tb_cadastro_iptu.codigo_tipodeconstrucao, tb_tipoconstrucao_iptu.descricao AS tipo_construcao, tb_cadastro_iptu.codigo_estadoconservacao, tb_estadoconservacao_iptu.descricao AS est_conser,tb_logradouro.nome as rua,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.complemento " & _
              " FROM dbo.tb_calculo_iptu " & _
              "LEFT JOIN dbo.tb_tributos ON dbo.tb_calculo_iptu.tributo = dbo.tb_tributos.tributo AND dbo.tb_calculo_iptu.exercicio = dbo.tb_tributos.exercicio " & _
              "RIGHT JOIN dbo.tb_cadastro_iptu ON dbo.tb_cadastro_iptu.cadastro = dbo.tb_calculo_iptu.cadastro AND dbo.tb_cadastro_iptu.exercicio = dbo.tb_calculo_iptu.exercicio " & _
              "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo " & _
              "LEFT JOIN tb_setor_iptu ON tb_setor_iptu.exercicio = tb_cadastro_iptu.exercicio AND tb_setor_iptu.codigo = tb_cadastro_iptu.codigo_setor " & _
              "LEFT JOIN tb_tipoconstrucao_iptu ON tb_tipoconstrucao_iptu.exercicio = tb_cadastro_iptu.exercicio AND tb_tipoconstrucao_iptu.codigo = tb_cadastro_iptu.codigo_tipodeconstrucao " & _
              "LEFT JOIN tb_estadoconservacao_iptu ON tb_estadoconservacao_iptu.exercicio = tb_cadastro_iptu.exercicio AND tb_estadoconservacao_iptu.codigo = tb_cadastro_iptu.codigo_estadoconservacao " & _
              "left join tb_logradouro on tb_cadastro_iptu.codigo_logradouro=tb_logradouro.codigo " & _
              "WHERE dbo.tb_tributos.sistema = 2 AND dbo.tb_calculo_iptu.data_exclusao IS NULL AND tb_cadastro_iptu.exercicio = " & Exercicio & " AND dbo.tb_tributos.exercicio = " & Exercicio & ""


        ' Both tests check the box text rather than the parsed value, so an empty range adds no
        ' code condition at all.
        If TxtCodigoIni.Text <> "" Then
            sql = sql & " and tb_calculo_iptu.cadastro >= " & CodigoIni
        End If

        If TxtCodigoFin.Text <> "" Then
            sql = sql & " and tb_calculo_iptu.cadastro <= " & CodigoFin
        End If

        ' An exemption choice also limits rows to calculations with valor 0. The id comes from
        ' SelectedValue, while the test uses the combo text.
        If CmbCodigo_Isencao.Text <> "" Then
            sql = sql & " and tb_cadastro_iptu.codigo_isencao = " & CmbCodigo_Isencao.SelectedValue & " and dbo.tb_calculo_iptu.valor = 0"
        End If

        ' Summary mode hides the detail band, and CalcInvisible keeps its rows counted in the
        ' totals.
        If RaResumido.Checked = True Then
            Band.Enabled = False
            Band.CalcInvisible = True
        End If


        DataSource.SqlCommand = sql

        ' Compile runs after every change to the query and the band, so the preview reflects them.
        Report.Compile()
        Report.Show()


    End Sub
    ''' <summary>
    ''' The three key handlers drop any key that ValidaTextBox.SoNumeros turns into 0 by marking the
    ''' event as handled.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the exemption combo from tb_tipoisencao entries of system 2, the same system the
    ''' report query filters on. Each item shows "codigo - descricao" and uses codigo as its value.
    ''' </summary>
    Sub AlimentaIsencao()

        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 2 order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            CmbCodigo_Isencao.DataSource = ds.Tables(0).DefaultView
            CmbCodigo_Isencao.DisplayMember = "coluna12"
            CmbCodigo_Isencao.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmRelCalculoIPTU_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AlimentaIsencao()
        ' This runs after the combo is bound. Button1_Click treats an empty combo text as no
        ' exemption filter.
        CmbCodigo_Isencao.SelectedValue = -1
    End Sub


    Private Sub CmbCodigo_Isencao_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCodigo_Isencao.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete clears the selection, so the combo text is empty and the report runs without the
    ''' exemption filter.
    ''' </summary>
    Private Sub CmbCodigo_Isencao_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Isencao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Isencao.SelectedIndex = -1
        End If
    End Sub

End Class
