' Prints a registration certificate for one fiscal cadastro as a Stimulsoft report. The cadastro
' text box and the contribuinte combo box are kept in step: leaving the text box pushes its value
' into the combo, choosing in the combo writes the selected value back, and clearing the text
' resets the combo to -1. On print, the cadastro number drives one SQL query that replaces the
' data band's command before the report is compiled and shown. With no cadastro entered, a message
' asks the user to select one.
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelComprovanteInscricao

    ''' <summary>
    ''' Used on load, where AlimentaCadastroFiscal runs on it before Limpar clears the fields.
    ''' </summary>
    Protected objCadastroFiscal As New dbCadastro_Fiscal

    Private Sub FrmRelComprovanteInscricao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCadastroFiscal.AlimentaCadastroFiscal()
        Limpar()
    End Sub

    Public Sub Limpar()

        TxtCadastro.Text = ""
        ' -1 is the value the form sets for no contribuinte, the same value used when the cadastro
        ' box is emptied or left blank.
        CmbContribuinte.SelectedValue = -1

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        If TxtCadastro.Text <> "" Or TxtCadastro.Text <> Nothing Then

            Dim rel As New Stimulsoft.Report.StiReport
            rel.Load(wk_caminho_rel & "\rel_comprovante_inscricao.mrt")
            rel.Dictionary.Databases.Clear()
            ' The template's connections are replaced by one named fonte_dados built from
            ' rel_caminho. The usuario variable receives the user code and name joined by a
            ' hyphen.
            rel.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

            Dim band As Stimulsoft.Report.Components.StiDataBand = rel.GetComponentByName("DataBand1")
            Dim sql As StiSqlSource = band.DataSource

            Dim cadastro As Long
            ' If the text does not parse, cadastro stays 0 and the query filters on cadastro=0.
            Long.TryParse(TxtCadastro.Text, cadastro)

            'Pega Cadastro e Nome fantasia
            Dim txtSql As String = ""
            ' The left joins keep the cadastro row even when address, contribuinte or CNAE data is
            ' missing. One row comes back per linked CNAE, and DISTINCT drops exact duplicates.
            ' Situacao reads ATIVO while data_cancelamento is null, else CANCELADO. For cadastro
            ' 123 the query ends with WHERE cf.cadastro=123.
            txtSql = "SELECT DISTINCT cf.cpfcnpj,cf.atividade_principal AS AtividadePrincipal,cf.inscr_municipal AS InsrMunicipal," & _
                     "cf.data_abertura AS DataAbertura,cf.razaosocial,cf.nomefantasia,tb_logradouro.nome AS Logradouro," & _
                     "cf.numero,cf.complemento,cf.cep,cf.bairro,tb_cidades.CidNome,tb_estados.EstadoSigla,cf.tel_residencial AS TelResidencial," & _
                     "cf.cadastro,cf.regime,c.email,(CASE WHEN cf.data_cancelamento IS NULL THEN 'ATIVO' ELSE 'CANCELADO' END) AS Situacao," & _
                     "cf.data_cancelamento AS DataSituacao,cn.Codigo,cn.Descricao " & _
                     "FROM tb_cadastro_fiscal cf " & _
                     "LEFT JOIN tb_logradouro ON cf.logradouro=tb_logradouro.codigo " & _
                     "LEFT JOIN tb_cidades ON cf.cidade=tb_cidades.CidadeID " & _
                     "LEFT JOIN tb_estados ON cf.uf=tb_estados.EstadoID " & _
                     "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " & _
                     "LEFT JOIN tb_cadastro_fiscal_cnae cfn ON cf.cadastro=cfn.cadastro " & _
                     "LEFT JOIN tb_cnae_fiscal cn ON cn.codigo=cfn.cnae " & _
                     "WHERE cf.cadastro=" & cadastro.ToString()

            sql.SqlCommand = txtSql

            rel.Compile()
            rel.Show()

        Else
            MessageBox.Show("Por favor, selecione um contribuinte")
        End If

    End Sub
    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" Then
            ' The typed code becomes the combo's selected value, so the combo moves to the
            ' matching contribuinte.
            CmbContribuinte.SelectedValue = TxtCadastro.Text
        Else
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Writes the combo's SelectedValue back into the code box whenever the combo text
            ' changes. If this throws, the box keeps its current text.
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            'SE NÃO HOUVE NADA SELECIONADO, DEIXA PASSAR
        End Try
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' The same write-back runs when the selection changes, which setting SelectedValue
            ' from Limpar or TxtCadastro_LostFocus can also trigger.
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            'SE NÃO FOI SELECIONADO DEIXA PASSAR
        End Try
    End Sub
End Class
