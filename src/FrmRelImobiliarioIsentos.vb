Imports System.Data.SqlClient
Imports Arrecadacao.CadSis

Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.CrossTab
Imports Stimulsoft.Report.Components.TextFormats
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Report.Dictionary
''' <summary>
''' Turns the form's choices into one SQL query string and runs it through a Stimulsoft report
''' template. The choices are the year, an optional registration range, an optional exemption-type
''' code, a land or building class, and the sort order. The exemption-type combo and the code box
''' beside it mirror each other: choosing an item writes its code into the box, and typing a code
''' sets the combo's SelectedValue. Load must fill the combo from tb_tipoisencao before that syncing
''' has anything to match. The numeric boxes drop any key for which ValidaTextBox.SoNumeros returns
''' 0.
''' </summary>
Public Class FrmRelImobiliarioIsentos
    Private Sub Button1_Click_1(sender As Object, e As System.EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If
        ' The range is all or nothing: if either bound is typed, both must be. Val compares them
        ' as numbers, so "9" to "10" passes, though as strings "9" sorts after "10".
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If

        Dim report As StiReport = New StiReport()
        ' The template's own database list is replaced by a single connection named fonte_dados
        ' built from CadSis.rel_caminho, so the report's data sources resolve to that connection.
        report.Load(CadSis.wk_caminho_rel + "\rel_cadastro_imobiliario_isentos.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' The template must contain a data band named DataBand1 backed by an SQL source, because
        ' that source's command is replaced below.
        Dim Databand1 As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim sql As StiSqlSource = CType(Databand1.DataSource, StiSqlSource)

        Dim query As String = ""
        ' The INNER JOINs drop registrations without a matching street, state, city or taxpayer
        ' row. The LEFT JOINs keep registrations that have no system-2 observation or exemption
        ' type, with those columns left null. Val turns the year text into a number, so "2024" is
        ' written into the query as 2024.
        query = "SELECT distinct dbo.tb_cadastro_iptu.exercicio, dbo.tb_cadastro_iptu.cadastro, dbo.tb_cadastro_iptu.inscricao, dbo.tb_cadastro_iptu.unidade, dbo.tb_cadastro_iptu.codigo_tipoimovel, " & _
                                 "dbo.tb_cadastro_iptu.registro_cartorio, dbo.tb_cadastro_iptu.data_construcao, dbo.tb_cadastro_iptu.contribuinte, dbo.tb_contribuinte.nome AS NomeContribuinte, dbo.tb_contribuinte.cpf AS CPFContribuinte, dbo.tb_contribuinte.rg AS RGContribuinte, dbo.tb_contribuinte.cnpj AS CNPJContribuinte, dbo.tb_cadastro_iptu.compromissario, " & _
                                 "dbo.tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome AS LogradouroDesc, dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.codigo_setor, dbo.tb_cadastro_iptu.complemento, dbo.tb_cadastro_iptu.bairro, dbo.tb_cadastro_iptu.loteamento, dbo.tb_cadastro_iptu.quadra, dbo.tb_cadastro_iptu.lote_inscricao, dbo.tb_cadastro_iptu.lote_escritura, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_cadastro_iptu.cep, " & _
                                 "dbo.tb_cadastro_iptu.endereco_entrega, dbo.tb_cadastro_iptu.numero_entrega, dbo.tb_cadastro_iptu.bairro_entrega, dbo.tb_cadastro_iptu.complemento_entrega, dbo.tb_cadastro_iptu.cep_entrega, dbo.tb_cadastro_iptu.telefone_contato, dbo.tb_cadastro_iptu.desconto_valorvenal, " & _
                                 "dbo.tb_cadastro_iptu.desconto_iptu, dbo.tb_cadastro_iptu.desconto_tsu, dbo.tb_cadastro_iptu.codigo_isencao, dbo.tb_cadastro_iptu.terreno, dbo.tb_cadastro_iptu.fracao_terreno, dbo.tb_cadastro_iptu.edificacao, dbo.tb_cadastro_iptu.edificacao_unidade, dbo.tb_cadastro_iptu.testada_imovel, dbo.tb_cadastro_iptu.testada_taxa, dbo.tb_cadastro_iptu.topografia, " & _
                                 "dbo.tb_cadastro_iptu.pedologia, dbo.tb_cadastro_iptu.frente, dbo.tb_cadastro_iptu.codigo_tipodeconstrucao, dbo.tb_cadastro_iptu.codigo_estadoconservacao, dbo.tb_cadastro_iptu.valor_venal_predial, dbo.tb_cadastro_iptu.valor_venal_territorial, tb_observacoes.observacoes, tb_tipoisencao.descricao AS TipoIsencaoDesc " & _
                                 "FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_estados ON dbo.tb_cadastro_iptu.uf = dbo.tb_estados.EstadoID " & _
                                 "INNER JOIN dbo.tb_cidades ON dbo.tb_cadastro_iptu.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo LEFT JOIN tb_observacoes ON tb_cadastro_iptu.cadastro = tb_observacoes.cadastro AND tb_observacoes.sistema = 2 " & _
                                 "LEFT JOIN tb_tipoisencao ON tb_cadastro_iptu.codigo_isencao = tb_tipoisencao.codigo AND tb_tipoisencao.codigo_sistema = 2 " & _
                                 "where tb_cadastro_iptu.exercicio = " & Val(TxtExercicio.Text) & ""
        ' Both bounds are inclusive: a range of 100 to 105 keeps registrations 100 and 105.
        If TxtCodigoIni.Text <> "" Then
            query += " and tb_cadastro_iptu.cadastro >= " & Val(TxtCodigoIni.Text)
        End If
        If TxtCodigoFin.Text <> "" Then
            query += " and tb_cadastro_iptu.cadastro <= " & Val(TxtCodigoFin.Text)
        End If

        ' This box holds an exemption-type code, the codigo value of the combo, and it filters
        ' codigo_isencao, not the taxpayer.
        If TxtContribuinte.Text <> "" Then
            query += " and tb_cadastro_iptu.codigo_isencao  = " & Val(TxtContribuinte.Text)
        End If

        If RaTerritorial.Checked = True Then
            query += " and (dbo.tb_cadastro_iptu.edificacao = 0 or dbo.tb_cadastro_iptu.edificacao is null)"
        End If
        If RaPredial.Checked = True Then
            query += " and dbo.tb_cadastro_iptu.edificacao > 0"
        End If

        ' When neither Nome nor Cadastro is checked, which includes the default RaCodigo, rows are
        ' ordered by taxpayer code.
        If RaNome.Checked = True Then
            query += " order by dbo.tb_contribuinte.nome"
        Else
            If RaCadastro.Checked = True Then
                query += " order by dbo.tb_cadastro_iptu.cadastro"
            Else
                query += " order by dbo.tb_cadastro_iptu.contribuinte"
            End If
        End If

        ' Unchecking the layout box disables component Text22 in the loaded template before it is
        ' compiled.
        Dim txtObservacao As StiText = CType(report.GetComponentByName("Text22"), StiText)
        If Me.ChObservacoes.Checked = False Then
            txtObservacao.Enabled = False
        End If

        ' The query is set on the band's source before Compile, so the compiled report runs this
        ' command.
        sql.SqlCommand = query
        report.Compile()
        report.Show()
    End Sub

    ''' <summary>
    ''' Setting Handled keeps the rejected character out of the box.
    ''' </summary>
    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Binding the combo can select its first item, and SelectedIndexChanged then copies that
    ''' item's code into TxtContribuinte. The Clear and the SelectedIndex of -1 that follow undo
    ''' this, so the report starts with no exemption filter.
    ''' </summary>
    Private Sub FrmRelCadastroImobiliario_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        TxtExercicio.Text = CadSis.WkExercicio
        AlimentaContribuinte()
        TxtContribuinte.Clear()
        CmbContribuinte.SelectedIndex = -1
    End Sub

    Private Sub TxtExercicio_KeyPress_1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then e.Handled = True
    End Sub

    Public Sub AlimentaContribuinte()
        Try
            ' Each item is shown as its code, " - " and its description, and its value is the
            ' codigo column. SQL Server's cast to varchar without a length keeps at most 30
            ' characters of the description. Any error is shown in a message and leaves the combo empty.
            Dim adapter As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 2 order by codigo", CadSis.conn)

            Dim origem As New DataSet()

            adapter.Fill(origem)
            CmbContribuinte.DataSource = origem.Tables(0).DefaultView
            CmbContribuinte.DisplayMember = "coluna12"
            CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar tipos de isenção: " & ex.Message)
        End Try
    End Sub
    Private Sub CmbContribuinte_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyDown
        Try
            Select Case e.KeyCode

                ' Delete clears both the selection and the code box, so the next report has no
                ' exemption-type filter.
                Case Keys.Delete

                    CmbContribuinte.SelectedIndex = -1
                    TxtContribuinte.Clear()
            End Select

        Catch ex As Exception

        End Try
    End Sub


    Private Sub CmbContribuinte_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' SelectedValue is the item's codigo. With no selection it is Nothing, which leaves
            ' the box empty.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' An empty box sends -1 to the combo, and any other code is passed as the SelectedValue to
        ' match, so the combo follows what is typed.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        Else
            CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
        End If
    
    End Sub


End Class
