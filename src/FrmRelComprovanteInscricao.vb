Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Public Class FrmRelComprovanteInscricao

    ''' <summary>
    ''' Created with the form; Load calls AlimentaCadastroFiscal on it before the inputs are reset.
    ''' </summary>
    Protected objCadastroFiscal As New dbCadastro_Fiscal

    Private Sub FrmRelComprovanteInscricao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call objCadastroFiscal.AlimentaCadastroFiscal()
        Call Limpar()
    End Sub

    ''' <summary>
    ''' The text box and the combo copy values into each other through their change events, so each
    ''' assignment here can set off the other control's handler.
    ''' </summary>
    Sub Limpar()
        TxtCadastro.Text = ""
        CmbContribuinte.SelectedValue = -1
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Only the text box decides what prints; a combo choice counts once its handlers have
        ' copied SelectedValue into TxtCadastro.
        If TxtCadastro.Text <> "" Or TxtCadastro.Text <> Nothing Then
            Dim report = New StiReport

            report.Load(wk_caminho_rel & "\rel_comprovante_inscricao.mrt") 'carrega o relatório
            report.Dictionary.Databases.Clear() 'limpa o database
            report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

            'Passando a variável do Usuário logado para o Relatório
            report.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

            Dim databand As Stimulsoft.Report.Components.StiDataBand = DirectCast(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
            Dim sqlDataSource As Stimulsoft.Report.Dictionary.StiSqlSource = DirectCast(databand.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

            Dim SQLConsulta As String = ""

            ' The LEFT JOINs keep a registration even when its street, city, state, taxpayer or
            ' CNAE link is missing, leaving those columns null. Situacao is ATIVO while
            ' data_cancelamento is null and CANCELADO otherwise. Each fragment ends in a space so
            ' the appended clauses don't run together.
            SQLConsulta = "SELECT DISTINCT cf.cpfcnpj,cf.atividade_principal AS AtividadePrincipal,cf.inscr_municipal AS InsrMunicipal,cf.data_abertura AS DataAbertura,cf.razaosocial,cf.nomefantasia,tb_logradouro.nome AS Logradouro,cf.numero,cf.complemento,cf.cep,cf.bairro,tb_cidades.CidNome,tb_estados.EstadoSigla,cf.tel_residencial AS TelResidencial,cf.cadastro,cf.regime,c.email,(CASE WHEN cf.data_cancelamento IS NULL THEN 'ATIVO' ELSE 'CANCELADO' END) AS Situacao,cf.data_cancelamento AS DataSituacao,cn.Codigo,cn.Descricao "
            SQLConsulta = SQLConsulta & "FROM tb_cadastro_fiscal cf "
            SQLConsulta = SQLConsulta & "LEFT JOIN tb_logradouro ON cf.logradouro=tb_logradouro.codigo "
            SQLConsulta = SQLConsulta & "LEFT JOIN tb_cidades ON cf.cidade=tb_cidades.CidadeID "
            SQLConsulta = SQLConsulta & "LEFT JOIN tb_estados ON cf.uf=tb_estados.EstadoID "
            SQLConsulta = SQLConsulta & "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo "
            ' Each CNAE linked to the registration yields its own row, so a business with three
            ' codes gives three rows repeating its fields; DISTINCT drops only fully identical
            ' rows.
            SQLConsulta = SQLConsulta & "LEFT JOIN tb_cadastro_fiscal_cnae cfn ON cf.cadastro=cfn.cadastro "
            SQLConsulta = SQLConsulta & "LEFT JOIN tb_cnae_fiscal cn ON cn.codigo=cfn.cnae "
            Dim cadastro As Long
            ' TxtCadastro holds at most 10 characters, so any all-digit entry fits a Long. 123
            ' becomes WHERE cf.cadastro=123, while text that fails to parse gives WHERE 1 = 0 and
            ' an empty report.
            If Long.TryParse(TxtCadastro.Text, cadastro) Then
                SQLConsulta = SQLConsulta & "WHERE cf.cadastro=" & cadastro.ToString()
            Else
                SQLConsulta = SQLConsulta & "WHERE 1 = 0"
            End If


            sqlDataSource.SqlCommand = SQLConsulta

            'Apresentação do relatório
            report.Compile()
            report.Show()
        Else
            MessageBox.Show("Por favor, selecione um contribuinte")

        End If
    End Sub

    ''' <summary>
    ''' A zero from ValidaTextBox.SoNumeros marks the key as rejected, and setting Handled keeps
    ''' that character out of the box.
    ''' </summary>
    Private Sub TxtCadastro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The typed number reaches the combo only when the box loses focus, so partial input doesn't
    ''' move the selection; an empty box clears it.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" Then
            CmbContribuinte.SelectedValue = CLng(TxtCadastro.Text)
        Else
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Only emptying the box is mirrored at once; other text waits for LostFocus.
    ''' </summary>
    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Picking from the list or typing in the combo copies its value into the number used for
    ''' printing; if the conversion throws, the text box keeps its old value.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtCadastro.Text = CStr(CmbContribuinte.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtCadastro.Text = CStr(CmbContribuinte.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub
End Class
