''' <summary>
''' The documents a business hands in for its licence: for the register typed, the document types
''' its CNAE codes require, each with its validity, a note and optionally its PDF, kept by
''' dbFiscalDocumentosAlvara. A "definitivo" licence is issued only while every required document is
''' valid (dbFiscalGeracaoAlvara.VerificaCnaeAlvara).
''' </summary>
Public Class FrmFiscalDocumentosAlvara

    Protected objFiscalDocumentosAlvara As New dbFiscalDocumentosAlvara

    ''' <summary>
    ''' The documents' PDFs go to the PDF store, whose connection is set up here as the PDF import
    ''' screen does.
    ''' </summary>
    Private Sub FrmFiscalDocumentosAlvara_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objFiscalDocumentosAlvara.limpar()
        If CadSis.parametros_inicial_PDF() = "Erro" Then
            MsgBox("Erro nos parâmetros de configuração!", MsgBoxStyle.Critical)
        ElseIf objFiscalDocumentosAlvara.Conexao() = "Erro" Then
            MsgBox("Erro na conexão!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        If ValidaTextBox.SoNumeros(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Leaving the register number shows its name, the document types it needs and the documents
    ''' it holds; an unknown number is refused.
    ''' </summary>
    Private Sub TxtCadastro_Leave(sender As Object, e As EventArgs) Handles TxtCadastro.Leave
        If TxtCadastro.Text = "" Then Exit Sub
        Dim razao As String = objFiscalDocumentosAlvara.BuscaCadastroFiscal(CDbl(TxtCadastro.Text))
        If razao = "0" Then
            MsgBox("Cadastro Fiscal não encontrado!")
            TxtCadastro.Text = ""
            TxtRazaoSocial.Text = ""
            GridConsulta.DataSource = Nothing
            TxtCadastro.Focus()
            Exit Sub
        End If
        TxtRazaoSocial.Text = razao
        objFiscalDocumentosAlvara.AlimentaTipoDocumento(CDbl(TxtCadastro.Text))
        objFiscalDocumentosAlvara.ALIMENTA_GRID(GridConsulta, GridView1, CDbl(TxtCadastro.Text))
    End Sub

    Private Sub BtProcurarPDF_Click(sender As Object, e As EventArgs) Handles BtProcurarPDF.Click
        If AbrirPDF.ShowDialog() = DialogResult.OK Then TxtCaminhoPDF.Text = AbrirPDF.FileName
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        Dim validade As Date
        If TxtRazaoSocial.Text = "" Then
            MsgBox("Cadastro Obrigatório!")
            TxtCadastro.Focus()
            Exit Sub
        End If
        If CmbTipoDocumento.SelectedIndex < 0 Then
            MsgBox("Tipo de Documento Obrigatório!")
            CmbTipoDocumento.Focus()
            Exit Sub
        End If
        If Not Date.TryParseExact(TxtValidade.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, validade) Then
            MsgBox("Data de Validade Inválida!")
            TxtValidade.Focus()
            Exit Sub
        End If
        Dim retorno As String = objFiscalDocumentosAlvara.Gravar(CInt(TxtExercício.Text), CDbl(TxtCadastro.Text), CmbTipoDocumento.SelectedValue, validade, TxtObservacao.Text, TxtCaminhoPDF.Text)
        If retorno <> "" Then
            MsgBox("Erro na Gravação!" & vbNewLine & retorno)
            Exit Sub
        End If
        objFiscalDocumentosAlvara.limpar1()
        objFiscalDocumentosAlvara.ALIMENTA_GRID(GridConsulta, GridView1, CDbl(TxtCadastro.Text))
    End Sub

    Private Sub BtLimpar_Click(sender As Object, e As EventArgs) Handles BtLimpar.Click
        objFiscalDocumentosAlvara.limpar()
        CmbTipoDocumento.DataSource = Nothing
        GridConsulta.DataSource = Nothing
        TxtCadastro.Focus()
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If GridView1.RowCount = 0 Then Exit Sub
        If MsgBox("Confirma Exclusão do Documento Selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            objFiscalDocumentosAlvara.DeletaRegistro(CInt(GridView1.GetFocusedRowCellValue("id")))
            objFiscalDocumentosAlvara.ALIMENTA_GRID(GridConsulta, GridView1, CDbl(TxtCadastro.Text))
        End If
    End Sub

    ''' <summary>
    ''' A document's PDF is stored under system 987 and the document's id.
    ''' </summary>
    Private Sub BtVisualizarPDF_Click(sender As Object, e As EventArgs) Handles BtVisualizarPDF.Click
        If GridView1.RowCount = 0 Then Exit Sub
        If GridView1.GetFocusedRowCellValue("pdf").ToString <> "S" Then
            MsgBox("Documento sem PDF!")
            Exit Sub
        End If
        objFiscalDocumentosAlvara.Carregar(CDbl(TxtCadastro.Text), 987, GridView1.GetFocusedRowCellValue("id").ToString)
    End Sub

End Class
