' Copies selected fiscal registrations from the local SQL Server database, reached through conn,
' into a MySQL web database, reached through conn_internet, and drives the grid and combo on
' FrmNotaEletronica_Incorporacao. The form is filled by AlimentaCadastroFiscal and AlimentaGrid,
' and the user ticks rows in the "seleciona" column. VerificaSenha checks that each ticked
' CPF/CNPJ has a password row. Incorporar then reads the web connection settings, calls
' ConectaInternet and runs incorporar_prestadores, which rewrites cadfiscal, atividades and the
' fr_usuario login tables for every ticked row.
Imports MySql.Data.MySqlClient
Public Class dbNotaEletronica_Incorporacao
    ''' <summary>
    ''' Resets the form's search inputs: the CPF/CNPJ box is emptied and the combo is left with no
    ''' selected registration.
    ''' </summary>
    Sub Limpar()
        FrmNotaEletronica_Incorporacao.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Incorporacao.CmbCadFiscal.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no registration with notaeletronica = 'Sim' has this CPF/CNPJ, and an
    ''' empty string otherwise, so callers test for "Erro" rather than for a count.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim x As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj and notaeletronica='Sim'"
        ' A Nothing argument is sent as an empty string, which matches no registration and so
        ' yields "Erro".
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        ' The shared connection is opened only if closed and is closed right after the scalar
        ' read.
        If conn.State = ConnectionState.Closed Then conn.Open()
        x = cmd.ExecuteScalar
        conn.Close()
        If x = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Binds the combo to every registration enabled for electronic invoices, sorted by name,
    ''' showing razaosocial and returning cpfcnpj as SelectedValue. Any exception is swallowed and
    ''' the combo keeps its previous contents.
    ''' </summary>
    Public Sub AlimentaCadastroFiscal()
        Try
            Dim adp As New SqlClient.SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            adp.Fill(ds)
            With FrmNotaEletronica_Incorporacao
                .CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
                .CmbCadFiscal.DisplayMember = "razaosocial"
                .CmbCadFiscal.ValueMember = "cpfcnpj"
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from registrations enabled for electronic invoices, joined to their
    ''' contribuinte for the name column. An empty cpfcnpj lists all of them unticked, while a given
    ''' cpfcnpj lists only that one already ticked, ready for export.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal cpfcnpj As String)
        Dim cell As DataGridViewCheckBoxCell
        Dim cell1, cell2, cell3 As DataGridViewCell
        Dim ds = New DataSet
        Try
            Dim sql As String = "Select fiscal.cpfcnpj,fiscal.razaosocial,contribuinte.nome from tb_cadastro_fiscal as fiscal inner join tb_contribuinte as contribuinte on fiscal.contribuinte = contribuinte.codigo where fiscal.notaeletronica=@nota"
            ' The CPF/CNPJ filter and its parameter are added together, so both depend on the same
            ' non-empty test.
            If cpfcnpj <> "" Then sql = sql & " and fiscal.cpfcnpj = @cpfcnpj"
            sql = sql & " order by fiscal.razaosocial"
            Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
            adp.SelectCommand.Parameters.Add("@nota", SqlDbType.VarChar, 3).Value = "Sim"
            If cpfcnpj <> "" Then adp.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            adp.Fill(ds)
            ' The grid is cleared only after Fill succeeds, so a failed query leaves the old rows
            ' on screen.
            FrmNotaEletronica_Incorporacao.GridItens.Rows.Clear()
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Cells are added by position, checkbox first, then cpfcnpj, razaosocial and nome,
                ' so the grid's column order must match; other methods later read these cells by
                ' the column names "seleciona" and "cpfcnpj".
                Dim GridRow As New DataGridViewRow()
                cell = New DataGridViewCheckBoxCell()
                If cpfcnpj <> "" Then
                    cell.Value = True
                Else
                    cell.Value = False
                End If
                GridRow.Cells.Add(cell)

                cell1 = New DataGridViewTextBoxCell()
                cell1.Value = dr("cpfcnpj").ToString
                GridRow.Cells.Add(cell1)

                cell2 = New DataGridViewTextBoxCell()
                cell2.Value = dr("razaosocial").ToString
                GridRow.Cells.Add(cell2)

                cell3 = New DataGridViewTextBoxCell()
                cell3.Value = dr("nome").ToString
                GridRow.Cells.Add(cell3)


                FrmNotaEletronica_Incorporacao.GridItens.Rows.Add(GridRow)
                GridRow = Nothing
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Ticks the "seleciona" checkbox on every grid row; DesmarcarTodos below clears them the same
    ''' way.
    ''' </summary>
    Public Sub MarcarTodos()
        For Each r As DataGridViewRow In FrmNotaEletronica_Incorporacao.GridItens.Rows
            r.Cells("seleciona").Value = True
        Next
    End Sub
    Public Sub DesmarcarTodos()
        For Each r As DataGridViewRow In FrmNotaEletronica_Incorporacao.GridItens.Rows
            r.Cells("seleciona").Value = False
        Next
    End Sub
    ''' <summary>
    ''' Scans ticked rows in grid order and stops at the first whose CPF/CNPJ has no row in
    ''' tb_notaeletronica_senha_prestador. That row is unticked and its CPF/CNPJ returned. An empty
    ''' string means every ticked row has a password, and also results when nothing is ticked;
    ''' "Erro" signals an exception.
    ''' </summary>
    Public Function VerificaSenha()
        Dim cpfcnpj As String = ""
        Try
            Dim cmd1 As SqlClient.SqlCommand
            Dim x As Integer
            For Each r As DataGridViewRow In FrmNotaEletronica_Incorporacao.GridItens.Rows
                If r.Cells("seleciona").Value = True Then
                    cpfcnpj = r.Cells("cpfcnpj").Value
                    cmd1 = New SqlClient.SqlCommand("", conn)
                    cmd1.CommandText = "Select count(*) from tb_notaeletronica_senha_prestador WHERE cpfcnpj = @cpfcnpj"
                    cmd1.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
                    cmd1.Connection = conn
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    x = cmd1.ExecuteScalar
                    conn.Close()
                    cmd1 = Nothing
                    If x = 0 Then
                        ' The row is unticked, so a later Incorporar skips it even if the caller
                        ' ignores the returned value.
                        r.Cells("seleciona").Value = False
                        Exit For
                    End If
                End If
            Next
            ' x is still 0 when no row was ticked, but cpfcnpj is then still empty, so the result
            ' stays "".
            If x = 0 Then
                Return cpfcnpj
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Loads the "notaeletronica" row of tb_configuracao_web, connects to the web database and
    ''' exports the ticked rows. It returns an error text for missing or incomplete settings or a
    ''' failed connection, "Erro" on an exception, and an empty string otherwise.
    ''' </summary>
    Public Function Incorporar()
        Dim Host, UserName, Password, banco, porta As String
        Host = ""
        UserName = ""
        Password = ""
        banco = ""
        porta = ""
        Dim versao As String = ""
        Try
            Dim ds = New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            adp.Fill(ds)
            Dim erro As String = ""
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                Host = dr("host_name").ToString
                banco = dr("data_base").ToString
                UserName = dr("usuario").ToString
                porta = dr("porta").ToString
                ' The stored password is passed through Crypt before use. The port is read but,
                ' unlike the other fields, is not checked for being empty.
                Password = Crypt(dr("senha"))
                versao = dr("versao").ToString
                If Host = "" Or banco = "" Or UserName = "" Or Password = "" Or versao = "" Then
                    erro = "Parâmetros de configuração inválido!"
                Else
                    erro = ConectaInternet(Host, UserName, Password, banco, porta)
                    If erro = "" Then
                        ' A failed export is reported only by the message box here, because erro
                        ' still holds the empty result of ConectaInternet and is returned as is.
                        If incorporar_prestadores(versao) <> "" Then
                            MsgBox("Erro na Incorporação!")
                        End If
                    End If
                End If
            Else
                erro = "Configurar conexão com o banco de dados web"
            End If
            Return erro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' For each ticked grid row, reads the full local registration and replaces its copy on the web
    ''' side: cadfiscal, then atividades when the regime calls for it, then the fr_usuario login
    ''' with its system and group links. sistema is written as SIS_CODIGO. Returns "" on success, or
    ''' "Erro: " plus the message after showing it.
    ''' </summary>
    Public Function incorporar_prestadores(sistema As String)
        Dim codigo As Integer = 0
        Dim cpfcnpj, razaosocial, endereco, numero, bairro, cep, cidade, estado, telefone, inscricaoestadual, inscricaomunicipal, data_abertura, regime, attvr, senha, senha_md5 As String
        cpfcnpj = ""
        razaosocial = ""
        endereco = ""
        numero = ""
        bairro = ""
        cep = ""
        cidade = ""
        estado = ""
        telefone = ""
        inscricaoestadual = ""
        inscricaomunicipal = ""
        data_abertura = ""
        regime = ""
        attvr = ""
        senha = ""
        senha_md5 = ""
        Dim optante_simples As String = ""

        Try
            ' The web connection stays open across all rows. It is assumed to be created, and
            ' closed, by ConectaInternet beforehand.
            conn_internet.Open()
            For Each r As DataGridViewRow In FrmNotaEletronica_Incorporacao.GridItens.Rows
                If r.Cells("seleciona").Value = True Then
                    cpfcnpj = r.Cells("cpfcnpj").Value
                    Dim ds As New DataSet
                    ' The join is written in the WHERE clause, so a registration lacking a street,
                    ' city, state or password row returns nothing and is skipped by the Continue
                    ' For below.
                    Dim sql As String = "select tb_cadastro_fiscal.*,tb_logradouro.*,tb_cidades.*,tb_estados.*,tb_notaeletronica_senha_prestador.* from tb_cadastro_fiscal,tb_logradouro,tb_cidades,tb_estados,tb_notaeletronica_senha_prestador where tb_cadastro_fiscal.logradouro=tb_logradouro.codigo and tb_cadastro_fiscal.cidade = tb_cidades.CidadeID and tb_cadastro_fiscal.uf = tb_estados.EstadoID and tb_cadastro_fiscal.cpfcnpj = tb_notaeletronica_senha_prestador.cpfcnpj and tb_cadastro_fiscal.cpfcnpj = @cpfcnpj and tb_cadastro_fiscal.notaeletronica='Sim'"
                    Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
                    adp.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
                    adp.Fill(ds)
                    If ds.Tables(0).Rows.Count > 0 Then
                        Dim dr As DataRow = ds.Tables(0).Rows(0)
                        codigo = dr("cadastro").ToString
                        razaosocial = dr("razaosocial").ToString
                        endereco = dr("nome").ToString
                        numero = dr("numero").ToString
                        bairro = dr("bairro").ToString
                        cep = dr("cep").ToString
                        cidade = dr("cidnome").ToString
                        estado = dr("estadosigla").ToString
                        telefone = dr("tel_comercial").ToString
                        inscricaoestadual = dr("inscr_estadual").ToString
                        inscricaomunicipal = dr("inscr_municipal").ToString
                        data_abertura = dr("data_abertura").ToString
                        regime = dr("regime").ToString
                        ' attvr keeps the original regime value and decides whether activities are
                        ' exported. regime may be replaced by the CPF/CNPJ, which then serves as
                        ' the key linking cadfiscal to its atividades rows.
                        attvr = dr("regime").ToString
                        senha = dr("senha").ToString
                        optante_simples = dr("optante_simples").ToString
                        ' For firm code 16 every prestador is treated as "OUTROS", so its
                        ' activities are always exported and its regime is always its CPF/CNPJ.
                        If WkCodFirma = 16 Then
                            regime = cpfcnpj
                            attvr = "OUTROS"
                        Else
                            If regime = "OUTROS" Or regime = "ME" Or regime = "EPP" Then
                                regime = cpfcnpj
                            End If
                        End If
                    Else
                        Continue For
                    End If
                    Dim cmd1 As MySqlCommand
                    cmd1 = New MySqlCommand("", conn_internet)
                    ' Deleting before inserting makes a repeated export replace the web row
                    ' instead of duplicating it.
                    cmd1.CommandText = "delete from cadfiscal WHERE cpfcnpj = @cpfcnpj"
                    cmd1.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()
                    cmd1.Parameters.Clear()
                    cmd1.CommandText = "INSERT INTO cadfiscal(codigo,cpfcnpj,razaosocial,endereco,numero,bairro,cep,cidade,estado,telefone,dataimportacao,inscricaoestadual,inscricaomunicipal,regime,dtabertura,optantesimples) VALUES (@codigo,@cpfcnpj,@razaosocial,@endereco,@numero,@bairro,@cep,@cidade,@estado,@telefone,@dataimportacao,@inscricaoestadual,@inscricaomunicipal,@regime,@data_abertura,@optantesimples)"
                    cmd1.Parameters.Add("@codigo", MySqlDbType.Int32).Value = codigo
                    cmd1.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
                    cmd1.Parameters.Add("@razaosocial", MySqlDbType.VarChar, 255).Value = razaosocial
                    cmd1.Parameters.Add("@endereco", MySqlDbType.VarChar, 255).Value = endereco
                    cmd1.Parameters.Add("@numero", MySqlDbType.VarChar, 10).Value = numero
                    cmd1.Parameters.Add("@bairro", MySqlDbType.VarChar, 100).Value = bairro
                    cmd1.Parameters.Add("@cep", MySqlDbType.VarChar, 10).Value = cep
                    cmd1.Parameters.Add("@cidade", MySqlDbType.VarChar, 150).Value = cidade
                    cmd1.Parameters.Add("@estado", MySqlDbType.VarChar, 2).Value = estado
                    cmd1.Parameters.Add("@telefone", MySqlDbType.VarChar, 20).Value = telefone
                    cmd1.Parameters.Add("@dataimportacao", MySqlDbType.DateTime).Value = Now
                    cmd1.Parameters.Add("@inscricaoestadual", MySqlDbType.VarChar, 20).Value = inscricaoestadual
                    cmd1.Parameters.Add("@inscricaomunicipal", MySqlDbType.VarChar, 20).Value = inscricaomunicipal
                    cmd1.Parameters.Add("@regime", MySqlDbType.VarChar, 50).Value = regime
                    ' Only the first 10 characters of the date text are kept. For example,
                    ' "01/02/2003 00:00:00" becomes "01/02/2003".
                    cmd1.Parameters.Add("@data_abertura", MySqlDbType.VarChar, 10).Value = Mid(data_abertura, 1, 10)
                    cmd1.Parameters.Add("@optantesimples", MySqlDbType.VarChar, 1).Value = optante_simples
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()
                    '''ATIVIDADES
                    If attvr = "OUTROS" Or attvr = "ME" Or attvr = "EPP" Then
                        ' The insert's parameters are still attached to cmd1, so this delete
                        ' reuses its @cpfcnpj value to clear the activities stored under this
                        ' prestador's CPF/CNPJ.
                        cmd1.CommandText = "delete from atividades WHERE regime = @cpfcnpj"
                        cmd1.ExecuteNonQuery()
                        cmd1.Dispose()
                        Dim adp3 As SqlClient.SqlDataAdapter
                        Dim ds2 As New DataSet
                        Dim sql3 As String = ""
                        ' When tb_fiscal_atividades is empty, descriptions come from
                        ' tb_itens_fiscal for the working fiscal year. Otherwise they come from
                        ' tb_fiscal_atividades_det, joined by its id.
                        If VerificaAtividades() = 0 Then
                            sql3 = "SELECT tb_itens_prestador.item,tb_itens_fiscal.descricao,tb_itens_prestador.aliquota from tb_itens_prestador inner join tb_itens_fiscal on tb_itens_prestador.item = tb_itens_fiscal.item where tb_itens_prestador.cpfcnpj = @cpfcnpj and tb_itens_fiscal.exercicio=" & WkExercicio & ""
                        Else
                            sql3 = "SELECT tb_itens_prestador.item,tb_fiscal_atividades_det.descricao,tb_itens_prestador.aliquota from tb_itens_prestador inner join tb_fiscal_atividades_det on tb_itens_prestador.id_fiscal_atividades_det = tb_fiscal_atividades_det.id where tb_itens_prestador.cpfcnpj = @cpfcnpj order by tb_fiscal_atividades_det.descricao"
                        End If
                        adp3 = New SqlClient.SqlDataAdapter(sql3, conn)
                        adp3.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
                        adp3.Fill(ds2)
                        For Each d As DataRow In ds2.Tables(0).Rows
                            Dim cmd2 As MySqlCommand
                            cmd2 = New MySqlCommand("", conn_internet)
                            cmd2.CommandText = "INSERT INTO atividades VALUES (@codigo1,@descricao,@aliquota,@regime1)"
                            cmd2.Parameters.Add("@codigo1", MySqlDbType.VarChar, 6).Value = d("item").ToString
                            ' The text is the item code, a space and the description, cut to 250
                            ' characters. For example, item "0101" gives "0101 " followed by the
                            ' description.
                            cmd2.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = Mid(d("item").ToString & " " & Mid(d("descricao").ToString, 1, 250), 1, 250)
                            cmd2.Parameters.Add("@aliquota", MySqlDbType.Decimal).Value = d("aliquota").ToString
                            cmd2.Parameters.Add("@regime1", MySqlDbType.VarChar, 50).Value = cpfcnpj
                            cmd2.ExecuteNonQuery()
                            cmd2.Dispose()
                            cmd2 = Nothing
                        Next
                    End If
                    cmd1 = Nothing
                    '''SENHAS SERVICOS
                    Dim resultado_fr_usuario As String = contar_fr_usuario(cpfcnpj)
                    Dim cmd4 As MySqlCommand
                    cmd4 = New MySqlCommand("", conn_internet)
                    Dim senha_prestador As String = ""
                    ' The characters from position 3 onward are the user code, so for "N|42" the
                    ' MD5 is taken over "42" followed by the local password.
                    senha_prestador = Mid(resultado_fr_usuario, 3, 10)
                    senha_md5 = GeraMD5(senha_prestador & senha)
                    ' The same four parameters serve every fr_usuario statement below; only
                    ' CommandText changes.
                    cmd4.Parameters.Add("@usr_codigo", MySqlDbType.Int32).Value = CInt(Mid(resultado_fr_usuario, 3, 50))
                    cmd4.Parameters.Add("@login", MySqlDbType.VarChar).Value = cpfcnpj
                    cmd4.Parameters.Add("@senha", MySqlDbType.VarChar).Value = senha_md5
                    cmd4.Parameters.Add("@sistema", MySqlDbType.VarChar).Value = sistema
                    ' "N" inserts a new login row under the computed code. "A" updates the
                    ' existing row matched by both code and login.
                    If Mid(resultado_fr_usuario, 1, 1) = "N" Then
                        cmd4.CommandText = "Insert into fr_usuario(USR_CODIGO,USR_LOGIN,USR_SENHA,USR_ADMINISTRADOR,USR_TIPO_EXPIRACAO,USR_NOME,USR_INICIO_EXPIRACAO) values (@usr_codigo,@login,@senha,'N','N',@login,NOW())"
                        cmd4.Connection = conn_internet
                        cmd4.ExecuteNonQuery()
                        cmd4.Dispose()
                    Else
                        cmd4.CommandText = "update fr_usuario set USR_SENHA = @senha, USR_ADMINISTRADOR = 'N', USR_TIPO_EXPIRACAO = 'N', USR_NOME = @login, USR_INICIO_EXPIRACAO = Now() where USR_CODIGO = @usr_codigo AND usr_login = @login"
                        cmd4.Connection = conn_internet
                        cmd4.ExecuteNonQuery()
                        cmd4.Dispose()
                    End If
                    ' Deleting and re-inserting the system and group links leaves the user with
                    ' exactly one system link and one link to group 1 after each export.
                    cmd4.CommandText = "Delete from fr_usuario_sistema where USR_codigo = @usr_codigo"
                    cmd4.Connection = conn_internet
                    cmd4.ExecuteNonQuery()
                    cmd4.Dispose()
                    cmd4.CommandText = "Insert into fr_usuario_sistema(USR_CODIGO,SIS_CODIGO,USS_ACESSO_EXTERNO,USS_ADMINISTRADOR,USS_ACESSO_MAKER,USS_CRIAR_FORMULARIO,USS_CRIAR_RELATORIO,USS_ACESSAR,USS_CRIAR_REGRA) values (@usr_codigo,@sistema,'N','N','N','N','N','S','N')"
                    cmd4.Connection = conn_internet
                    cmd4.ExecuteNonQuery()
                    cmd4.Dispose()
                    cmd4.CommandText = "Delete from fr_usuario_grupo where USR_codigo = @usr_codigo"
                    cmd4.Connection = conn_internet
                    cmd4.ExecuteNonQuery()
                    cmd4.Dispose()
                    cmd4.CommandText = "Insert into fr_usuario_grupo(GRP_CODIGO,SIS_CODIGO,USR_CODIGO) values (1,@sistema,@usr_codigo)"
                    cmd4.Connection = conn_internet
                    cmd4.ExecuteNonQuery()
                    cmd4.Dispose()
                End If
            Next
            conn_internet.Close()
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns the row count of tb_fiscal_atividades, or 0 when the query fails, which then selects
    ''' the tb_itens_fiscal query in incorporar_prestadores.
    ''' </summary>
    Public Function VerificaAtividades()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim x As Integer = 0
            cmd.CommandText = "Select count(*) from tb_fiscal_atividades"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            x = cmd.ExecuteScalar
            conn.Close()
            Return x
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Must run while conn_internet is open. The first character of the result tells the caller
    ''' whether to update ("A") or insert ("N"), and the rest is the user code.
    ''' </summary>
    Function contar_fr_usuario(cpfcnpj As String)
        Dim cmd As New MySqlCommand("", conn_internet)
        cmd.CommandText = "Select count(*) from fr_usuario where usr_login = @login"
        cmd.Parameters.Add("@login", MySqlDbType.VarChar).Value = cpfcnpj
        cmd.Connection = conn_internet
        Dim x As Integer
        x = cmd.ExecuteScalar
        If x > 0 Then
            cmd.Dispose()
            cmd.CommandText = "select USR_CODIGO FROM fr_usuario WHERE USR_LOGIN = @login"
            cmd.Connection = conn_internet
            x = cmd.ExecuteScalar
            Return "A|" & x
        Else
            cmd.Dispose()
            cmd.CommandText = "select max(USR_CODIGO) FROM fr_usuario"
            cmd.Connection = conn_internet
            ' The new code is one above the current maximum, so it is unique only while no other
            ' export runs at the same time.
            x = cmd.ExecuteScalar + 1
            Return "N|" & x
        End If
    End Function
    ''' <summary>
    ''' Hashes the UTF-8 bytes of the text and returns them as 32 lowercase hex characters, with
    ''' BitConverter's dashes removed.
    ''' </summary>
    Private Function GeraMD5(ByVal texto As String) As String
        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim bsh() As Byte
        Dim senha As String = String.Empty
        bsh = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(texto))
        md5.Clear()
        senha = BitConverter.ToString(bsh).Replace("-", String.Empty)
        Return senha.ToLower
    End Function

End Class
