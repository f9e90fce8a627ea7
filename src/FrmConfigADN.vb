' A settings form that keeps one row of tb_configuracoes_adn. The row holds a PFX certificate, its
' password, several flags, two agreement status texts and an issuer choice. Load calls Carregar,
' which fills the controls from the table. It then opens the stored certificate through
' CarregarCertificado to show its name, period and status. Picking a file in
' certificadoButton_Click fills _certificado and _senha for the same display routine.
' salvarButton_Click checks the inputs, asks for the password again, proves it opens the
' certificate, then updates the row or inserts it.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates

Public Class FrmConfigADN

    ''' <summary>
    ''' Raw PFX bytes, from the file picker or the arquivo_certificado column. Nothing means no
    ''' certificate is loaded, and salvarButton_Click then refuses to save.
    ''' </summary>
    Public _certificado As Byte()
    ''' <summary>
    ''' Password that CarregarCertificado uses to open _certificado. Saving writes the password
    ''' typed at save time, not this field.
    ''' </summary>
    Public _senha As String

    'Manipulando
    Private Sub dataConveniadoCheckBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles dataConveniadoTextBox.KeyPress
        ' Keeps the date text box to filtered keystrokes; a zero code back from SoNumeros marks
        ' the key handled so it is not typed.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        keyAscii = ValidaTextBox.SoNumeros(keyAscii)

        If (keyAscii = 0) Then
            e.Handled() = True
        End If
        ValidaTextBox.ToDate(sender, keyAscii)
    End Sub
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        ' Writes the picked date as a short date string, the same text that IsDate and CDate parse
        ' when saving.
        dataConveniadoTextBox.Text = DateTimePicker1.Value.Date.ToShortDateString
    End Sub
    Private Sub FrmConfigADN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carregar()
    End Sub
    'Processando
    Sub Limpar()
        ' Resets the display and the stored certificate and password. SelectedIndex 0 expects each
        ' combo list to have at least one item.
        certificadoLabel.Text = "--"
        validadeLabel.Text = "--"
        dataLabel.Text = "--"
        situacaoLabel.Text = "--"
        meiCheckBox.Checked = False
        conveniadoCheckBox.Checked = False
        dataConveniadoTextBox.Clear()
        homologacaoComboBox.SelectedIndex = 0
        producaoComboBox.SelectedIndex = 0
        sincronizarCheckBox.Checked = False

        _certificado = Nothing
        _senha = ""
    End Sub
    ''' <summary>
    ''' Starts from a cleared form, then reads only the first row, since the table is kept to a
    ''' single configuration row. Any exception is caught with no message, so a failed read leaves
    ''' the cleared state.
    ''' </summary>
    Sub Carregar()
        Limpar()

        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT * FROM tb_configuracoes_adn", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    _certificado = DirectCast(.Item("arquivo_certificado"), Byte())
                    ' The column holds Base64 of the UTF-8 password, as written by EncodeBase64.
                    ' Text that is not Base64 throws and ends the load at this point.
                    _senha = DecodeBase64(CStr(.Item("senha_certificado")))
                    meiCheckBox.Checked = CBool(.Item("sincronizar_mei"))
                    conveniadoCheckBox.Checked = CBool(.Item("municipio_conveniado"))
                    ' A NULL agreement date leaves the text box empty. The value goes through
                    ' ToString and CDate so it shows in the local short date format.
                    If Not IsDBNull(.Item("data_conveniado")) Then dataConveniadoTextBox.Text = CDate(.Item("data_conveniado").ToString).ToShortDateString
                    ' Setting Text on a combo selects the item with that text, if one exists.
                    homologacaoComboBox.Text = CStr(.Item("situacao_convenio_homologacao"))
                    producaoComboBox.Text = CStr(.Item("situacao_convenio_producao"))
                    sincronizarCheckBox.Checked = CBool(.Item("sincronizar_adn"))
                    CmbEmissorNota.Text = CStr(.Item("emissor_nota"))
                    ' Runs last, once _certificado and _senha are set, so the certificate labels
                    ' describe the stored bytes.
                    CarregarCertificado()
                End With
            End If
        Catch ex As Exception

        End Try
    End Sub
    Sub Salvar()
        Limpar()
        Try
            Dim arquivo_certificado As Object
            Dim da As New SqlClient.SqlDataAdapter("SELECT * FROM tb_configuracoes_adn", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    arquivo_certificado = DirectCast(.Item("arquivo_certificado"), Byte())
                    meiCheckBox.Checked = CBool(.Item("sincronizar_mei"))
                    conveniadoCheckBox.Checked = CBool(.Item("municipio_conveniado"))
                    If Not IsDBNull(.Item("data_conveniado")) Then dataConveniadoTextBox.Text = CDate(.Item("data_conveniado").ToString).ToShortDateString
                    homologacaoComboBox.Text = CStr(.Item("situacao_convenio_homologacao"))
                    producaoComboBox.Text = CStr(.Item("situacao_convenio_producao"))
                    sincronizarCheckBox.Checked = CBool(.Item("sincronizar_adn"))
                    CmbEmissorNota.Text = CStr(.Item("emissor_nota"))
                End With
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub conveniadoCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles conveniadoCheckBox.CheckedChanged
        ' Unchecked means no agreement, so the dependent fields are reset to defaults and locked.
        ' A save then writes a NULL date, index-0 statuses and sincronizar_adn off.
        If (conveniadoCheckBox.Checked = False) Then
            dataConveniadoTextBox.Enabled = False
            dataConveniadoTextBox.Text = ""
            DateTimePicker1.Enabled = False
            homologacaoComboBox.Enabled = False
            homologacaoComboBox.SelectedIndex = 0
            producaoComboBox.Enabled = False
            producaoComboBox.SelectedIndex = 0
            sincronizarCheckBox.Enabled = False
            sincronizarCheckBox.Checked = False
            CmbEmissorNota.Enabled = False
            CmbEmissorNota.SelectedIndex = 0
        Else
            dataConveniadoTextBox.Enabled = True
            DateTimePicker1.Enabled = True
            homologacaoComboBox.Enabled = True
            producaoComboBox.Enabled = True
            sincronizarCheckBox.Enabled = True
            CmbEmissorNota.Enabled = True
        End If
    End Sub

    Private Sub salvarButton_Click(sender As Object, e As EventArgs) Handles salvarButton.Click
        ' Checks run in this order and each stops the save: certificate present, date valid when
        ' the agreement is checked, issuer chosen, password entered and correct.
        If IsNothing(_certificado) Then
            MsgBox("Selecione o certificado.", vbExclamation)
            Exit Sub
        End If

        If conveniadoCheckBox.Checked = True AndAlso IsDate(dataConveniadoTextBox.Text) = False Then
            MsgBox("Informe a Data que foi realizado o convênio.", vbExclamation)
            Exit Sub
        End If

        If CmbEmissorNota.Text = "" Then
            MsgBox("Favor selecionar o tipo de emissor da nota")
            CmbEmissorNota.Focus()
            Exit Sub
        End If

        ' The password is asked for again here. This value, not _senha, is checked and stored.
        Dim senha As String = InputBox("Digite a senha do certificado:", "Senha do Certificado")

        If String.IsNullOrWhiteSpace(senha) Then
            MsgBox("Senha não informada.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Try
            ' Builds the certificate only to prove the password opens the bytes, then disposes it
            ' at once. A wrong password or bad file makes the constructor throw.
            Using cert As New X509Certificate2(_certificado, senha)
            End Using
        Catch ex As Exception
            MsgBox("Senha incorreta ou certificado inválido!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        Try
            Dim ItemExiste As Integer

            ' The row count picks UPDATE or INSERT. The UPDATE has no WHERE clause, so it rewrites
            ' every row, which keeps the single-row shape Carregar relies on.
            Dim cmd2 As New SqlClient.SqlCommand("SELECT COUNT(*) FROM tb_configuracoes_adn", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            ItemExiste = CInt(cmd2.ExecuteScalar)
            conn.Close()

            If ItemExiste > 0 Then
                Dim cmd As New SqlClient.SqlCommand("UPDATE tb_configuracoes_adn SET arquivo_certificado = @arquivo_certificado,senha_certificado = @senha_certificado,sincronizar_mei = @sincronizar_mei,municipio_conveniado = @municipio_conveniado,data_conveniado = @data_conveniado,situacao_convenio_homologacao = @situacao_convenio_homologacao,situacao_convenio_producao = @situacao_convenio_producao,sincronizar_adn = @sincronizar_adn,usuario_alteracao = @usuario_alteracao,datahora_alteracao = GETDATE(),emissor_nota=@emissor_nota", conn)
                cmd.Parameters.Add("@arquivo_certificado", SqlDbType.VarBinary).Value = _certificado
                cmd.Parameters.Add("@senha_certificado", SqlDbType.VarChar).Value = EncodeBase64(senha)
                cmd.Parameters.Add("@sincronizar_mei", SqlDbType.Bit).Value = meiCheckBox.Checked
                cmd.Parameters.Add("@municipio_conveniado", SqlDbType.Bit).Value = conveniadoCheckBox.Checked
                ' A parseable date is sent as a Date; anything else becomes NULL. For example, the
                ' empty box left by an unchecked agreement saves NULL.
                cmd.Parameters.Add("@data_conveniado", SqlDbType.Date).Value = If(IsDate(dataConveniadoTextBox.Text), CObj(CDate(dataConveniadoTextBox.Text)), DBNull.Value)
                cmd.Parameters.Add("@situacao_convenio_homologacao", SqlDbType.VarChar).Value = homologacaoComboBox.Text
                cmd.Parameters.Add("@situacao_convenio_producao", SqlDbType.VarChar).Value = producaoComboBox.Text
                cmd.Parameters.Add("@sincronizar_adn", SqlDbType.Bit).Value = sincronizarCheckBox.Checked
                ' Update stamps usuario_alteracao and datahora_alteracao; the insert branch fills
                ' the creation columns instead.
                cmd.Parameters.Add("@usuario_alteracao", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@emissor_nota", SqlDbType.VarChar).Value = CmbEmissorNota.Text
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
            Else
                Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_configuracoes_adn (arquivo_certificado,senha_certificado,sincronizar_mei,municipio_conveniado,data_conveniado,situacao_convenio_homologacao,situacao_convenio_producao,sincronizar_adn,usuario_criacao,datahora_criacao,emissor_nota) VALUES (@arquivo_certificado,@senha_certificado,@sincronizar_mei,@municipio_conveniado,@data_conveniado,@situacao_convenio_homologacao,@situacao_convenio_producao,@sincronizar_adn,@usuario_criacao, GETDATE(),@emissor_nota)", conn)
                cmd.Parameters.Add("@arquivo_certificado", SqlDbType.VarBinary).Value = _certificado
                cmd.Parameters.Add("@senha_certificado", SqlDbType.VarChar).Value = EncodeBase64(senha)
                cmd.Parameters.Add("@sincronizar_mei", SqlDbType.Bit).Value = meiCheckBox.Checked
                cmd.Parameters.Add("@municipio_conveniado", SqlDbType.Bit).Value = conveniadoCheckBox.Checked
                cmd.Parameters.Add("@data_conveniado", SqlDbType.Date).Value = If(IsDate(dataConveniadoTextBox.Text), CObj(CDate(dataConveniadoTextBox.Text)), DBNull.Value)
                cmd.Parameters.Add("@situacao_convenio_homologacao", SqlDbType.VarChar).Value = homologacaoComboBox.Text
                cmd.Parameters.Add("@situacao_convenio_producao", SqlDbType.VarChar).Value = producaoComboBox.Text
                cmd.Parameters.Add("@sincronizar_adn", SqlDbType.Bit).Value = sincronizarCheckBox.Checked
                cmd.Parameters.Add("@usuario_criacao", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@emissor_nota", SqlDbType.VarChar).Value = CmbEmissorNota.Text
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
            End If

            MsgBox("Configurações aplicadas com sucesso.", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox("Não foi possível aplicar as configurações. Erro: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Function EncodeBase64(texto As String) As String
        ' For example, "abc" becomes the bytes 61 62 63 and then "YWJj". DecodeBase64 reverses
        ' this exactly.
        Dim bytes = System.Text.Encoding.UTF8.GetBytes(texto) 'Converte o texto para bytes usando UTF8
        Return Convert.ToBase64String(bytes) 'Codifica em Base64
    End Function
    Private Function DecodeBase64(base64 As String) As String
        ' Throws FormatException on text that is not valid Base64.
        Dim bytes = Convert.FromBase64String(base64) 'Decodifica de Base64 para bytes
        Return System.Text.Encoding.UTF8.GetString(bytes)  'Converte os bytes de volta para texto usando UTF8
    End Function
    Private Sub certificadoButton_Click(sender As Object, e As EventArgs) Handles certificadoButton.Click
        ' Only .pfx files are offered.
        Dim ofd As New OpenFileDialog()
        ofd.Filter = "Certificado A1 (*.pfx)|*.pfx"
        ofd.Title = "Selecione o Certificado A1"

        If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim caminho As String = ofd.FileName

        ' The bytes are stored before the password prompt. A blank password exits with
        ' _certificado kept, _senha blank and the labels unchanged.
        _certificado = File.ReadAllBytes(caminho)
        _senha = InputBox("Digite a senha do certificado:", "Senha do Certificado")

        If String.IsNullOrWhiteSpace(_senha) Then
            MsgBox("Senha não informada.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' Opens the certificate with the new bytes and password. On failure it clears both fields
        ' again.
        CarregarCertificado()
    End Sub
    Function GetCN(ByVal cert As X509Certificate2) As String
        Dim subject As String = cert.Subject
        ' Takes the first comma-separated part of the Subject and drops the "CN=" prefix. This
        ' expects CN to come first in the Subject.
        Dim cn As String = subject.Split(","c)(0).Replace("CN=", "").Trim()

        Dim partes() As String = cn.Split(":"c)
        ' Keeps only the text before the first colon. For example, "CN=NOME:123, OU=X" gives
        ' "NOME".
        Dim nome As String = partes(0).Trim()
        Dim cnpj As String = If(partes.Length > 1, partes(1).Trim(), "")

        Return nome
    End Function
    Sub CarregarCertificado()
        Try
            ' Errors are caught below, so a wrong password or corrupt bytes clear _certificado and
            ' _senha and show the message instead of filling the labels.
            Using cert As New X509Certificate2(_certificado, _senha)

            Dim commonName As String = GetCN(cert)
            ' The period label shows NotBefore followed by "até" and NotAfter, both as dd/MM/yyyy.
            Dim dataValidade As String = cert.NotBefore.ToString("dd/MM/yyyy")
            Dim dataVencimento As String = cert.NotAfter.ToString("dd/MM/yyyy")
            Dim dataDoCadastro As String = cert.NotBefore.ToString("dd/MM/yyyy")
            Dim situacao As String

            ' The status depends only on local Now against NotAfter. A certificate whose NotBefore
            ' is still in the future also shows as valid.
            If DateTime.Now < cert.NotAfter Then
                situacao = "VÁLIDO"
                situacaoLabel.ForeColor = Color.Green
            Else
                situacao = "EXPIRADO"
                situacaoLabel.ForeColor = Color.Red
            End If

            certificadoLabel.Text = commonName
            validadeLabel.Text = dataValidade & " até " & dataVencimento
            ' Shows today's date when the certificate was opened, not a date taken from the
            ' certificate.
            dataLabel.Text = Now.ToShortDateString
            situacaoLabel.Text = situacao
            End Using
        Catch ex As Exception
            _certificado = Nothing
            _senha = ""
            MsgBox("Falha ao carregar certificado." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
