' Maintains the local table of per-prestador passwords for electronic invoices and publishes a
' prestador to a remote MySQL database. The form helpers clear and fill the password screen, and
' VerificaChave and BuscaCadastroFiscal look up a CPF/CNPJ. Gravar and GravarTodos write passwords
' into tb_notaeletronica_senha_prestador, for one prestador or for every eligible one still
' missing. Incorporar reads the web connection settings, and on a successful ConectaInternet it
' calls incorporar_prestadores. That function copies the fiscal record, its activities and a login
' account from the SQL Server connection conn into the MySQL connection conn_internet. Most
' methods open conn only if it is closed and close it after each statement, so no method leaves it
' open on success.
Imports System.Data.SqlClient

Public Class dbNotaEletronica_Senha_Prestador

    Sub Limpar()
        FrmNotaEletronica_Senha_Prestador.TxtCpfCnpj.Text = ""
        ' Setting SelectedValue to -1 leaves the combo with no prestador selected.
        FrmNotaEletronica_Senha_Prestador.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_Senha_Prestador.TxtSenha.Text = ""
        FrmNotaEletronica_Senha_Prestador.TxtRepeteSenha.Text = ""
    End Sub
    ''' <summary>
    ''' Returns the number of password rows for the CPF/CNPJ, so 0 means none exists yet; a Nothing
    ''' argument is searched as an empty string, and database errors are not caught here.
    ''' </summary>
    Function VerificaChave(ByVal cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        Dim wquant As Integer
        cmd.CommandText = "Select count(*) from tb_notaeletronica_senha_prestador where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        wquant = cmd.ExecuteScalar()
        conn.Close()
        Return wquant
    End Function
    ''' <summary>
    ''' Returns "Erro" when no tb_cadastro_fiscal row has this CPF/CNPJ and an empty string when at
    ''' least one does, matching the ""-means-success convention of the other methods.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        Dim wquant As Integer
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        wquant = cmd.ExecuteScalar()
        conn.Close()
        If wquant = 0 Then Return "Erro"
        Return ""
    End Function
    Sub AlimentaCadastroFiscal()
        Try
            ' Only prestadores flagged notaeletronica = 'Sim' are offered, sorted by razaosocial,
            ' with cpfcnpj as the selected value that is later passed to the lookup and save
            ' methods.
            Dim dado As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim Ds As New DataSet
            dado.Fill(Ds)

            FrmNotaEletronica_Senha_Prestador.CmbCadFiscal.DataSource = Ds.Tables(0).DefaultView
            FrmNotaEletronica_Senha_Prestador.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Senha_Prestador.CmbCadFiscal.ValueMember = "cpfcnpj"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates or replaces the password of one prestador and returns "" on success or "Erro" on any
    ''' exception, whose message is discarded.
    ''' </summary>
    Function Gravar(ByVal cpfcnpj As String, ByVal senha As String)

        Dim cmd As New SqlCommand("", conn)
        Try
            Dim wquant As Integer
            ' The same command object is reused for the later INSERT or UPDATE, so the @cpfcnpj
            ' parameter added here is still bound for the write.
            cmd.CommandText = "Select count(*) from tb_notaeletronica_senha_prestador where cpfcnpj = @cpfcnpj"
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wquant = cmd.ExecuteScalar()
            conn.Close()

            ' An empty password, and also Nothing because VB compares Nothing = "" as True, falls
            ' back to the first four characters of the CPF/CNPJ; for example, "12345678000190"
            ' gives "1234".
            If senha = "" Then
                senha = Mid(cpfcnpj, 1, 4)
            End If

            ' With no existing row a new one gets data_inclusao; otherwise the existing row gets
            ' only the new password and data_alteracao.
            If wquant = 0 Then
                cmd.CommandText = "INSERT INTO tb_notaeletronica_senha_prestador(cpfcnpj,senha,data_inclusao,idusuario) VALUES (@cpfcnpj,@senha,@data_inclusao,@idusuario)"

                cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now


            Else
                cmd.CommandText = "UPDATE tb_notaeletronica_senha_prestador SET senha = @senha,data_alteracao = @data_alteracao WHERE cpfcnpj = @cpfcnpj"

                cmd.Parameters.Add("@data_alteracao", SqlDbType.DateTime).Value = Now
            End If

            cmd.Parameters.Add("@senha", SqlDbType.VarChar, 30).Value = senha
            cmd.Parameters.Add("@idusuario", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Creates password rows for every electronic-invoice prestador that has a CPF/CNPJ but no
    ''' password row yet; existing passwords are never touched.
    ''' </summary>
    Function GravarTodos(ByVal senha As String)
        Dim ds As New DataSet
        Dim wsenha As String = ""
        Dim wcpfcnpj As String = ""
        Try
            Dim dado As New SqlDataAdapter("Select cpfcnpj from tb_cadastro_fiscal where not cpfcnpj is null and notaeletronica = 'Sim' and cpfcnpj not in (select cpfcnpj from tb_notaeletronica_senha_prestador)", conn)
            dado.Fill(ds)

            ' Each row is inserted with its own command and no transaction, so if one insert
            ' fails, the rows already written remain and the returned message names the CPF/CNPJ
            ' being processed.
            For Each row As DataRow In ds.Tables(0).Rows
                Dim cmd As New SqlCommand("", conn)
                wcpfcnpj = row("cpfcnpj").ToString

                If wcpfcnpj <> "" Then
                    cmd.CommandText = "INSERT INTO tb_notaeletronica_senha_prestador(cpfcnpj,senha,data_inclusao,idusuario) VALUES (@cpfcnpj,@senha,@data_inclusao,@idusuario)"

                    cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = row("cpfcnpj").ToString
                    cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now

                    ' A blank senha gives each prestador its own default from its first four
                    ' CPF/CNPJ characters; a non-blank senha is shared by all inserted rows.
                    If senha = "" Then
                        wsenha = Mid(wcpfcnpj, 1, 4)
                    Else
                        wsenha = senha
                    End If

                    cmd.Parameters.Add("@senha", SqlDbType.VarChar, 30).Value = wsenha
                    cmd.Parameters.Add("@idusuario", SqlDbType.Int).Value = WkCodUsuario
                    cmd.Connection = conn
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    cmd.ExecuteNonQuery()
                    conn.Close()

                    cmd = Nothing
                End If

            Next
            Return ""
        Catch ex As Exception
            Return "Erro na Geração! CPF/CNPJ:" & wcpfcnpj
        End Try
    End Function
    ''' <summary>
    ''' Returns "" on success; otherwise it returns a readable message about missing configuration,
    ''' ConectaInternet's own non-empty result, the error text from incorporar_prestadores, or
    ''' "Erro" for an exception here.
    ''' </summary>
    Function Incorporar(ByVal cpfcnpj As String)
        Dim whostname As String = ""
        Dim wusuario As String = ""
        Dim wsenha As String = ""
        Dim wdatabase As String = ""
        Dim wporta As String = ""
        Dim wversao As String
        Dim wretorno As String = ""
        Try
            Dim ds As New DataSet
            ' Connection settings come from the single tb_configuracao_web row named
            ' "notaeletronica"; only the first matching row is used.
            Dim da As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row = ds.Tables(0).Rows(0)

                whostname = row("host_name").ToString
                wdatabase = row("data_base").ToString
                wusuario = row("usuario").ToString
                wporta = row("porta").ToString
                ' The stored password goes through CadSis.Crypt before use, and its result is what
                ' is checked for emptiness below.
                wsenha = CadSis.Crypt(row("senha"))
                wversao = row("versao").ToString

                ' Port is the only setting allowed to be empty; any other blank value stops the
                ' process before a connection is attempted.
                If whostname = "" Or wdatabase = "" Or wusuario = "" Or wsenha = "" Or wversao = "" Then
                    wretorno = "Parâmetros de configuração inválido!"
                Else
                    ' ConectaInternet is treated as successful only when it returns an empty
                    ' string, and only then is conn_internet used.
                    wretorno = ConectaInternet(whostname, wusuario, wsenha, wdatabase, wporta)
                    If wretorno = "" Then
                        Dim retorno As String
                        ' The configured versao is passed as the sistema code written into the
                        ' remote user-system and user-group rows.
                        retorno = incorporar_prestadores(wversao, cpfcnpj)

                        If retorno.StartsWith("Erro") Then
                            MsgBox("Erro na Incorporação!")
                            wretorno = retorno
                        End If
                    End If
                End If

            Else
                wretorno = "Configurar conexão com o banco de dados web"
            End If
            Return wretorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Copies one prestador to the remote database in a fixed order: the fiscal record, then the
    ''' activities, then the login account with its system and group links. Steps are not wrapped in
    ''' a transaction, so a failure midway leaves the earlier remote changes in place.
    ''' </summary>
    Function incorporar_prestadores(ByVal sistema As String, ByVal wcpfcnpj As String)

        Dim wcodigo As Integer = 0
        Dim wcpfcnpj1 As String = wcpfcnpj
        Dim wrazaosocial As String = ""
        Dim wendereco As String = ""
        Dim wnumero As String = ""
        Dim wbairro As String = ""
        Dim wcep As String = ""
        Dim wcidade As String = ""
        Dim westado As String = ""
        Dim wtelefone As String = ""
        Dim winscricaoestadual As String = ""
        Dim winscricaomunicipal As String = ""
        Dim wdata_abertura As String = ""
        Dim wregime As String = ""
        Dim wregime1 As String = ""
        Dim wsenha As String = ""
        Dim wsenha_md5 As String = ""
        Dim woptantesimples As String = ""
        Try

            ' conn_internet is opened here and closed in Finally, so it must be closed on entry.
            conn_internet.Open()
            Dim ds As New DataSet
            ' The inner joins return a row only when the prestador has a street, city, state and
            ' password row and is flagged notaeletronica = 'Sim'; otherwise "Erro" is returned
            ' before anything remote is changed.
            Dim da As New SqlDataAdapter("select tb_cadastro_fiscal.*,tb_logradouro.*,tb_cidades.*,tb_estados.*,tb_notaeletronica_senha_prestador.* from tb_cadastro_fiscal,tb_logradouro,tb_cidades,tb_estados,tb_notaeletronica_senha_prestador where tb_cadastro_fiscal.logradouro=tb_logradouro.codigo and tb_cadastro_fiscal.cidade = tb_cidades.CidadeID and tb_cadastro_fiscal.uf = tb_estados.EstadoID and tb_cadastro_fiscal.cpfcnpj = tb_notaeletronica_senha_prestador.cpfcnpj and tb_cadastro_fiscal.cpfcnpj = @cpfcnpj and tb_cadastro_fiscal.notaeletronica='Sim'", conn)
            da.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = wcpfcnpj
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                Dim row = ds.Tables(0).Rows(0)
                wcodigo = row("cadastro").ToString
                wrazaosocial = row("razaosocial").ToString
                wendereco = row("nome").ToString
                wnumero = row("numero").ToString
                wbairro = row("bairro").ToString
                wcep = row("cep").ToString
                wcidade = row("cidnome").ToString
                westado = row("estadosigla").ToString
                wtelefone = row("tel_comercial").ToString
                winscricaoestadual = row("inscr_estadual").ToString
                winscricaomunicipal = row("inscr_municipal").ToString
                wdata_abertura = row("data_abertura").ToString
                wregime = row("regime").ToString
                ' wregime keeps the value written to cadfiscal.regime, while wregime1 keeps the
                ' original category that decides whether activities are published.
                wregime1 = row("regime").ToString
                wsenha = row("senha").ToString
                woptantesimples = row("optante_simples").ToString

                ' When WkCodFirma is 16 every prestador is treated as OUTROS; otherwise OUTROS, ME
                ' and EPP prestadores get their CPF/CNPJ as regime. In both cases that CPF/CNPJ is
                ' the key later written into atividades.regime.
                If WkCodFirma = 16 Then
                    wregime = wcpfcnpj1
                    wregime1 = "OUTROS"
                Else
                    If wregime = "OUTROS" Or wregime = "ME" Or wregime = "EPP" Then
                        wregime = wcpfcnpj1
                    End If
                End If

            Else
                Return "Erro"
            End If
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("", conn_internet)
            ' Deleting before inserting makes the export repeatable; a prestador exported twice
            ' ends with one cadfiscal row holding the latest data.
            cmd.CommandText = "delete from cadfiscal WHERE cpfcnpj = @cpfcnpj"
            cmd.Parameters.Add("@cpfcnpj", MySql.Data.MySqlClient.MySqlDbType.VarChar, 14).Value = wcpfcnpj1
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            cmd.CommandText = "INSERT INTO cadfiscal(codigo,cpfcnpj,razaosocial,endereco,numero,bairro,cep,cidade,estado,telefone,dataimportacao,inscricaoestadual,inscricaomunicipal,regime,dtabertura,optantesimples) VALUES (@codigo,@cpfcnpj,@razaosocial,@endereco,@numero,@bairro,@cep,@cidade,@estado,@telefone,@dataimportacao,@inscricaoestadual,@inscricaomunicipal,@regime,@data_abertura,@optantesimples)"
            cmd.Parameters.Add("@codigo", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = wcodigo
            cmd.Parameters.Add("@razaosocial", MySql.Data.MySqlClient.MySqlDbType.VarChar, 255).Value = wrazaosocial
            cmd.Parameters.Add("@endereco", MySql.Data.MySqlClient.MySqlDbType.VarChar, 255).Value = wendereco
            cmd.Parameters.Add("@numero", MySql.Data.MySqlClient.MySqlDbType.VarChar, 10).Value = wnumero
            cmd.Parameters.Add("@bairro", MySql.Data.MySqlClient.MySqlDbType.VarChar, 100).Value = wbairro
            cmd.Parameters.Add("@cep", MySql.Data.MySqlClient.MySqlDbType.VarChar, 10).Value = wcep
            cmd.Parameters.Add("@cidade", MySql.Data.MySqlClient.MySqlDbType.VarChar, 150).Value = wcidade
            cmd.Parameters.Add("@estado", MySql.Data.MySqlClient.MySqlDbType.VarChar, 2).Value = westado
            cmd.Parameters.Add("@telefone", MySql.Data.MySqlClient.MySqlDbType.VarChar, 20).Value = wtelefone
            cmd.Parameters.Add("@dataimportacao", MySql.Data.MySqlClient.MySqlDbType.DateTime).Value = Now()
            cmd.Parameters.Add("@inscricaoestadual", MySql.Data.MySqlClient.MySqlDbType.VarChar, 20).Value = winscricaoestadual
            cmd.Parameters.Add("@inscricaomunicipal", MySql.Data.MySqlClient.MySqlDbType.VarChar, 20).Value = winscricaomunicipal
            cmd.Parameters.Add("@regime", MySql.Data.MySqlClient.MySqlDbType.VarChar, 50).Value = wregime
            ' The opening date is the first ten characters of the DateTime's string form; under a
            ' day/month/year culture "15/03/2010 00:00:00" becomes "15/03/2010".
            cmd.Parameters.Add("@data_abertura", MySql.Data.MySqlClient.MySqlDbType.VarChar, 10).Value = Mid(wdata_abertura, 1, 10)
            cmd.Parameters.Add("@optantesimples", MySql.Data.MySqlClient.MySqlDbType.VarChar, 1).Value = woptantesimples
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            If wregime1 = "OUTROS" Or wregime1 = "ME" Or wregime1 = "EPP" Then
                ' This reuses the @cpfcnpj parameter still attached to cmd, removing the
                ' activities previously published under this prestador's CPF/CNPJ key.
                cmd.CommandText = "delete from atividades WHERE regime = @cpfcnpj"
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                Dim dss As New DataSet
                Dim sql = ""
                ' If tb_fiscal_atividades has no rows, or counting it fails, descriptions come
                ' from tb_itens_fiscal for the current exercise; otherwise they come from
                ' tb_fiscal_atividades_det.
                If VerificaAtividades() = 0 Then
                    sql = "SELECT tb_itens_prestador.item,tb_itens_fiscal.descricao,tb_itens_prestador.aliquota from tb_itens_prestador inner join tb_itens_fiscal on tb_itens_prestador.item = tb_itens_fiscal.item where tb_itens_prestador.cpfcnpj = @cpfcnpj and tb_itens_fiscal.exercicio=@exercicio"
                Else
                    sql = "SELECT tb_itens_prestador.item,tb_fiscal_atividades_det.descricao,tb_itens_prestador.aliquota from tb_itens_prestador inner join tb_fiscal_atividades_det on tb_itens_prestador.id_fiscal_atividades_det = tb_fiscal_atividades_det.id where tb_itens_prestador.cpfcnpj = @cpfcnpj order by tb_fiscal_atividades_det.descricao"
                End If

                Dim dae As New SqlDataAdapter(sql, conn)
                dae.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = wcpfcnpj1
                dae.SelectCommand.Parameters.AddWithValue("@exercicio", WkExercicio)
                dae.Fill(dss)

                For Each rows As DataRow In dss.Tables(0).Rows
                    Dim cmd1 As New MySql.Data.MySqlClient.MySqlCommand("", conn_internet)
                    ' The INSERT lists no columns, so it depends on the remote atividades table
                    ' having exactly these four columns in this order.
                    cmd1.CommandText = "INSERT INTO atividades VALUES (@codigo1,@descricao,@aliquota,@regime1)"

                    cmd1.Parameters.Add("@codigo1", MySql.Data.MySqlClient.MySqlDbType.VarChar, 6).Value = rows("item").ToString
                    ' The description is the item code, a space and the text, cut to 250
                    ' characters; item "0107" with a 300-character text keeps "0107 " plus 245
                    ' characters.
                    cmd1.Parameters.Add("@descricao", MySql.Data.MySqlClient.MySqlDbType.VarChar, 255).Value = Mid(rows("item").ToString + " " + Mid(rows("descricao").ToString, 1, 250), 1, 250)
                    cmd1.Parameters.Add("@aliquota", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = rows("aliquota").ToString
                    cmd1.Parameters.Add("@regime1", MySql.Data.MySqlClient.MySqlDbType.VarChar, 50).Value = wcpfcnpj1
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()
                    cmd1 = Nothing
                Next
            End If
            cmd = Nothing

            ' The result is "A|code" for an existing login or "N|code" for a new one; the text
            ' after the two-character prefix is the user code.
            Dim retorno As String = contar_fr_usuario(wcpfcnpj1)

            Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand("", conn_internet)
            Dim WKnext As String = ""
            WKnext = Mid(retorno, 3, 10)

            ' The stored password is the MD5 of the user code followed by the plain password; for
            ' example, code 57 and password "1234" hash the string "571234".
            wsenha_md5 = GeraMD5(WKnext & wsenha)
            cmd2.Parameters.AddWithValue("@usr_codigo", Mid(retorno, 3, 50))
            cmd2.Parameters.AddWithValue("@usr_login", wcpfcnpj1)
            cmd2.Parameters.AddWithValue("@usr_senha", wsenha_md5)
            cmd2.Parameters.AddWithValue("@sistema", sistema)
            ' A new login inserts a non-administrator user named after its CPF/CNPJ; an existing
            ' one has its password and flags reset and its expiration start set to the current
            ' time.
            If Mid(retorno, 1, 1) = "N" Then
                cmd2.CommandText = "Insert into fr_usuario(USR_CODIGO,USR_LOGIN,USR_SENHA,USR_ADMINISTRADOR,USR_TIPO_EXPIRACAO,USR_NOME,USR_INICIO_EXPIRACAO) values (@usr_codigo,@usr_login,@usr_senha,'N','N',@usr_login,NOW())"
                cmd2.Connection = conn_internet
                cmd2.ExecuteNonQuery()
                cmd2.Dispose()
            Else
                cmd2.CommandText = "update fr_usuario set USR_SENHA = @usr_senha, USR_ADMINISTRADOR = 'N', USR_TIPO_EXPIRACAO = 'N', USR_NOME = @usr_login, USR_INICIO_EXPIRACAO = Now() where USR_CODIGO = @usr_codigo AND usr_login = @usr_login"
                cmd2.Connection = conn_internet
                cmd2.ExecuteNonQuery()
                cmd2.Dispose()
            End If
            ' System and group links are deleted and recreated, so after each export the user has
            ' exactly one system link with access 'S' and one group link to group 1 for this
            ' sistema.
            cmd2.CommandText = "Delete from fr_usuario_sistema where USR_codigo = @usr_codigo"
            cmd2.Connection = conn_internet
            cmd2.ExecuteNonQuery()
            cmd2.Dispose()
            cmd2.CommandText = "Insert into fr_usuario_sistema(USR_CODIGO,SIS_CODIGO,USS_ACESSO_EXTERNO,USS_ADMINISTRADOR,USS_ACESSO_MAKER,USS_CRIAR_FORMULARIO,USS_CRIAR_RELATORIO,USS_ACESSAR,USS_CRIAR_REGRA) values (@usr_codigo,@sistema,'N','N','N','N','N','S','N')"
            cmd2.Connection = conn_internet
            cmd2.ExecuteNonQuery()
            cmd2.Dispose()
            cmd2.CommandText = "Delete from fr_usuario_grupo where USR_codigo = @usr_codigo"
            cmd2.Connection = conn_internet
            cmd2.ExecuteNonQuery()
            cmd2.Dispose()
            cmd2.CommandText = "Insert into fr_usuario_grupo(GRP_CODIGO,SIS_CODIGO,USR_CODIGO) values (1,@sistema,@usr_codigo)"
            cmd2.Connection = conn_internet
            cmd2.ExecuteNonQuery()
            cmd2.Dispose()

            Return ""
        Catch ex As Exception
            ' The "Erro" prefix is what Incorporar checks to show its failure message.
            Return "Erro: " & ex.Message
        Finally
            conn_internet.Close()
        End Try
    End Function
    ''' <summary>
    ''' Looks up the remote user by login and returns its code with "A|" when it exists; otherwise
    ''' it returns "N|" with one more than the current highest code, so code 41 is followed by
    ''' "N|42".
    ''' </summary>
    Function contar_fr_usuario(ByVal cpfcnpj As String)

        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("", conn_internet)
        cmd.CommandText = "Select count(*) from fr_usuario where usr_login = @usr_login"
        cmd.Parameters.AddWithValue("@usr_login", If(cpfcnpj, ""))
        cmd.Connection = conn_internet
        Dim wcodigo As Integer = cmd.ExecuteScalar()
        If wcodigo > 0 Then
            cmd.Dispose()
            cmd.CommandText = "select USR_CODIGO FROM fr_usuario WHERE USR_LOGIN = @usr_login"
            cmd.Connection = conn_internet
            ' With several users sharing the login, ExecuteScalar returns the code from the first
            ' row the query yields.
            wcodigo = cmd.ExecuteScalar()
            Return "A|" & wcodigo
        Else
            cmd.Dispose()
            cmd.CommandText = "select max(USR_CODIGO) FROM fr_usuario"
            cmd.Connection = conn_internet
            wcodigo = cmd.ExecuteScalar + 1
            Return "N|" & wcodigo
        End If
    End Function
    ''' <summary>
    ''' Returns the hash as 32 lowercase hexadecimal characters from the UTF-8 bytes of the text,
    ''' matching the format compared on the remote side.
    ''' </summary>
    Private Function GeraMD5(texto As String) As String

        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider

        Dim barray() As Byte

        Dim result As String = String.Empty

        barray = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(texto))

        md5.Clear()

        ' BitConverter yields uppercase pairs separated by dashes such as "A1-0B"; removing the
        ' dashes and lowering gives "a10b".
        result = BitConverter.ToString(barray).Replace("-", String.Empty)

        Return result.ToLower
    End Function
    ''' <summary>
    ''' Returns the row count of tb_fiscal_atividades, or 0 on any error, so a failed count falls
    ''' back to the tb_itens_fiscal query in incorporar_prestadores.
    ''' </summary>
    Function VerificaAtividades()
        Try
            Dim cmd4 As New SqlCommand("", conn)
            Dim wquant As Integer = 0
            cmd4.CommandText = "Select count(*) from tb_fiscal_atividades"
            cmd4.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wquant = cmd4.ExecuteScalar()
            conn.Close()

            Return wquant
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
