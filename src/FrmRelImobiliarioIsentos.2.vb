''' <summary>
''' Builds and shows a Stimulsoft report of exempt property records for one exercise year.
''' Button1_Click validates the filters, loads the report template, replaces its database with the
''' application's connection, and assembles a SQL query from the year, an optional code range, an
''' exemption type, the property-kind and sort radio buttons, then hands it to the DataBand1 source
''' before compiling and showing. On load the exemption-type combo is filled from tb_tipoisencao,
''' and it stays in step with TxtContribuinte through SelectedIndexChanged and TextChanged, so the
''' text box carries the exemption code the query filters on. KeyPress handlers discard characters
''' that ValidaTextBox.SoNumeros maps to zero.
''' </summary>
Public Class FrmRelImobiliarioIsentos
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        ' The range check runs only when either bound is filled, and then both are required;
        ' leaving both empty means no code filter at all.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If

            ' Val compares numerically, so "9" against "10" gives 9 > 10 false and is accepted,
            ' while a start of 50 and an end of 10 is rejected.
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If

        Dim rpt As New Stimulsoft.Report.StiReport

        rpt.Load(CadSis.wk_caminho_rel & "\rel_cadastro_imobiliario_isentos.mrt")

        ' Replaces whatever databases the template carried with a single one built from
        ' CadSis.rel_caminho, so the query runs against the connection configured in the
        ' application.
        rpt.Dictionary.Databases.Clear()
        rpt.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        rpt.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' The SqlCommand of this band's data source is overwritten further down with the query
        ' built here.
        Dim dtb As Stimulsoft.Report.Components.StiDataBand = rpt.GetComponentByName("DataBand1")
        Dim sql As Stimulsoft.Report.Dictionary.StiSqlSource = dtb.DataSource


        Dim wkSql As String = ""

        ' Inner joins drop properties with no matching street, state, city or taxpayer; the left
        ' joins keep a property even when it has no observation or exemption description for
        ' system 2. The year passes through CLng(Val()), so only a number reaches the SQL text,
        ' e.g. "2024x" becomes 2024.
        wkSql = "SELECT distinct dbo.tb_cadastro_iptu.exercicio, dbo.tb_cadastro_iptu.cadastro, dbo.tb_cadastro_iptu.inscricao, " _
        & "dbo.tb_cadastro_iptu.unidade, dbo.tb_cadastro_iptu.codigo_tipoimovel, dbo.tb_cadastro_iptu.registro_cartorio, " _
        & "dbo.tb_cadastro_iptu.data_construcao, dbo.tb_cadastro_iptu.contribuinte, dbo.tb_contribuinte.nome AS NomeContribuinte, " _
        & "dbo.tb_contribuinte.cpf AS CPFContribuinte, dbo.tb_contribuinte.rg AS RGContribuinte, dbo.tb_contribuinte.cnpj AS CNPJContribuinte, " _
        & "dbo.tb_cadastro_iptu.compromissario, dbo.tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome AS LogradouroDesc, " _
        & "dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.codigo_setor, dbo.tb_cadastro_iptu.complemento, " _
        & "dbo.tb_cadastro_iptu.bairro, dbo.tb_cadastro_iptu.loteamento, dbo.tb_cadastro_iptu.quadra, dbo.tb_cadastro_iptu.lote_inscricao, " _
        & "dbo.tb_cadastro_iptu.lote_escritura, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_cadastro_iptu.cep, " _
        & "dbo.tb_cadastro_iptu.endereco_entrega, dbo.tb_cadastro_iptu.numero_entrega, dbo.tb_cadastro_iptu.bairro_entrega, " _
        & "dbo.tb_cadastro_iptu.complemento_entrega, dbo.tb_cadastro_iptu.cep_entrega, dbo.tb_cadastro_iptu.telefone_contato, " _
        & "dbo.tb_cadastro_iptu.desconto_valorvenal, dbo.tb_cadastro_iptu.desconto_iptu, dbo.tb_cadastro_iptu.desconto_tsu, " _
        & "dbo.tb_cadastro_iptu.codigo_isencao, dbo.tb_cadastro_iptu.terreno, dbo.tb_cadastro_iptu.fracao_terreno, " _
        & "dbo.tb_cadastro_iptu.edificacao, dbo.tb_cadastro_iptu.edificacao_unidade, dbo.tb_cadastro_iptu.testada_imovel, " _
        & "dbo.tb_cadastro_iptu.testada_taxa, dbo.tb_cadastro_iptu.topografia, dbo.tb_cadastro_iptu.pedologia, dbo.tb_cadastro_iptu.frente, " _
        & "dbo.tb_cadastro_iptu.codigo_tipodeconstrucao, dbo.tb_cadastro_iptu.codigo_estadoconservacao, " _
        & "dbo.tb_cadastro_iptu.valor_venal_predial, dbo.tb_cadastro_iptu.valor_venal_territorial, tb_observacoes.observacoes, tb_tipoisencao.descricao AS TipoIsencaoDesc " _
        & "FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro " _
        & "ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_estados " _
        & "ON dbo.tb_cadastro_iptu.uf = dbo.tb_estados.EstadoID INNER JOIN dbo.tb_cidades " _
        & "ON dbo.tb_cadastro_iptu.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_contribuinte " _
        & "ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo " _
        & "LEFT JOIN tb_observacoes ON tb_cadastro_iptu.cadastro = tb_observacoes.cadastro AND tb_observacoes.sistema = 2 " _
        & "LEFT JOIN tb_tipoisencao ON tb_cadastro_iptu.codigo_isencao = tb_tipoisencao.codigo AND tb_tipoisencao.codigo_sistema = 2 " _
        & "where tb_cadastro_iptu.exercicio = " & CLng(Val(TxtExercicio.Text)) & ""


        ' Both bounds are inclusive, so codes 10 to 20 include 10 and 20.
        If TxtCodigoIni.Text <> "" Then
            wkSql = wkSql & " and tb_cadastro_iptu.cadastro >= " & CLng(Val(TxtCodigoIni.Text))
        End If

        If TxtCodigoFin.Text <> "" Then
            wkSql = wkSql & " and tb_cadastro_iptu.cadastro <= " & CLng(Val(TxtCodigoFin.Text))
        End If
        ' TxtContribuinte holds the exemption code chosen in the combo (its ValueMember), so this
        ' filters on codigo_isencao, not on a taxpayer.
        If TxtContribuinte.Text <> "" Then
            wkSql = wkSql + " and tb_cadastro_iptu.codigo_isencao  = " & CLng(Val(TxtContribuinte.Text))
        End If

        ' Territorial means no building area (zero or null) and predial means a positive one; with
        ' neither option checked, no property-kind filter is added.
        If RaTerritorial.Checked = True Then

            wkSql = wkSql + " and (dbo.tb_cadastro_iptu.edificacao = 0 or dbo.tb_cadastro_iptu.edificacao is null)"

        End If

        If RaPredial.Checked = True Then
            wkSql = wkSql + " and dbo.tb_cadastro_iptu.edificacao > 0"

        End If

        ' Sorting is by taxpayer name or by property code, falling back to the taxpayer code when
        ' neither option is checked.
        If RaNome.Checked = True Then
            wkSql = wkSql + " order by dbo.tb_contribuinte.nome"

        Else
            If RaCadastro.Checked = True Then
                wkSql = wkSql + " order by dbo.tb_cadastro_iptu.cadastro"
            Else

                wkSql = wkSql + " order by dbo.tb_cadastro_iptu.contribuinte"

            End If


        End If

        ' The Text22 component is switched off when observations are not wanted; otherwise it
        ' keeps the state it has in the template.
        Dim Detalhes As Stimulsoft.Report.Components.StiText = rpt.GetComponentByName("Text22")
        If ChObservacoes.Checked = False Then
            Detalhes.Enabled = False
        End If

        ' The query must be set before Compile so the compiled report runs it.
        sql.SqlCommand = wkSql

        rpt.Compile()
        rpt.Show()


    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects, and setting Handled stops that character from
    ''' reaching the box.
    ''' </summary>
    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        'Key = True Se SoNumeros retornar Zerado
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        'Key = True Se SoNumeros retornar Zerado
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        'Key = True Se SoNumeros retornar Zerado
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Binding the combo's DataSource selects its first row, which copies a code into
    ''' TxtContribuinte; clearing both afterwards makes the form open with no exemption filter.
    ''' </summary>
    Private Sub FrmRelCadastroImobiliario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtExercicio.Text = CadSis.WkExercicio
        AlimentaContribuinte()
        TxtContribuinte.Clear()
        CmbContribuinte.SelectedIndex = -1
    End Sub

    Private Sub TxtExercicio_KeyPress_1(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        'Key = True Se SoNumeros retornar Zerado
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Sub AlimentaContribuinte()

        Try
            ' coluna12 joins code and description for display while codigo stays the value; if
            ' loading fails a message is shown and the combo stays empty.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 2 order by codigo", CadSis.conn)

            Dim ds As New DataSet

            da.Fill(ds)

            Me.CmbContribuinte.DataSource = ds.Tables(0).DefaultView

            Me.CmbContribuinte.DisplayMember = "coluna12"

            Me.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de isenção: " & ex.Message)


        End Try

    End Sub

    Private Sub CmbContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyDown
        Try

            ' Delete clears both the selection and the code, removing the exemption filter from
            ' the report.
            Select Case e.KeyCode
                Case Keys.Delete

                    CmbContribuinte.SelectedIndex = -1
                    TxtContribuinte.Clear()
            End Select

        Catch ex As Exception


        End Try
    End Sub


    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Setting the text fires TextChanged, which selects the same value again, so the two
            ' controls settle on one code; any error here is ignored.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue

        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        'Key = True Se SoNumeros retornar Zerado
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        ' An empty box sets the combo's SelectedValue to -1; otherwise the typed code selects the
        ' matching exemption type.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        Else
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
        End If
    End Sub
End Class
