' Windows Forms screen for handling web requests through a shared dbFiscalWeb object: it queries
' and answers incoming messages, loads and reports company opening requests, opens stored PDF
' attachments and emails access details for an opening. Clicking "responder" on GridInformacoes
' stores the row's id and address in form fields, which the send button later reads. The
' dbFiscalWeb calls return an empty string when they succeed and a message to show otherwise. A
' timer that Activated switches on runs VerificarTodos once per activation, and erroVerificacao
' keeps the same failure from being shown again.
Imports System.IO

Public Class FrmFiscalWeb
    ''' <summary>
    ''' Set from the "id" cell of the row whose reply button was clicked, then passed to
    ''' marcarcomolido only after the reply is sent.
    ''' </summary>
    Dim IdEmail As Double = 0
    ''' <summary>
    ''' Recipient of the reply, copied from the same row as IdEmail.
    ''' </summary>
    Dim end_email As String = ""
    Protected objFiscalWeb As New dbFiscalWeb
    Private caminhoArquivoPDF As String
    ''' <summary>
    ''' Last result of VerificarTodos, compared on the next tick so a repeated message is not shown
    ''' again.
    ''' </summary>
    Private erroVerificacao As String = ""

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        
        Dim result As String = ""

        ' Refresh paints the loading image right away, because the blocking Consultar call below
        ' holds the UI thread and would otherwise delay the repaint until it returned.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        result = objFiscalWeb.Consultar
        
        PictureCarregando.Visible = False

        If result <> "" Then
            MsgBox(result)
        End If
      
    End Sub

    Private Sub GridInformacoes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridInformacoes.CellContentClick

        If TypeOf (GridInformacoes.Columns(e.ColumnIndex)) Is DataGridViewButtonColumn Then
            If GridInformacoes.Columns(e.ColumnIndex).Name = "responder" Then
                ' The row comes from CurrentRow, which the click has already moved to the clicked
                ' row.
                Dim indice = GridInformacoes.CurrentRow.Index

                IdEmail = GridInformacoes.Rows(indice).Cells("id").Value
                end_email = GridInformacoes.Rows(indice).Cells("email").Value
                TxtResposta.Text = ""
                panel_resposta.Top = 72
                panel_resposta.Left = 462
                panel_resposta.Visible = True
                TxtResposta.Focus()


            End If
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        
        panel_resposta.Visible = False
        

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        
        Dim result As String = ""


        ' An empty reply is refused before anything is sent, so IdEmail is never marked without a
        ' message.
        If TxtResposta.Text <> "" Then
            result = objFiscalWeb.EnviarEmail(end_email, TxtResposta.Text)

            ' The message is marked with marcarcomolido only when the send returns no error, so a
            ' failed send leaves it unmarked and the panel stays open for another try.
            If result = "" Then 'enviou normal
                objFiscalWeb.marcarcomolido(IdEmail)
                MsgBox("Email Enviado com Sucesso!")
                panel_resposta.Visible = False
            Else
                MsgBox(result)
            End If
        Else
            MsgBox("Resposta Obrigatória!")
        End If
        

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim result As String = ""

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' After loading, VerificaAberturas refreshes the opening requests so the grid shows what
        ' was just loaded.
        result = objFiscalWeb.CarregarAberturas
        objFiscalWeb.VerificaAberturas()

        PictureCarregando.Visible = False
        lblsolicitacao.Text = ""

        If result <> "" Then
            MsgBox(result)
        End If

    End Sub
    
    Private Sub FrmFiscalWeb_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        timer_verifica_dados.Enabled = True

    End Sub

    Private Sub FrmFiscalWeb_Load(sender As Object, e As EventArgs) Handles Me.Load

        objFiscalWeb.VerificaAberturas()

    End Sub
    
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        If GridAbertura.Rows.Count > 0 Then

            Dim rel As New Stimulsoft.Report.StiReport

            ' The layout is read from rel_abertura_web.mrt in the CadSis.wk_caminho_rel folder.
            rel.Load(CadSis.wk_caminho_rel & "\rel_abertura_web.mrt")

            ' The report's own connections are replaced by one SQL source named "fonte_dados" that
            ' uses CadSis.rel_caminho as its connection string.
            rel.Dictionary.Databases.Clear()
            rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

            rel.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

            ' The same opening id is given to both report parameters, "id" and "wid".
            rel("id") = GridAbertura.CurrentRow.Cells("id_abertura").Value
            rel("wid") = GridAbertura.CurrentRow.Cells("id_abertura").Value
            rel.Compile()
            rel.Show()

        Else
            MsgBox("Favor Selecionar uma Solicitação de Abertura!")

        End If

    End Sub
   
    Private Sub btnListar_Click(sender As Object, e As EventArgs) Handles btnListar.Click

        ' The button toggles the panel: a first click shows it and fills the attachment list for
        ' the selected company's cpfcnpj, and the next click hides it.
        If pnlAnexos.Visible = False Then
            If GridAbertura.RowCount > 0 Then
                pnlAnexos.Visible = True

                ' Columns are cleared first so the list filled by AlimentaListar does not add to
                ' columns from an earlier fill.
                dtAnexos.Columns.Clear()
                pnlAnexos.Top = 348
                objFiscalWeb.AlimentaListar(dtAnexos, GridAbertura.CurrentRow.Cells("cpfcnpj").Value)
            End If
        Else
            pnlAnexos.Visible = False
        End If

    End Sub
    


    Private Sub btnVisualizarAnexo_Click(sender As Object, e As EventArgs) Handles btnVisualizarAnexo.Click
        If dtAnexos.RowCount > 0 Then
            CarregarANEXO(dtAnexos.CurrentRow.Cells("cpfcnpj").Value, dtAnexos.CurrentRow.Cells("nome").Value)
            ' The path is cleared once the viewer has been started, so it holds a file name only
            ' while an attachment is being opened.
            caminhoArquivoPDF = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads the attachment stored as bytes for the given cpfcnpj and name, writes it to a
    ''' temporary .pdf file and opens it. The Finally closes CadSis.conn however the query ends.
    ''' </summary>
    Private Sub CarregarANEXO(Param As String, Param2 As String)

        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Try

        Dim sql As String = ""
        Dim sqlcmd As New SqlClient.SqlCommand("", CadSis.conn)
        sql = "SELECT arquivo FROM tb_web_anexos WHERE cpfcnpj = @cpfcnpj AND nome = @nome"
        sqlcmd.CommandText = sql
        sqlcmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = Param
        sqlcmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = Param2

        Dim arquivo() As Byte = sqlcmd.ExecuteScalar

        ' GetTempFileName creates an empty .tmp file. It is renamed to the same name with a .pdf
        ' extension (tmpA1B2.tmp becomes tmpA1B2.pdf) so the shell opens it as a PDF. File.Move
        ' throws if that .pdf already exists.
        caminhoArquivoPDF = Path.GetTempFileName()
        File.Move(caminhoArquivoPDF, Path.ChangeExtension(caminhoArquivoPDF, ".pdf"))
        caminhoArquivoPDF = Path.ChangeExtension(caminhoArquivoPDF, ".pdf")
        File.WriteAllBytes(caminhoArquivoPDF, arquivo)

        AbrirArquivoPDF()

        Finally
            CadSis.conn.Close()
        End Try

    End Sub

    Sub AbrirArquivoPDF()
        ' Process.Start opens the file with the program registered for .pdf.
        Process.Start(Me.caminhoArquivoPDF)
    End Sub


    Private Sub timer_verifica_dados_Tick(sender As Object, e As EventArgs) Handles timer_verifica_dados.Tick

        Dim result As String = ""

        PictureCarregando.Visible = True

        result = objFiscalWeb.VerificarTodos()

        PictureCarregando.Visible = False

        ' The timer turns itself off after one run.
        timer_verifica_dados.Enabled = False

        ' Activated turns the timer on again after the message closes, so a failure is shown
        ' once until the verification returns something else.
        If result <> "" And result <> erroVerificacao Then MsgBox(result)
        erroVerificacao = result
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Process.Start("http://www.receita.fazenda.gov.br/pessoajuridica/cnpj/cnpjreva/cnpjreva_solicitacao.asp")
    End Sub


    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim site As String = ""
        Dim cadastro As String = ""

        ' The site address is read before the row check, and the form can be opened only once
        ' verifica_cadastro returns exactly "NÃO" and the address is not empty.
        site = objFiscalWeb.BuscaSite

        If GridAbertura.Rows.Count = 0 Then
            MsgBox("Favor Selecionar uma Solicitação de Abertura!")
            Exit Sub
        End If

        cadastro = objFiscalWeb.verifica_cadastro(GridAbertura.CurrentRow.Cells("cpfcnpj").Value)

        If cadastro <> "NÃO" Then
            MsgBox("Favor incorporar empresa no servidor web antes de enviar a liberação!")
        Else
            If site = "" Then
                MsgBox("Favor cadastrar o endereço do site nota eletrônica nas configurações do servidor!")
            Else
                ' A second click while the panel is showing hides it instead of rebuilding the
                ' text.
                If p_liberar.Visible = False Then
                    txt_empresa.Text = GridAbertura.CurrentRow.Cells("cpfcnpj").Value & "-" & GridAbertura.CurrentRow.Cells("nomeraz").Value

                    txt_liberar.Text = CadSis.WkDescricaoFirma & Environment.NewLine
                    txt_liberar.Text = txt_liberar.Text & "------------------------------------------------" & Environment.NewLine
                    txt_liberar.Text = txt_liberar.Text & "Prezado(a) usuário(a)," & Environment.NewLine
                    txt_liberar.Text = txt_liberar.Text & "este email tem o objetivo de orientá-lo a utilizar o sistema Nota Fiscal Eletrônica. Para acessar o sistema, utilize o link abaixo." & Environment.NewLine & Environment.NewLine
                    txt_liberar.Text = txt_liberar.Text & "link de acesso: " & site & Environment.NewLine
                    txt_liberar.Text = txt_liberar.Text & "usuário: " & GridAbertura.CurrentRow.Cells("cpfcnpj").Value + Environment.NewLine
                    ' The password line takes the first four characters of cpfcnpj, so
                    ' "12345678000190" gives "1234".
                    txt_liberar.Text = txt_liberar.Text & "senha: " & Mid(GridAbertura.CurrentRow.Cells("cpfcnpj").Value, 1, 4) & Environment.NewLine & Environment.NewLine
                    txt_liberar.Text = txt_liberar.Text & "Atenciosamente." & Environment.NewLine

                    p_liberar.Top = 120
                    p_liberar.Left = 201
                    ' FrameConfirma stays disabled while the release panel is open, and Button8 or
                    ' a successful send enables it again.
                    FrameConfirma.Enabled = False
                    p_liberar.Visible = True

                Else
                    p_liberar.Visible = False

                End If
            End If
        End If
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        p_liberar.Visible = False
        FrameConfirma.Enabled = True
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim result As String = ""
        Dim result2 As String = ""


        ' An empty result means no address was found for the opening, and nothing is sent.
        result2 = objFiscalWeb.buscaemailabertura(GridAbertura.CurrentRow.Cells("id_abertura").Value)

        If result2 = "" Then
            MsgBox("Problemas para Liberar Acesso, email inválido")

        Else
            result = objFiscalWeb.EnviarSenha(result2, txt_liberar.Text)
            
            If result <> "" Then
                MsgBox(result)
            Else
                ' The opening is marked as released only after EnviarSenha returns no error.
                ' VerificaAberturas then reloads the list so the new status shows.
                objFiscalWeb.atualizastatus_liberado(GridAbertura.CurrentRow.Cells("id_abertura").Value)

                MsgBox("Liberação Enviada com Sucesso!")
                objFiscalWeb.VerificaAberturas()
                p_liberar.Visible = False
                FrameConfirma.Enabled = True

            End If

        End If

    End Sub

    Private Sub FrameConfirma_Paint(sender As Object, e As PaintEventArgs) Handles FrameConfirma.Paint

    End Sub
End Class
