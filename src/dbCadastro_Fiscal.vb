' Reads, writes and navigates rows of tb_cadastro_fiscal, keyed by cadastro, together with their
' child rows in tb_socios, tb_cadastro_fiscal_receitas, tb_cadastro_fiscal_cnae and
' tb_itens_prestador, and copies a row into tb_cadastro_fiscal_alter as history. The class takes
' few values as arguments: it reads and writes the controls of FrmCadastro_Fiscal directly, and it
' uses globals such as WkExercicio, WkCodUsuario and WkCodFirma. The navigation methods pick a key
' and hand it to Carregar. Carregar first clears the form with limpar and then fills the fields,
' partners, receitas, provider items and CNAE grids. Gravar inserts or updates the main row and
' then rebuilds partners and receitas from the form's grids, so those grids must hold the full
' current lists when it runs. All commands share the connection conn, opening it only when it is
' closed and closing it again after each statement. The Alimenta methods bind the lookup combos
' that these loads and saves rely on.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Arrecadacao.CadSis
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.OleDb
Imports System.Text
Imports Arrecadacao.dbCadastro_Fiscal

''' <summary>
''' Has no fields of its own. All shared state lives in conn, in the global Wk settings and in the
''' controls of FrmCadastro_Fiscal, so any instance behaves the same.
''' </summary>
Public Class dbCadastro_Fiscal

    ''' <summary>
    ''' Copies the current stored row for cadastro into tb_cadastro_fiscal_alter with one INSERT ...
    ''' SELECT. usuario is set to WkCodUsuario and data_alteracao to the server's GETDATE(). It
    ''' captures whatever the row holds at call time: called before Gravar it records the values
    ''' about to be replaced, and called after Gravar it records the new ones. If no row matches,
    ''' the SELECT returns nothing and no history row is written.
    ''' </summary>
    Sub GravarTabelaAlteracao(ByVal cadastro As Double)
        Try
            Dim cm As New SqlCommand("", conn)
            ' The INSERT column list and the SELECT list are paired by position, not by name. A
            ' column added to one list must go in at the same position in the other, or values
            ' land in the wrong columns. WkCodUsuario is pasted into the text as a literal, in the
            ' slot that matches usuario.
            cm.CommandText = "INSERT INTO tb_cadastro_fiscal_alter(cadastro,contribuinte,razaosocial," & _
            "nomefantasia,pessoa,data_abertura,cpfcnpj,rg,inscr_estadual,logradouro,numero," & _
            "bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,inscr_municipal," & _
            "atividade_principal,data_cancelamento,qtd_funcionario,area_predio,codigo_isencao," & _
            "codigo_mensagem,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega," & _
            "uf_entrega,cidade_entrega,cep_entrega,codigo_escritorio,codigo_cnae_principal," & _
            "codigo_cnae_secundario,regime,notaeletronica,data_mei_simples,horario_func_ini,horario_func_fin," & _
            "cod_tipocadastro,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin,fora_municipio,optante_simples,sociedade_simples," & _
            "viarapida_dataimportacao,viarapida_usuarioimportacao,viarapida_dataatualizacao,viarapida_usuarioatualizacao,usuario,data_alteracao,exigibilidade_iss,permissionario) " & _
            "select cadastro,contribuinte,razaosocial,nomefantasia,pessoa,data_abertura,cpfcnpj,rg,inscr_estadual,logradouro,numero,bairro," & _
            "complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,inscr_municipal,atividade_principal,data_cancelamento,qtd_funcionario," & _
            "area_predio,codigo_isencao,codigo_mensagem,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega," & _
            "cep_entrega,codigo_escritorio,codigo_cnae_principal,codigo_cnae_secundario,regime,notaeletronica,data_mei_simples,horario_func_ini,horario_func_fin," & _
            "cod_tipocadastro,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin,fora_municipio,optante_simples,sociedade_simples," & _
            "viarapida_dataimportacao,viarapida_usuarioimportacao,viarapida_dataatualizacao,viarapida_usuarioatualizacao," & WkCodUsuario & ",GETDATE(),exigibilidade_iss,permissionario FROM tb_cadastro_fiscal where cadastro = " & cadastro
            ' Opened only when closed, so a connection an outer caller left open is reused rather
            ' than opened twice.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cm.ExecuteNonQuery()
            conn.Close()
            Exit Sub
        Catch ex As Exception
            ' Any failure, including no row or a column mismatch, only shows a message box and
            ' returns. The caller goes on without knowing that no history row was written.
            MsgBox("Erro na Gravação do LOG!", , Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a street by codigo, ignoring rows whose dt_exclusao is set, and copies its bairro
    ''' and cep into the form. A NULL column leaves the matching text box as it was instead of
    ''' blanking it. The nome column is selected but not copied.
    ''' </summary>
    Sub BuscaLogradouroBairro(ByVal codigo As Integer)
        Try
            Dim wkbairro As String
            wkbairro = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select nome,bairro,cep from tb_logradouro where dt_exclusao is null and codigo = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim objdata As DataRow
            ' When no active street has this codigo, Rows(0) throws. The handler below rethrows
            ' it, so the caller receives the error and the text boxes are left unchanged.
            objdata = ds.Tables(0).Rows(0)
            If Not IsDBNull(objdata("bairro")) Then
                FrmCadastro_Fiscal.TxtBairro.Text = objdata("bairro").ToString
            Else
            End If
            If Not IsDBNull(objdata("cep")) Then
                FrmCadastro_Fiscal.TxtCep.Text = objdata("cep").ToString
            Else
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Proposes the next key as max(cadastro) + 1. For example, with keys 1, 2 and 7 the count is
    ''' 3, the maximum is 7 and the result is 8. An empty table gives 1 and any error gives 0. The
    ''' function has no declared type, so callers receive an Object holding an Integer.
    ''' </summary>
    Function codigoautomatico()
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_cadastro_fiscal"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achei As Integer = CInt(cm.ExecuteScalar)
            conn.Close()
            ' The count is checked first so that an empty table returns 1 instead of computing
            ' from a NULL maximum.
            If achei > 0 Then
                cm.CommandText = "Select max(cadastro) from tb_cadastro_fiscal"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar returns an Object, and the + 1 is late-bound before CInt. If the
                ' maximum is beyond the Integer range, CInt throws and the handler returns 0.
                Dim codigo As Integer = CInt(cm.ExecuteScalar + 1)
                conn.Close()
                Return codigo
            Else
                Return 1
            End If
            Exit Function
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the record with the smallest key. The count guard means an empty table loads nothing
    ''' and leaves the form as it is. ExecuteScalar returns the first column of the first row, which
    ''' with ascending order is the lowest cadastro.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_cadastro_fiscal"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achei As Integer = CInt(cm.ExecuteScalar)
            conn.Close()
            If achei > 0 Then
                cm.CommandText = "Select cadastro from tb_cadastro_fiscal order by cadastro"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Carregar runs while conn is still open from the line above. Methods inside it
                ' may close conn, and closing an already closed connection afterwards does
                ' nothing.
                Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
            Exit Sub
        Catch ex As Exception
            MsgBox("Erro na Consulta", , Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record just below the given key. The largest key smaller than cadastro comes first
    ''' in descending order. For example, with keys 3, 5 and 9 and current 9, the rows are 5 then 3,
    ''' so 5 is loaded. With nothing below, or on any error, the form keeps its current record and
    ''' no message is shown.
    ''' </summary>
    Sub MoveAnterior(ByVal cadastro As Integer)
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_cadastro_fiscal where cadastro < " & cadastro
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achei As Integer = CInt(cm.ExecuteScalar)
            conn.Close()
            If achei > 0 Then

                cm.CommandText = "Select cadastro from tb_cadastro_fiscal where cadastro < " & cadastro & " order by cadastro desc"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
            Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Counts tb_cadastro_fiscal rows that point at this contribuinte. A result of zero means the
    ''' contribuinte is not yet used by any record. The count comes back as an Object holding an
    ''' Integer.
    ''' </summary>
    Function VerificaChaveContribuinte(ByVal contribuinte As Integer)
        Dim cm As New SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_cadastro_fiscal WHERE contribuinte = " & contribuinte
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achei As Integer = CInt(cm.ExecuteScalar)
        conn.Close()
        Return achei
    End Function
    ''' <summary>
    ''' Loads the record just above the given key, meaning the smallest cadastro greater than it.
    ''' For example, with keys 3, 5 and 9 and current 5, it loads 9. At the last record nothing
    ''' changes. Errors show a message box.
    ''' </summary>
    Sub MoveProximo(ByVal cadastro As Integer)
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_cadastro_fiscal where cadastro > " & cadastro
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achei As Integer = CInt(cm.ExecuteScalar)
            conn.Close()
            If achei > 0 Then
                cm.CommandText = "Select cadastro from tb_cadastro_fiscal where cadastro > " & cadastro & " order by cadastro"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
            Exit Sub
        Catch ex As Exception
            MsgBox("Erro na consulta!", , Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record with the largest key, using descending order and the first value returned.
    ''' An empty table or any error leaves the form untouched and shows no message.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_cadastro_fiscal"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achei As Integer = CInt(cm.ExecuteScalar)
            conn.Close()
            If achei > 0 Then

                cm.CommandText = "Select cadastro from tb_cadastro_fiscal Order By cadastro desc"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
            Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Counts rows with this key. Zero means the key is free. Gravar runs the same count to choose
    ''' between INSERT and UPDATE. There is no Try, so database errors go to the caller.
    ''' </summary>
    Function VerificaChave(ByVal cadastro As Integer)
        Dim cm As New SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_cadastro_fiscal WHERE cadastro = " & cadastro
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achei As Integer = CInt(cm.ExecuteScalar)
        conn.Close()
        Return achei
    End Function

    ''' <summary>
    ''' Counts every row whose cpfcnpj equals the text exactly, including the record being edited.
    ''' Text stored with different punctuation does not match. VerificaDuplicidadeCpfCnpj is the
    ''' variant that leaves the current record out.
    ''' </summary>
    Function VerificaCpfCnpj(ByVal cpfcnpj As String)
        Dim cm As New SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
        cm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achei As Integer = CInt(cm.ExecuteScalar)
        conn.Close()
        Return achei
    End Function


    ''' <summary>
    ''' Deletes the main row and then its tb_socios rows for sistema 3, as two separate commands
    ''' without a transaction. If the second fails, the first stays committed. Receitas, CNAE and
    ''' provider items are removed only by their own Deleta methods.
    ''' </summary>
    Sub DeletaRegistro(ByVal cadastro As Integer)
        Dim cm As New SqlCommand("", conn)
        cm.CommandText = "delete from tb_cadastro_fiscal WHERE cadastro = " & cadastro
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
        DeletaSocios(3, cadastro)
    End Sub
    ''' <summary>
    ''' Inserts the row when no row has this cadastro and updates it otherwise, then rebuilds the
    ''' partner and receita child rows from the form grids. String arguments that feed Int or Date
    ''' columns are converted when the command runs. Non-numeric or unparseable text therefore makes
    ''' ExecuteNonQuery throw before any child row is touched. There is no Try, so that error
    ''' reaches the caller.
    ''' </summary>
    Sub Gravar(ByVal cadastro As Integer, ByVal contribuinte As Integer, ByVal razaosocial As String, ByVal nomefantasia As String, ByVal pessoa As String, ByVal data_abertura As Date, ByVal cpfcnpj As String, ByVal rg As String, ByVal inscr_estadual As String, ByVal logradouro As Integer, ByVal numero As String, ByVal bairro As String, ByVal complemento As String, _
                ByVal cidade As Integer, ByVal uf As Integer, ByVal cep As String, ByVal tel_residencial As String, ByVal tel_comercial As String, ByVal celular As String, ByVal inscr_municipal As String, ByVal atividade_principal As String, ByVal data_cancelamento As String, ByVal qtd_funcionario As String, ByVal area_predio As Decimal,
                ByVal codigo_isencao As String, ByVal codigo_mensagem As String, ByVal endereco_entrega As String, ByVal numero_entrega As String, ByVal bairro_entrega As String, ByVal complemento_entrega As String, ByVal uf_entrega As String, ByVal cidade_entrega As String, ByVal cep_entrega As String, ByVal codigo_escritorio As String,
                ByVal regime As String, ByVal notaeletronica As String, ByVal data_mei_simples As String, ByVal horario_func_ini As String, ByVal horario_func_fin As String, ByVal cod_tipocadastro As String, ByVal HoraSabIni As String, ByVal HoraSabFin As String, ByVal HoraDomIni As String, ByVal HoraDomFin As String, ByVal HoraFerIni As String,
                ByVal HoraFerFin As String, ByVal optante_simples As String, ByVal fora_municipio As String, ByVal sociedade_simples As String, ByVal anexo_simples As Integer, ByVal exigibilidade_iss As Integer, ByVal permissionario As String)

        Dim cm As New SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_cadastro_fiscal WHERE cadastro = " & cadastro
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achei As Integer = CInt(cm.ExecuteScalar)
        conn.Close()
        ' A count of zero chooses the INSERT branch. Any other count chooses the UPDATE.
        If achei = 0 Then
            cm.CommandText = "INSERT INTO tb_cadastro_fiscal(cadastro,contribuinte,razaosocial,nomefantasia" & _
            ",pessoa,data_abertura,cpfcnpj,rg,inscr_estadual,logradouro,numero,bairro,complemento,cidade,uf," & _
            "cep,tel_residencial,tel_comercial,celular,inscr_municipal,atividade_principal,data_cancelamento," & _
            "qtd_funcionario,area_predio,codigo_isencao,codigo_mensagem,endereco_entrega,numero_entrega,bairro_entrega," & _
            "complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,codigo_escritorio,regime,notaeletronica,data_mei_simples,horario_func_ini,horario_func_fin," & _
            "cod_tipocadastro,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin,optante_simples,fora_municipio,sociedade_simples,anexo_simples,exigibilidade_iss,permissionario) " & _
            "VALUES (@cadastro,@contribuinte,@razaosocial,@nomefantasia,@pessoa,@data_abertura,@cpfcnpj,@rg,@inscr_estadual,@logradouro,@numero,@bairro,@complemento,@cidade,@uf," & _
            "@cep,@tel_residencial,@tel_comercial,@celular,@inscr_municipal,@atividade_principal,@data_cancelamento," & _
            "@qtd_funcionario,@area_predio,@codigo_isencao,@codigo_mensagem,@endereco_entrega,@numero_entrega,@bairro_entrega," & _
            "@complemento_entrega,@uf_entrega,@cidade_entrega,@cep_entrega,@codigo_escritorio,@regime,@notaeletronica,@data_mei_simples,@horario_func_ini,@horario_func_fin," & _
            "@cod_tipocadastro,@HoraSabIni,@HoraSabFin,@HoraDomIni,@HoraDomFin,@HoraFerIni,@HoraFerFin,@optante_simples,@fora_municipio,@sociedade_simples,@anexo_simples,@exigibilidade_iss,@permissionario)"
            ' @cadastro is added only in this branch, because the UPDATE text below puts the key
            ' directly into its WHERE clause.
            cm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Else
            ' Updates every column listed in the INSERT except cadastro itself, so a caller cannot
            ' change a record's key through Gravar.
            cm.CommandText = "UPDATE tb_cadastro_fiscal SET contribuinte=@contribuinte,razaosocial=@razaosocial," & _
            "nomefantasia=@nomefantasia,pessoa=@pessoa,data_abertura=@data_abertura,cpfcnpj=@cpfcnpj,rg=@rg," & _
            "inscr_estadual=@inscr_estadual,logradouro=@logradouro,numero=@numero,bairro=@bairro,complemento=@complemento,cidade=@cidade,uf=@uf,cep=@cep," & _
            "tel_residencial=@tel_residencial,tel_comercial=@tel_comercial,celular=@celular," & _
            "inscr_municipal=@inscr_municipal,atividade_principal=@atividade_principal,data_cancelamento=@data_cancelamento," & _
            "qtd_funcionario=@qtd_funcionario,area_predio=@area_predio,codigo_isencao=@codigo_isencao," & _
            "codigo_mensagem=@codigo_mensagem,endereco_entrega=@endereco_entrega,numero_entrega=@numero_entrega,bairro_entrega=@bairro_entrega," & _
            "complemento_entrega=@complemento_entrega,uf_entrega=@uf_entrega,cidade_entrega=@cidade_entrega,cep_entrega=@cep_entrega,codigo_escritorio=@codigo_escritorio," & _
            "regime=@regime,notaeletronica=@notaeletronica,data_mei_simples=@data_mei_simples,horario_func_ini=@horario_func_ini,horario_func_fin=@horario_func_fin," & _
            "cod_tipocadastro=@cod_tipocadastro,HoraSabIni=@HoraSabIni,HoraSabFin=@HoraSabFin,HoraDomIni=@HoraDomIni,HoraDomFin=@HoraDomFin,HoraFerIni=@HoraFerIni,HoraFerFin=@HoraFerFin,optante_simples=@optante_simples,fora_municipio=@fora_municipio,sociedade_simples=@sociedade_simples,anexo_simples=@anexo_simples,exigibilidade_iss=@exigibilidade_iss,permissionario=@permissionario" & _
            " WHERE cadastro = " & cadastro
        End If
        ' The parameters from here on are added after the branch. Both the INSERT and UPDATE texts
        ' name the same set, so one list serves either statement.
        cm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        ' The sizes given cap the text sent to the server. SqlParameter cuts longer input strings
        ' to that length, so a 250-character name is stored as its first 200 characters.
        cm.Parameters.Add("@razaosocial", SqlDbType.VarChar, 200).Value = razaosocial
        cm.Parameters.Add("@nomefantasia", SqlDbType.VarChar, 200).Value = nomefantasia
        cm.Parameters.Add("@pessoa", SqlDbType.VarChar, 20).Value = pessoa
        ' A Date parameter stores only the calendar day, and any time part of data_abertura is
        ' dropped.
        cm.Parameters.Add("@data_abertura", SqlDbType.Date).Value = data_abertura
        cm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
        cm.Parameters.Add("@rg", SqlDbType.VarChar, 14).Value = rg
        cm.Parameters.Add("@inscr_estadual", SqlDbType.VarChar, 20).Value = inscr_estadual
        cm.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
        cm.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        cm.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        cm.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        cm.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        cm.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        cm.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        cm.Parameters.Add("@tel_residencial", SqlDbType.VarChar, 14).Value = tel_residencial
        cm.Parameters.Add("@tel_comercial", SqlDbType.VarChar, 14).Value = tel_comercial
        cm.Parameters.Add("@celular", SqlDbType.VarChar, 14).Value = celular
        cm.Parameters.Add("@inscr_municipal", SqlDbType.VarChar, 20).Value = inscr_municipal
        cm.Parameters.Add("@atividade_principal", SqlDbType.VarChar, 255).Value = atividade_principal
        ' An empty string stores NULL. Any other text is converted to a date when the command
        ' executes, and text that cannot be read as a date makes the save fail.
        If data_cancelamento = "" Then
            cm.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
        Else
            cm.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
        End If
        If data_mei_simples = "" Then
            cm.Parameters.Add("@data_mei_simples", SqlDbType.Date).Value = DBNull.Value
        Else
            cm.Parameters.Add("@data_mei_simples", SqlDbType.Date).Value = data_mei_simples
        End If
        ' Same empty-to-NULL rule for an Int column. For example, "12" is stored as 12, "" as
        ' NULL, and "abc" makes the command throw.
        If qtd_funcionario = "" Then
            cm.Parameters.Add("@qtd_funcionario", SqlDbType.Int).Value = DBNull.Value
        Else
            cm.Parameters.Add("@qtd_funcionario", SqlDbType.Int).Value = qtd_funcionario
        End If
        ' area_predio arrives already typed as Decimal, so no empty check is needed. Limpar puts
        ' "0,00" in its box so that a new record converts cleanly.
        cm.Parameters.Add("@area_predio", SqlDbType.Decimal).Value = area_predio
        If codigo_isencao = "" Then
            cm.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = DBNull.Value
        Else
            cm.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = codigo_isencao
        End If
        If codigo_mensagem = "" Then
            cm.Parameters.Add("@codigo_mensagem", SqlDbType.Int).Value = DBNull.Value
        Else
            cm.Parameters.Add("@codigo_mensagem", SqlDbType.Int).Value = codigo_mensagem
        End If
        cm.Parameters.Add("@endereco_entrega", SqlDbType.VarChar, 200).Value = endereco_entrega
        cm.Parameters.Add("@numero_entrega", SqlDbType.VarChar, 10).Value = numero_entrega
        cm.Parameters.Add("@bairro_entrega", SqlDbType.VarChar, 200).Value = bairro_entrega
        cm.Parameters.Add("@complemento_entrega", SqlDbType.VarChar, 200).Value = complemento_entrega
        ' Delivery state and city are stored as Int codes from the delivery combos. An empty
        ' string, meaning nothing was chosen, stores NULL.
        If uf_entrega = "" Then
            cm.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = DBNull.Value
        Else
            cm.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = uf_entrega
        End If
        If cidade_entrega = "" Then
            cm.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = DBNull.Value
        Else
            cm.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = cidade_entrega
        End If
        cm.Parameters.Add("@cep_entrega", SqlDbType.VarChar, 9).Value = cep_entrega
        If codigo_escritorio = "" Then
            cm.Parameters.Add("@codigo_escritorio", SqlDbType.Int).Value = DBNull.Value
        Else
            cm.Parameters.Add("@codigo_escritorio", SqlDbType.Int).Value = codigo_escritorio
        End If
        cm.Parameters.Add("@regime", SqlDbType.VarChar, 55).Value = regime
        ' notaeletronica is stored as the combo's text, limited to three characters. Carregar
        ' writes it back into CmbNotaEletronica.Text as is.
        cm.Parameters.Add("@notaeletronica", SqlDbType.VarChar, 3).Value = notaeletronica

        cm.Parameters.Add("@horario_func_ini", SqlDbType.VarChar, 50).Value = horario_func_ini
        cm.Parameters.Add("@horario_func_fin", SqlDbType.VarChar, 50).Value = horario_func_fin
        cm.Parameters.Add("@HoraSabIni", SqlDbType.VarChar, 10).Value = HoraSabIni
        cm.Parameters.Add("@HoraSabFin", SqlDbType.VarChar, 10).Value = HoraSabFin
        cm.Parameters.Add("@HoraDomIni", SqlDbType.VarChar, 10).Value = HoraDomIni
        cm.Parameters.Add("@HoraDomFin", SqlDbType.VarChar, 10).Value = HoraDomFin
        cm.Parameters.Add("@HoraFerIni", SqlDbType.VarChar, 10).Value = HoraFerIni
        cm.Parameters.Add("@HoraFerFin", SqlDbType.VarChar, 10).Value = HoraFerFin

        ' These one-character flags are read back by Carregar, which ticks a checkbox only when
        ' the value is "S". Any other value, including NULL, reads back as unticked.
        cm.Parameters.Add("@optante_simples", SqlDbType.VarChar, 1).Value = optante_simples
        cm.Parameters.Add("@fora_municipio", SqlDbType.VarChar, 1).Value = fora_municipio
        cm.Parameters.Add("@sociedade_simples", SqlDbType.VarChar, 1).Value = sociedade_simples
        ' anexo_simples and exigibilidade_iss are the SelectedIndex positions of their combos,
        ' because Carregar assigns the stored number straight to SelectedIndex. Reordering those
        ' combo items changes what existing rows mean.
        cm.Parameters.Add("@anexo_simples", SqlDbType.Int).Value = anexo_simples
        cm.Parameters.Add("@exigibilidade_iss", SqlDbType.Int).Value = exigibilidade_iss
        cm.Parameters.Add("@permissionario", SqlDbType.VarChar, 1).Value = permissionario
        ' cod_tipocadastro follows the same empty-to-NULL rule. It is added last, which is
        ' harmless because parameters are matched by name, not by position.
        If cod_tipocadastro = "" Then
            cm.Parameters.Add("@cod_tipocadastro", SqlDbType.Int).Value = DBNull.Value
        Else
            cm.Parameters.Add("@cod_tipocadastro", SqlDbType.Int).Value = cod_tipocadastro
        End If
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()

        'gravar socios
        DeletaSocios(3, cadastro)
        ' Partners and receitas are replaced, not merged: every existing row for the key is
        ' deleted and the grid contents are inserted again. Rows removed from a grid therefore
        ' disappear from the database. Each step runs separately, so a failure partway leaves the
        ' earlier steps committed. CNAE rows are not saved here; GravarCNAE does that.
        GravarSocios(3, cadastro)
        ' gravar receita
        DeletaReceitas(cadastro)
        ' GravarReceitas reads GridItensCalc. If that grid is empty at save time, the record ends
        ' with no receita rows.
        GravarReceitas(cadastro)

    End Sub
    ''' <summary>
    ''' Inserts one tb_socios row per row of GridItens, taking the partner code from the cell named
    ''' contribuinte. Each insert opens and closes conn. An error stops the loop and propagates,
    ''' leaving the rows inserted so far and none of the ones deleted before.
    ''' </summary>
    Sub GravarSocios(ByVal sistema As Integer, ByVal cadastro As Double)
        For Each row As DataGridViewRow In FrmCadastro_Fiscal.GridItens.Rows
            Dim cmd = New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_socios(sistema,cadastro,contribuinte) values(@sistema,@cadastro,@contribuinte)"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            ' The cell is found by column name. CarregaItens and AdicionaSocio add cells by
            ' position, so the grid's first column must be the one named contribuinte.
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = row.Cells("contribuinte").Value
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            cmd = Nothing
            conn.Close()
        Next

    End Sub
    ''' <summary>
    ''' Removes every partner row for the given sistema and cadastro. The Double key is turned into
    ''' text for the statement, so a whole number such as 12 appears as 12.
    ''' </summary>
    Sub DeletaSocios(ByVal sistema As Integer, ByVal cadastro As Double)
        Dim cm As New SqlCommand("", conn)
        cm.Dispose()
        cm.CommandText = "delete from tb_socios where sistema = " & sistema & " and cadastro = " & cadastro & ""
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Removes every provider item for a document number. tb_itens_prestador is keyed by cpfcnpj,
    ''' not cadastro, so all records sharing that document share and lose the same item list.
    ''' </summary>
    Sub DeletaItensPrestador(ByVal cnpjcnpj As String)
        Dim cm As New SqlCommand("", conn)
        cm.Dispose()
        cm.CommandText = "delete from tb_itens_prestador where cpfcnpj = @cpfcnpj"
        cm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cnpjcnpj
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Deletes all tb_cadastro_fiscal_cnae rows for the key, with the key written into the SQL
    ''' text. DeletarCNAE does the same through a parameter and rethrows errors.
    ''' </summary>
    Sub DeletaCnae(ByVal cadastro As Double)
        Dim cm As New SqlCommand("", conn)
        cm.Dispose()
        cm.CommandText = "delete from tb_cadastro_fiscal_cnae where cadastro = " & cadastro & ""
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Fills the whole form from one stored row and then loads the partner, receita, provider item
    ''' and CNAE grids. Several controls are set only when their column is not NULL. The limpar call
    ''' at the start is what stops values from the previously shown record from staying in those
    ''' controls.
    ''' </summary>
    Sub Carregar(ByVal cadastro As Integer)
        Dim objdata As DataRow
        Try
            ' limpar is called with "" rather than "S", so the company's default UF, city and CEP
            ' are never filled in while a stored record is loading.
            limpar("")
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)

            ' A key with no row makes Rows(0) throw. The handler then shows the exception, and the
            ' form is left in the cleared state from limpar.
            objdata = ds.Tables(0).Rows(0)
            FrmCadastro_Fiscal.TxtCadastro.Text = objdata("cadastro").ToString
            FrmCadastro_Fiscal.TxtContribuinte.Text = objdata("contribuinte").ToString
            FrmCadastro_Fiscal.CmbContribuinte.SelectedValue = objdata("contribuinte")
            FrmCadastro_Fiscal.TxtRazaoSocial.Text = objdata("razaosocial").ToString
            FrmCadastro_Fiscal.TxtNomeFantasia.Text = objdata("nomefantasia").ToString
            FrmCadastro_Fiscal.CmbPessoa.Text = objdata("pessoa").ToString
            ' Keeps the first ten characters of the date's text. That is the date without its time
            ' when the current culture prints the date part in ten characters.
            FrmCadastro_Fiscal.TxtData_Abertura.Text = Mid(objdata("data_abertura").ToString, 1, 10)
            FrmCadastro_Fiscal.TxtCpfCnpj.Text = objdata("cpfcnpj").ToString
            FrmCadastro_Fiscal.TxtRg.Text = objdata("rg").ToString
            FrmCadastro_Fiscal.TxtInscr_Estadual.Text = objdata("inscr_estadual").ToString
            FrmCadastro_Fiscal.TxtLogradouro.Text = objdata("logradouro").ToString
            FrmCadastro_Fiscal.CmbLogradouro.SelectedValue = objdata("logradouro")
            FrmCadastro_Fiscal.TxtNumero.Text = objdata("numero").ToString
            FrmCadastro_Fiscal.TxtBairro.Text = objdata("bairro").ToString
            FrmCadastro_Fiscal.TxtComplemento.Text = objdata("complemento").ToString
            FrmCadastro_Fiscal.CmbUf.SelectedValue = objdata("uf")
            FrmCadastro_Fiscal.CmbCidade.SelectedValue = objdata("cidade")
            FrmCadastro_Fiscal.TxtCep.Text = objdata("cep").ToString
            FrmCadastro_Fiscal.TxtTel_Residencial.Text = objdata("tel_residencial").ToString
            FrmCadastro_Fiscal.TxtTel_Comercial.Text = objdata("tel_comercial").ToString
            FrmCadastro_Fiscal.TxtCelular.Text = objdata("celular").ToString
            FrmCadastro_Fiscal.TxtInscr_Municipal.Text = objdata("inscr_municipal").ToString
            FrmCadastro_Fiscal.TxtAtividade_Principal.Text = objdata("atividade_principal").ToString
            If Not IsDBNull(objdata("data_cancelamento")) Then
                FrmCadastro_Fiscal.TxtData_Cancelamento.Text = Mid(objdata("data_cancelamento").ToString, 1, 10)
            End If
            If Not IsDBNull(objdata("data_mei_simples")) Then
                FrmCadastro_Fiscal.TxtData_Mei_Simples.Text = Mid(objdata("data_mei_simples").ToString, 1, 10)
            End If
            FrmCadastro_Fiscal.TxtQtd_Funcionario.Text = objdata("qtd_funcionario").ToString
            FrmCadastro_Fiscal.TxtArea_Predio.Text = objdata("area_predio").ToString
            If Not IsDBNull(objdata("codigo_isencao")) Then
                FrmCadastro_Fiscal.CmbCodigo_Isencao.SelectedValue = objdata("codigo_isencao")
            End If
            If Not IsDBNull(objdata("codigo_mensagem")) Then
                FrmCadastro_Fiscal.CmbCodigo_Mensagem.SelectedValue = objdata("codigo_mensagem")
            End If
            ' The text box gets the code even when it is NULL, because DBNull converts to an empty
            ' string. The combo above is set only for non-NULL values.
            FrmCadastro_Fiscal.TxtCodigo_Mensagem.Text = objdata("codigo_mensagem").ToString
            FrmCadastro_Fiscal.TxtEndereco_Entrega.Text = objdata("endereco_entrega").ToString
            FrmCadastro_Fiscal.TxtNumero_Entrega.Text = objdata("numero_entrega").ToString
            FrmCadastro_Fiscal.TxtBairroEntrega.Text = objdata("bairro_entrega").ToString
            FrmCadastro_Fiscal.TxtComplementoEntrega.Text = objdata("complemento_entrega").ToString
            If Not IsDBNull(objdata("uf_entrega")) Then
                FrmCadastro_Fiscal.CmbUfEntrega.SelectedValue = objdata("uf_entrega")
            End If
            If Not IsDBNull(objdata("cidade_entrega")) Then
                FrmCadastro_Fiscal.CmbCidadeEntrega.SelectedValue = objdata("cidade_entrega")
            End If
            FrmCadastro_Fiscal.TxtCepEntrega.Text = objdata("cep_entrega").ToString
            If Not IsDBNull(objdata("codigo_escritorio")) Then
                FrmCadastro_Fiscal.CmbCodigo_Escritorio.SelectedValue = objdata("codigo_escritorio")
            End If
            FrmCadastro_Fiscal.CmbRegime.Text = objdata("regime").ToString
            FrmCadastro_Fiscal.CmbNotaEletronica.Text = objdata("notaeletronica").ToString
            FrmCadastro_Fiscal.TxtHorario_Func_Ini.Text = objdata("horario_func_ini").ToString
            FrmCadastro_Fiscal.TxtHorario_Func_Fin.Text = objdata("horario_func_fin").ToString
            FrmCadastro_Fiscal.TxtHoraSabIni.Text = objdata("HoraSabIni").ToString
            FrmCadastro_Fiscal.TxtHoraSabFin.Text = objdata("HoraSabFin").ToString
            FrmCadastro_Fiscal.TxtHoraDomIni.Text = objdata("HoraDomIni").ToString
            FrmCadastro_Fiscal.TxtHoraDomFin.Text = objdata("HoraDomFin").ToString
            FrmCadastro_Fiscal.TxtHoraFerIni.Text = objdata("HoraFerIni").ToString
            FrmCadastro_Fiscal.TxtHoraFerFin.Text = objdata("HoraFerFin").ToString
            If Not IsDBNull(objdata("optante_simples")) Then
                ' Only the exact value "S" ticks the box. Every other case, including NULL, leaves
                ' it unticked, which matches the "S"/"N" convention Gravar stores.
                If objdata("optante_simples").ToString = "S" Then
                    FrmCadastro_Fiscal.ChSimples.Checked = True
                Else
                    FrmCadastro_Fiscal.ChSimples.Checked = False
                End If
            Else
                FrmCadastro_Fiscal.ChSimples.Checked = False
            End If
            If Not IsDBNull(objdata("fora_municipio")) Then
                If objdata("fora_municipio").ToString = "S" Then
                    FrmCadastro_Fiscal.ChFora_Municipio.Checked = True
                Else
                    FrmCadastro_Fiscal.ChFora_Municipio.Checked = False
                End If
            Else
                FrmCadastro_Fiscal.ChFora_Municipio.Checked = False
            End If
            If Not IsDBNull(objdata("sociedade_simples")) Then
                If objdata("sociedade_simples").ToString = "S" Then
                    FrmCadastro_Fiscal.ChSociedadeSimples.Checked = True
                Else
                    FrmCadastro_Fiscal.ChSociedadeSimples.Checked = False
                End If
            Else
                FrmCadastro_Fiscal.ChSociedadeSimples.Checked = False
            End If
            If Not IsDBNull(objdata("anexo_simples")) Then
                ' The stored number becomes the combo index directly. A value outside the item
                ' range throws, and the handler then skips everything after this point, so
                ' partners, receitas, items and CNAE are not loaded.
                FrmCadastro_Fiscal.CmbAnexoSimples.SelectedIndex = CInt(objdata("anexo_simples"))
            Else
                FrmCadastro_Fiscal.CmbAnexoSimples.SelectedIndex = 0
            End If
            If Not IsDBNull(objdata("cod_tipocadastro")) Then
                FrmCadastro_Fiscal.CmbTipoCadastro.SelectedValue = objdata("cod_tipocadastro")
            End If

            ' The key is passed as text and widened to Double by implicit conversion. Sistema 3
            ' matches what Gravar and DeletaRegistro use for partners.
            CarregaItens(3, objdata("cadastro").ToString)
            CarregaReceitas(objdata("cadastro").ToString)

            ' Copies the document and name into the item tab. The item grid below is queried by
            ' TxtCpfCnpjItem, so items follow the document number, not the key.
            FrmCadastro_Fiscal.TxtCpfCnpjItem.Text = FrmCadastro_Fiscal.TxtCpfCnpj.Text
            FrmCadastro_Fiscal.TxtRazaoItem.Text = FrmCadastro_Fiscal.TxtRazaoSocial.Text

            ' When GlVersaoNotaEletronica is "local", items are listed against web_tb_servico. Any
            ' other value lists them against tb_itens_fiscal or the activity tables.
            If GlVersaoNotaEletronica = "local" Then
                AtualizaGridLocal(FrmCadastro_Fiscal.DataGridView1, FrmCadastro_Fiscal.TxtCpfCnpjItem.Text)
            Else
                AtualizaGrid(FrmCadastro_Fiscal.DataGridView1, FrmCadastro_Fiscal.TxtCpfCnpjItem.Text)
            End If
            If Not IsDBNull(objdata("exigibilidade_iss")) Then
                FrmCadastro_Fiscal.CmbExigibilidade.SelectedIndex = CInt(objdata("exigibilidade_iss"))
            Else
                FrmCadastro_Fiscal.CmbExigibilidade.SelectedIndex = 0
            End If
            If Not IsDBNull(objdata("permissionario")) Then
                If objdata("permissionario").ToString = "S" Then
                    FrmCadastro_Fiscal.ChPermissionario.Checked = True
                Else
                    FrmCadastro_Fiscal.ChPermissionario.Checked = False
                End If
            Else
                FrmCadastro_Fiscal.ChPermissionario.Checked = False
            End If
            ' CNAE rows are loaded from the key already written into TxtCadastro, after the other
            ' grids. An error earlier in this method therefore also leaves the CNAE grid empty.
            CarregarCNAE(FrmCadastro_Fiscal.GridCNAE, FrmCadastro_Fiscal.TxtCadastro.Text)
            Exit Sub
        Catch ex As Exception
            MsgBox(ex)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the code is already in the partner grid and "" otherwise. Cells loaded
    ''' from the database hold text such as "12", while AdicionaSocio stores numbers. The late-bound
    ''' = compares them numerically, so "12" matches 12.
    ''' </summary>
    Function VerificaContribuinte(ByVal contribuinte As Integer)
        Dim wkok As String
        wkok = ""
        For Each row As DataGridViewRow In FrmCadastro_Fiscal.GridItens.Rows
            If row.Cells("contribuinte").Value = contribuinte Then
                wkok = "Erro"
            End If
        Next
        If wkok = "Erro" Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Resets every input control and grid on the form to an empty or default state. When novo is
    ''' "S" and WkCep_Unico is "Sim", the address gets the company's UF, city and CEP instead of
    ''' blanks. Val turns non-numeric global text into 0 before CInt. Lookup combos are given -1 to
    ''' clear them.
    ''' </summary>
    Sub limpar(ByVal novo As String)
        FrmCadastro_Fiscal.TxtConsulta.Text = ""

        FrmCadastro_Fiscal.TxtCadastro.Enabled = True
        FrmCadastro_Fiscal.TxtCadastro.Text = ""
        FrmCadastro_Fiscal.TxtContribuinte.Text = ""
        FrmCadastro_Fiscal.CmbContribuinte.SelectedValue = -1
        FrmCadastro_Fiscal.TxtRazaoSocial.Text = ""
        FrmCadastro_Fiscal.TxtNomeFantasia.Text = ""
        ' The person-type combo starts at its second item (index 1), not empty, and the opening
        ' date starts at the current date and time.
        FrmCadastro_Fiscal.CmbPessoa.SelectedIndex = 1
        FrmCadastro_Fiscal.TxtData_Abertura.Value = Now
        FrmCadastro_Fiscal.TxtCpfCnpj.Text = ""
        FrmCadastro_Fiscal.TxtRg.Text = ""
        FrmCadastro_Fiscal.TxtInscr_Estadual.Text = ""
        FrmCadastro_Fiscal.TxtLogradouro.Text = ""
        FrmCadastro_Fiscal.CmbLogradouro.SelectedValue = -1
        FrmCadastro_Fiscal.TxtNumero.Text = ""
        FrmCadastro_Fiscal.TxtBairro.Text = ""
        FrmCadastro_Fiscal.TxtComplemento.Text = ""
        ' Both conditions must hold: only a new record, marked by novo "S", on a setup whose
        ' WkCep_Unico is "Sim" gets the prefilled address. Every other combination blanks it.
        If WkCep_Unico = "Sim" And novo = "S" Then
            FrmCadastro_Fiscal.CmbUf.SelectedValue = CInt(Val(WkUF_Empresa))
            FrmCadastro_Fiscal.CmbCidade.SelectedValue = CInt(Val(WkCidade_Empresa))
            FrmCadastro_Fiscal.TxtCep.Text = WkCep_Empresa
        Else
            FrmCadastro_Fiscal.CmbUf.SelectedValue = -1
            FrmCadastro_Fiscal.CmbCidade.SelectedValue = -1
            FrmCadastro_Fiscal.TxtCep.Text = ""
        End If
        FrmCadastro_Fiscal.TxtTel_Residencial.Text = ""
        FrmCadastro_Fiscal.TxtTel_Comercial.Text = ""
        FrmCadastro_Fiscal.TxtCelular.Text = ""
        FrmCadastro_Fiscal.TxtInscr_Municipal.Text = ""
        FrmCadastro_Fiscal.TxtAtividade_Principal.Text = ""
        FrmCadastro_Fiscal.TxtData_Cancelamento.Text = ""
        FrmCadastro_Fiscal.TxtData_Mei_Simples.Text = ""
        FrmCadastro_Fiscal.TxtQtd_Funcionario.Text = ""
        ' Uses a comma as the decimal separator. The text has to be readable as a number in the
        ' current culture when the form converts it to Decimal for Gravar.
        FrmCadastro_Fiscal.TxtArea_Predio.Text = "0,00"
        FrmCadastro_Fiscal.CmbCodigo_Isencao.SelectedValue = -1
        FrmCadastro_Fiscal.CmbCodigo_Mensagem.SelectedValue = -1
        FrmCadastro_Fiscal.TxtCodigo_Mensagem.Text = ""
        FrmCadastro_Fiscal.TxtEndereco_Entrega.Text = ""
        FrmCadastro_Fiscal.TxtNumero_Entrega.Text = ""
        FrmCadastro_Fiscal.TxtBairroEntrega.Text = ""
        FrmCadastro_Fiscal.TxtComplementoEntrega.Text = ""
        FrmCadastro_Fiscal.CmbUfEntrega.SelectedValue = -1
        FrmCadastro_Fiscal.CmbCidadeEntrega.SelectedValue = -1
        FrmCadastro_Fiscal.TxtCepEntrega.Text = ""
        FrmCadastro_Fiscal.CmbCodigo_Escritorio.SelectedValue = -1
        FrmCadastro_Fiscal.CmbRegime.SelectedIndex = -1
        FrmCadastro_Fiscal.CmbNotaEletronica.SelectedIndex = -1

        FrmCadastro_Fiscal.CmbDescricaoItem.SelectedValue = -1

        FrmCadastro_Fiscal.TxtAtividades.Text = ""
        FrmCadastro_Fiscal.CmbAtividades.SelectedValue = -1
        FrmCadastro_Fiscal.TxtHorario_Func_Ini.Text = ""
        FrmCadastro_Fiscal.TxtHorario_Func_Fin.Text = ""
        FrmCadastro_Fiscal.CmbTipoCadastro.SelectedValue = -1

        ' CARREGA SOCIO
        FrmCadastro_Fiscal.GridItens.Rows.Clear()
        ' Both child grids are cleared here. Because Gravar rebuilds partners and receitas from
        ' these grids, saving straight after limpar writes a record with no partners or receitas.
        FrmCadastro_Fiscal.CmbSocio.SelectedValue = -1
        ' CARREGA RECEITAS
        FrmCadastro_Fiscal.CmbSistema.SelectedValue = -1
        FrmCadastro_Fiscal.CmbTributo.SelectedValue = -1
        FrmCadastro_Fiscal.TxtValorBase.Text = "0,00"
        ' GridItensCalc is the list that GravarReceitas saves, so clearing it is also what empties
        ' a new record's receitas.
        FrmCadastro_Fiscal.GridItensCalc.Rows.Clear()

        FrmCadastro_Fiscal.TxtHoraSabIni.Text = ""
        FrmCadastro_Fiscal.TxtHoraSabFin.Text = ""
        FrmCadastro_Fiscal.TxtHoraDomIni.Text = ""
        FrmCadastro_Fiscal.TxtHoraDomFin.Text = ""
        FrmCadastro_Fiscal.TxtHoraFerIni.Text = ""
        FrmCadastro_Fiscal.TxtHoraFerFin.Text = ""
        FrmCadastro_Fiscal.ChSimples.Checked = False
        FrmCadastro_Fiscal.ChFora_Municipio.Checked = False
        FrmCadastro_Fiscal.ChSociedadeSimples.Checked = False
        FrmCadastro_Fiscal.ChPermissionario.Checked = False
        ' Index 0 is the default for CmbAnexoSimples, matching the 0 that Carregar uses when
        ' anexo_simples is NULL.
        FrmCadastro_Fiscal.CmbAnexoSimples.SelectedIndex = 0

        FrmCadastro_Fiscal.txtCNAE.Text = ""
        FrmCadastro_Fiscal.cmbCNAE.SelectedValue = -1
        ' Clears the CNAE grid, which GravarCNAE saves in full. The grid must be reloaded before
        ' any save, or the stored CNAE rows are lost.
        FrmCadastro_Fiscal.GridCNAE.Rows.Clear()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Resets only the receita entry controls (system, tax, item, base value and piso). The
    ''' GridItensCalc rows already added are kept.
    ''' </summary>
    Sub LimparReceitas()
        FrmCadastro_Fiscal.CmbSistema.SelectedValue = -1
        FrmCadastro_Fiscal.CmbTributo.SelectedValue = -1
        FrmCadastro_Fiscal.CmbItem.SelectedValue = -1
        FrmCadastro_Fiscal.TxtValorBase.Text = "0,00"
        FrmCadastro_Fiscal.ChPiso.Checked = False
    End Sub
    ''' <summary>
    ''' Fills a DevExpress grid with one summary row per record. Contribuinte and street names come
    ''' through LEFT JOINs, so records without a match still appear with an empty name. When ativo
    ''' is True, cancelled records are hidden. When viarapida is True, only imported records are
    ''' kept. Columns are then set up by position, so the SELECT list order and the Columns(0..9)
    ''' settings below have to move together.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal ativo As Boolean, ByVal viarapida As Boolean)
        Dim strsql As String
        Try
            Dim ds As New DataSet
            strsql = ""
            strsql = "SELECT tb1.cadastro,tb1.contribuinte,tb2.nome,tb1.cpfcnpj,tb1.logradouro,tb3.nome,tb1.numero" & _
                    ",tb1.data_cancelamento,tb1.viarapida_dataimportacao,tb1.viarapida_usuarioimportacao FROM tb_cadastro_fiscal as tb1 left join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo" & _
                    " left join tb_logradouro as tb3 on tb1.logradouro = tb3.codigo where not tb1.cadastro is null"
            ' Records with a data_cancelamento are the ones treated as cancelled, so ativo keeps
            ' only rows where it is NULL.
            If ativo = True Then
                strsql += " and tb1.data_cancelamento is null"
            End If
            If viarapida = True Then
                strsql += " and not tb1.viarapida_dataimportacao is null"
            End If

            ' Sorts by the joined contribuinte name. In SQL Server, records with no matching
            ' contribuinte have a NULL name and sort first.
            strsql += " ORDER BY tb2.nome"
            Dim cmd = New SqlCommand(strsql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(cmd)
                ' Constraints are turned off before filling so that the joined rows load into the
                ' DataSet without key or uniqueness checks.
                ds.EnforceConstraints = False
                da.Fill(ds) 'preenche dataset 
            Catch eBd As OleDbException
                Throw New Exception("Erro BD : " & eBd.Message)
            Catch ex As Exception
                ' A failed fill shows the message and continues with an empty DataSet. Tables(0)
                ' below then throws and the outer handler exits, leaving the grid bound to that
                ' empty set.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            ' DataTable.ToString returns the table's name, so DataMember points at the table that
            ' Fill just created.
            grid.DataMember = ds.Tables(0).ToString
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True

            ' With automatic column width turned off, the fixed widths set below are kept instead
            ' of being stretched to fill the view.
            grid1.OptionsView.ColumnAutoWidth = False

            ' Index 0 is tb1.cadastro, the first column in the SELECT. Callers that read the
            ' chosen key from the grid rely on this position.
            grid1.Columns(0).Caption = "Cadastro"
            grid1.Columns(0).Width = 80
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Contr."
            grid1.Columns(1).Width = 40
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Nome\Razão Social"
            grid1.Columns(2).Width = 300
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "CPF\CNPJ"
            grid1.Columns(3).Width = 100
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            ' Column 4 holds the street code and column 5 the street name from tb_logradouro. Both
            ' name columns come from the SELECT as nome, so they are set up by index, not by name.
            grid1.Columns(4).Caption = "Rua"
            grid1.Columns(4).Width = 40
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Logradouro"
            grid1.Columns(5).Width = 100
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "N.º"
            grid1.Columns(6).Width = 40
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Cancelado"
            grid1.Columns(7).Width = 100
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            'CAMPOS IMPORTAÇÃO VIA RAPIDA
            grid1.Columns(8).Caption = "Data Importação Via Rapida"
            grid1.Columns(8).Width = 100
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

            grid1.Columns(9).Caption = "Usuário Importação"
            grid1.Columns(9).Width = 100
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Lists only contribuintes without dt_exclusao, ordered by name, for the record's own
    ''' contribuinte combo. The value is codigo, which is what Gravar stores.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbContribuinte.DisplayMember = "nome"
            FrmCadastro_Fiscal.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Unlike AlimentaContribuinte, this list has no dt_exclusao filter, so the partner combo also
    ''' offers contribuintes that have been excluded.
    ''' </summary>
    Sub AlimentaSocio()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbSocio.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbSocio.DisplayMember = "nome"
            FrmCadastro_Fiscal.CmbSocio.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' The street name is aliased descr to serve as the display column. Excluded streets are left
    ''' out, so a record that points at one shows no street in CmbLogradouro.
    ''' </summary>
    Sub AlimentaLogradouro()
        Try
            Dim da As New SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbLogradouro.DisplayMember = "descr"
            FrmCadastro_Fiscal.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the city combo with the cities of one state, ordered by name. The value bound is
    ''' CidadeId, which Gravar stores as cidade.
    ''' </summary>
    Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            Dim da As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            da.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbCidade.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbCidade.DisplayMember = "CidNome"
            FrmCadastro_Fiscal.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Binds the state list ordered by abbreviation and then loads cities for whichever state is
    ''' selected after binding. If no state is selected, SelectedValue is Nothing and converts to 0,
    ''' so the city list comes back empty.
    ''' </summary>
    Sub AlimentaUF()
        Try
            Dim da As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbUf.DisplayMember = "EstadoSigla"
            FrmCadastro_Fiscal.CmbUf.ValueMember = "EstadoID"
            AlimentaCidade(FrmCadastro_Fiscal.CmbUf.SelectedValue)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same city lookup as AlimentaCidade, but for the delivery-address combo, so the two addresses
    ''' can use different states.
    ''' </summary>
    Sub AlimentaCidadeEntrega(ByVal iUFID As Integer)
        Try
            Dim da As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            da.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbCidadeEntrega.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbCidadeEntrega.DisplayMember = "CidNome"
            FrmCadastro_Fiscal.CmbCidadeEntrega.ValueMember = "CidadeId"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Fills the delivery state combo and loads its cities in the same way AlimentaUF does for the
    ''' main address.
    ''' </summary>
    Sub AlimentaUFentrega()
        Try
            Dim da As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbUfEntrega.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbUfEntrega.DisplayMember = "EstadoSigla"
            FrmCadastro_Fiscal.CmbUfEntrega.ValueMember = "EstadoID"
            AlimentaCidadeEntrega(FrmCadastro_Fiscal.CmbUfEntrega.SelectedValue)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Lists exemption codes for codigo_sistema 3 as "codigo - descricao". CAST to varchar without
    ''' a length gives 30 characters in SQL Server, so longer descriptions are cut in the label.
    ''' </summary>
    Sub AlimentaIsencao()
        Try
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 3 order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbCodigo_Isencao.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbCodigo_Isencao.DisplayMember = "coluna12"
            FrmCadastro_Fiscal.CmbCodigo_Isencao.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Lists the taxes of one sistema for the year in WkExercicio, labelled "tributo - descricao"
    ''' and ordered by description. The value bound is the tributo code that GravarReceitas stores.
    ''' </summary>
    Sub AlimentaTributo(ByVal Sistema As Integer)
        Try
            Dim da As New SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar(10)) + ' - ' +  cast(descricao as varchar(100))) as coluna12   FROM tb_tributos where " & _
             "sistema = " & Sistema & " and exercicio = " & WkExercicio & " order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbTributo.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbTributo.DisplayMember = "coluna12"
            FrmCadastro_Fiscal.CmbTributo.ValueMember = "tributo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Lists the items of one sistema and tributo for WkExercicio. WkClassItemFiscal "N" orders
    ''' them by item code and any other value by description. AlimentaItens tests "A" instead, so a
    ''' value such as "X" makes the two lists sort differently.
    ''' </summary>
    Sub AlimentaItem(ByVal Sistema As Integer, ByVal tributo As Integer)
        Try
            Dim strsql As String
            strsql = "SELECT  item,(cast(item as varchar(10)) + ': ' + cast(descricao as varchar(100))) as coluna12 FROM tb_itens_fiscal where " & _
             "sistema = " & Sistema & " and tributo = " & tributo & " and exercicio = " & WkExercicio
            If WkClassItemFiscal = "N" Then
                strsql += " order by item"
            Else
                strsql += " order by descricao"
            End If
            Dim da As New SqlDataAdapter(strsql, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbItem.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbItem.DisplayMember = "coluna12"
            FrmCadastro_Fiscal.CmbItem.ValueMember = "item"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Only sistemas 3 and 4 are offered, and varchar(max) keeps their descriptions whole in the
    ''' label.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo = 3 or codigo = 4 order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbSistema.DisplayMember = "coluna12"
            FrmCadastro_Fiscal.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Binds the office combo by name. The codigo chosen is what Gravar stores in
    ''' codigo_escritorio, or NULL when nothing is selected.
    ''' </summary>
    Sub AlimentaEscritorio()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_escritorio_fiscal order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbCodigo_Escritorio.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbCodigo_Escritorio.DisplayMember = "nome"
            FrmCadastro_Fiscal.CmbCodigo_Escritorio.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Binds the registration-type combo ordered by description, with codigo as the value Gravar
    ''' saves in cod_tipocadastro.
    ''' </summary>
    Sub AlimentaTipoCadastro()
        Try
            Dim da As New SqlDataAdapter("select codigo,descricao from tb_fiscal_tipocadastro order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbTipoCadastro.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbTipoCadastro.DisplayMember = "descricao"
            FrmCadastro_Fiscal.CmbTipoCadastro.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Binds the message combo. Carregar sets both this combo and TxtCodigo_Mensagem from the same
    ''' stored codigo_mensagem.
    ''' </summary>
    Sub AlimentaMensagem()
        Try
            Dim da As New SqlDataAdapter("select codigo,descricao from tb_mensagens order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbCodigo_Mensagem.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbCodigo_Mensagem.DisplayMember = "descricao"
            FrmCadastro_Fiscal.CmbCodigo_Mensagem.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Rows with an empty codigo are left out, so every CNAE offered has a code to store in
    ''' tb_cadastro_fiscal_cnae.
    ''' </summary>
    Sub AlimentaCnae()
        Try
            Dim da As New SqlDataAdapter("select codigo,descricao from tb_cnae_fiscal where codigo <> '' order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.cmbCNAE.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.cmbCNAE.DisplayMember = "descricao"
            FrmCadastro_Fiscal.cmbCNAE.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Counts rows in tb_fiscal_atividades. A non-zero result switches AlimentaItens, AdicionaItem
    ''' and AtualizaGrid from the tb_itens_fiscal item list to the activity tables. An error returns
    ''' 0, which selects the item-list mode.
    ''' </summary>
    Function VerificaAtividades()
        Try
            Dim cm As New SqlCommand("", conn)
            Dim achei As Integer = 0
            cm.CommandText = "Select count(*) from tb_fiscal_atividades"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            achei = CInt(cm.ExecuteScalar)
            conn.Close()
            Return achei
            Exit Function
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts other records with the same document by leaving the given key out, so editing a
    ''' record does not count itself. For example, with the document on records 4 and 9, checking
    ''' with cadastro 4 returns 1, and a new key returns 2. Errors return 0, which reads as no
    ''' duplicate.
    ''' </summary>
    Function VerificaDuplicidadeCpfCnpj(ByVal cpfcnpj As String, ByVal cadastro As Double)
        Try
            Dim cm As New SqlCommand("", conn)
            Dim achei As Integer = 0
            cm.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj=@cpfcnpj and cadastro <> @cadastro"
            cm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            achei = CInt(cm.ExecuteScalar)
            conn.Close()
            Return achei
            Exit Function
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the detail entries of one activity into CmbDescricaoItem. The selection is then
    ''' cleared so that no detail is picked until the user chooses one.
    ''' </summary>
    Sub AlimentaDetalhes(ByVal atividade As Integer)
        Try
            Dim da As New SqlDataAdapter("select codigo,descricao from tb_fiscal_atividades_det where codigo_atividade = " & atividade & " order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadastro_Fiscal.CmbDescricaoItem.DataSource = ds.Tables(0).DefaultView
            FrmCadastro_Fiscal.CmbDescricaoItem.DisplayMember = "descricao"
            FrmCadastro_Fiscal.CmbDescricaoItem.ValueMember = "codigo"
            FrmCadastro_Fiscal.CmbDescricaoItem.SelectedValue = -1
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Fills the activity combo with service groups labelled "grupo - descricaogrupo". There is no
    ''' Try, so database errors go to the caller.
    ''' </summary>
    Sub AlimentaGrupo()
        Dim da As New SqlDataAdapter("select grupo,(cast(grupo as varchar) + ' - ' +  cast(descricaogrupo as varchar(100))) as descri from web_tb_GrupoServico order by grupo", conn)
        Dim ds As New DataSet
        da.Fill(ds)
        FrmCadastro_Fiscal.CmbAtividades.DataSource = ds.Tables(0).DefaultView
        FrmCadastro_Fiscal.CmbAtividades.DisplayMember = "descri"
        FrmCadastro_Fiscal.CmbAtividades.ValueMember = "Grupo"
    End Sub
    ''' <summary>
    ''' Lists services for WkExercicio, limited to one group unless grupo is empty. Each is labelled
    ''' "lei_municipal - description - aliquota", with '0.00' in place of a NULL rate. The group
    ''' text is sent as an Int parameter, so non-numeric text makes the fill throw to the caller.
    ''' </summary>
    Sub AlimentaItensGrupo(ByVal grupo As String)
        Dim strSql As String
        strSql = "select lei_municipal,(CAST(lei_municipal AS VARCHAR) + ' - ' + cast(DescItemLista as VARCHAR(100)) + ' - ' + cast(case when aliquota is null then '0.00' else aliquota end as VARCHAR)) as descri from web_tb_Servico where exercicio=@exercicio"
        If Not grupo = "" Then
            strSql += " and grupo=@grupo"
        End If
        strSql += " order by lei_municipal"
        Dim da As New SqlDataAdapter(strSql, conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        If Not grupo = "" Then
            da.SelectCommand.Parameters.Add("@grupo", SqlDbType.Int).Value = grupo
        End If
        Dim ds As New DataSet
        da.Fill(ds)
        FrmCadastro_Fiscal.CmbDescricaoItem.DataSource = ds.Tables(0).DefaultView
        FrmCadastro_Fiscal.CmbDescricaoItem.DisplayMember = "descri"
        FrmCadastro_Fiscal.CmbDescricaoItem.ValueMember = "lei_municipal"
    End Sub
    ''' <summary>
    ''' Chooses the source of the item combo. With no rows in tb_fiscal_atividades, CmbDescricaoItem
    ''' gets sistema 3 items for WkExercicio labelled with their value. Otherwise CmbAtividades gets
    ''' the activity list, and details are loaded later through AlimentaDetalhes.
    ''' </summary>
    Sub AlimentaItens()
        Try
            Dim strSql As String
            strSql = ""
            If VerificaAtividades() = 0 Then
                ' When WkCodFirma is 21, the list is limited further to tributo 5. AdicionaItem
                ' and AtualizaGrid apply the same condition, so the items offered, added and
                ' displayed stay the same set.
                If WkCodFirma = 21 Then
                    strSql = "select item,(cast(descricao as VARCHAR(100)) + ' - ' + cast(valor as VARCHAR)) as descri from tb_itens_fiscal where exercicio = " & WkExercicio & " and sistema = 3 and tributo=5 "
                Else
                    strSql = "select item,(cast(descricao as VARCHAR(100)) + ' - ' + cast(valor as VARCHAR)) as descri from tb_itens_fiscal where exercicio = " & WkExercicio & " and sistema = 3 "
                End If

                ' Here "A" sorts by the label and anything else by item code, the reverse default
                ' of AlimentaItem.
                If WkClassItemFiscal = "A" Then
                    strSql += " order by descri"
                Else
                    strSql += " order by item"
                End If
                Dim da As New SqlDataAdapter(strSql, conn)
                Dim ds As New DataSet
                da.Fill(ds)
                FrmCadastro_Fiscal.CmbDescricaoItem.DataSource = ds.Tables(0).DefaultView
                FrmCadastro_Fiscal.CmbDescricaoItem.DisplayMember = "descri"
                FrmCadastro_Fiscal.CmbDescricaoItem.ValueMember = "item"
            Else
                Dim da As New SqlDataAdapter("select codigo,atividade from tb_fiscal_atividades order by atividade", conn)
                Dim ds As New DataSet
                da.Fill(ds)
                FrmCadastro_Fiscal.CmbAtividades.DataSource = ds.Tables(0).DefaultView
                FrmCadastro_Fiscal.CmbAtividades.DisplayMember = "atividade"
                FrmCadastro_Fiscal.CmbAtividades.ValueMember = "codigo"
            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Sub AdicionaItem(ByVal cpfcnpj As String, ByVal item As String)
        Dim cm As New SqlCommand("", conn)
        Dim achei As Integer = 0
        Dim strSql As String
        strSql = ""
        Dim id_atividade As Integer
        id_atividade = 0
        cm.CommandText = "Select count(*) from tb_itens_prestador WHERE cpfcnpj = @cpfcnpj and item = @item"
        cm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
        cm.Parameters.Add("@item", SqlDbType.VarChar).Value = item
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        achei = CInt(cm.ExecuteScalar)
        conn.Close()
        If achei = 0 Then
            cm.Dispose()
            If VerificaAtividades() > 0 Then
                ' In activity mode the detail id and the value lookup come from the text boxes
                ' TxtAtividades and TxtItem, not from the item argument. Non-numeric text in them
                ' makes the conversion throw to the caller.
                id_atividade = BuscaIdAtividade(FrmCadastro_Fiscal.TxtAtividades.Text, FrmCadastro_Fiscal.TxtItem.Text)
                ' The aliquota is copied from tb_fiscal_atividades_vlr for that activity, detail
                ' and year. WkCodUsuario and WkExercicio are written into the text as literals.
                strSql = "insert into tb_itens_prestador(cpfcnpj,item,id_fiscal_atividades_det,data_inclusao,usuario,aliquota)  (Select @cpfcnpj,@item," & id_atividade & ",@data_inclusao," & WkCodUsuario & ",valor from tb_fiscal_atividades_vlr where codigo_atividade = @codigo_atividade and codigo_atividade_det = @codigo_atividade_det and exercicio = " & WkExercicio & ")"
                cm.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = Now.Date
                cm.Parameters.Add("@codigo_atividade", SqlDbType.Int).Value = FrmCadastro_Fiscal.TxtAtividades.Text
                cm.Parameters.Add("@codigo_atividade_det", SqlDbType.Int).Value = FrmCadastro_Fiscal.TxtItem.Text
            Else
                If WkCodFirma = 21 Then
                    strSql = "insert into tb_itens_prestador(cpfcnpj,item,aliquota)  (Select @cpfcnpj,@item,valor from tb_itens_fiscal where item = @item and sistema = 3 and tributo=5 and exercicio = " & WkExercicio & ")"
                Else
                    ' Outside WkCodFirma 21, only items with tipo_cobranca 0 can be added. An item
                    ' of another type inserts no row.
                    strSql = "insert into tb_itens_prestador(cpfcnpj,item,aliquota)  (Select @cpfcnpj,@item,valor from tb_itens_fiscal where item = @item and sistema = 3 and tipo_cobranca=0 and exercicio = " & WkExercicio & ")"
                End If
            End If
            cm.CommandText = strSql
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cm.ExecuteNonQuery()
            conn.Close()
        Else
            MsgBox("Item Duplicado, inclusão não concluída!", , Nothing)
        End If
        Exit Sub
    End Sub
    Sub AdicionaItemLocal(ByVal cpfcnpj As String, ByVal item As String)
        Dim cm As New SqlCommand("", conn)
        Dim achei As Integer = 0
        Dim strSql As String
        strSql = ""
        Dim id_atividade As Integer
        id_atividade = 0
        cm.CommandText = "Select count(*) from tb_itens_prestador WHERE cpfcnpj = @cpfcnpj and item = @item"
        cm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
        cm.Parameters.Add("@item", SqlDbType.VarChar).Value = item.PadLeft(3, "0")
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        achei = CInt(cm.ExecuteScalar)
        conn.Close()
        If achei = 0 Then
            cm.Dispose()
            strSql = "insert into tb_itens_prestador(cpfcnpj,item,data_inclusao,usuario) values(@cpfcnpj,@item,@data_inclusao," & WkCodUsuario & ")"
            cm.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = Now.Date
            cm.CommandText = strSql
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cm.ExecuteNonQuery()
            conn.Close()
        Else
            MsgBox("Item Duplicado, inclusão não concluída!", , Nothing)
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Deletes one document's item using the item text exactly as given. A padded code such as
    ''' "007" matches only when it is passed in that padded form.
    ''' </summary>
    Sub DeletaItem(ByVal cpfcnpj As String, ByVal item As String)
        Dim cm As New SqlCommand("", conn)
        cm.Dispose()
        cm.CommandText = "delete from tb_itens_prestador where item = @item and cpfcnpj = @cpfcnpj"
        cm.Parameters.Add("@item", SqlDbType.VarChar).Value = item
        cm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Shows a document's provider items in a plain DataGridView. In item mode, descriptions come
    ''' from tb_itens_fiscal for sistema 3 and WkExercicio, limited to tributo 5 when WkCodFirma is
    ''' 21. In activity mode they come from tb_fiscal_atividades_det through the stored detail id.
    ''' The INNER JOINs hide items whose description row for that year does not exist.
    ''' </summary>
    Sub AtualizaGrid(ByVal grid As DataGridView, ByVal cpfcnpj As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String
            If VerificaAtividades() = 0 Then
                If WkCodFirma = 21 Then
                    strsql = "SELECT tb_itens_prestador.item,tb_itens_fiscal.descricao,tb_itens_prestador.aliquota from tb_itens_prestador" & _
                    " inner join tb_itens_fiscal on tb_itens_prestador.item = tb_itens_fiscal.item where tb_itens_prestador.cpfcnpj = @cpfcnpj and tb_itens_fiscal.sistema = 3 and tb_itens_fiscal.exercicio = " & WkExercicio & " and tb_itens_fiscal.tributo=5 order by tb_itens_fiscal.descricao"
                Else
                    strsql = "SELECT tb_itens_prestador.item,tb_itens_fiscal.descricao,tb_itens_prestador.aliquota from tb_itens_prestador" & _
                   " inner join tb_itens_fiscal on tb_itens_prestador.item = tb_itens_fiscal.item where tb_itens_prestador.cpfcnpj = @cpfcnpj and tb_itens_fiscal.sistema = 3 and tb_itens_fiscal.exercicio = " & WkExercicio & " order by tb_itens_fiscal.descricao"
                End If
            Else
                strsql = "SELECT tb_itens_prestador.item,tb_fiscal_atividades_det.descricao,tb_itens_prestador.aliquota from tb_itens_prestador" & _
                                " inner join tb_fiscal_atividades_det on tb_itens_prestador.id_fiscal_atividades_det = tb_fiscal_atividades_det.id where tb_itens_prestador.cpfcnpj = @cpfcnpj order by tb_fiscal_atividades_det.descricao"
            End If
            Dim cmd = New SqlCommand(strsql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.Parameters.Add("cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
                Dim da As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds) 'preenche dataset 
            Catch eBd As OleDbException
                Throw New Exception("Erro BD : " & eBd.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' The widths are set by position for the three selected columns: item, description and
            ' aliquota.
            grid.Columns(0).Width = 100
            grid.Columns(1).Width = 470
            grid.Columns(2).Width = 80
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Shows a document's items joined to web_tb_servico for WkExercicio, matching the stored item
    ''' against subitemlista. Items with no service row for that year are not listed. The five
    ''' headers and widths below follow the SELECT order.
    ''' </summary>
    Sub AtualizaGridLocal(ByVal grid As DataGridView, ByVal cpfcnpj As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String
            strsql = "SELECT tb_itens_prestador.item,web_tb_servico.lei_municipal,web_tb_servico.descitemlista,web_tb_servico.issretido,web_tb_servico.aliquota from tb_itens_prestador" & _
            " inner join web_tb_servico on tb_itens_prestador.item = web_tb_servico.subitemlista where tb_itens_prestador.cpfcnpj = @cpfcnpj and web_tb_servico.exercicio=@exercicio" & _
            " order by tb_itens_prestador.item"


            Dim cmd = New SqlCommand(strsql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.Parameters.Add("cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
                cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = WkExercicio

                Dim da As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds) 'preenche dataset 
            Catch eBd As OleDbException
                Throw New Exception("Erro BD : " & eBd.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).HeaderText = "Item"
            grid.Columns(1).HeaderText = "Item Munic."
            grid.Columns(2).HeaderText = "Descrição"
            grid.Columns(3).HeaderText = "Retido"
            grid.Columns(4).HeaderText = "Alíquota"
            grid.Columns(0).Width = 80
            grid.Columns(1).Width = 90
            grid.Columns(2).Width = 330
            grid.Columns(3).Width = 80
            grid.Columns(4).Width = 70
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds GridItens from tb_socios for the given sistema and key. Each row gets the partner
    ''' code as text in cell 0 and the name in cell 1, and the name is fetched with one extra query
    ''' per partner. There is no Try, so a failed fill reaches Carregar's handler.
    ''' </summary>
    Sub CarregaItens(ByVal sistema As Integer, ByVal cadastro As Double)
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_socios where sistema = @sistema and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(ds)
        Dim cell0, cell1 As DataGridViewCell
        FrmCadastro_Fiscal.GridItens.Rows.Clear()
        For Each myrow As DataRow In ds.Tables(0).Rows
            Dim r As New DataGridViewRow
            cell0 = New DataGridViewTextBoxCell
            cell0.Value = myrow("contribuinte").ToString
            r.Cells.Add(cell0)
            cell1 = New DataGridViewTextBoxCell
            cell1.Value = BuscaNomeContribuinte(CInt(myrow("contribuinte")))
            r.Cells.Add(cell1)
            FrmCadastro_Fiscal.GridItens.Rows.Add(r)
        Next
    End Sub
    ''' <summary>
    ''' Returns the contribuinte's name, or "" when the name is NULL, no row matches or the query
    ''' fails. A missing code therefore shows as a blank name, not as an error.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal codigo As Integer)
        Try
            Dim strNome As String
            strNome = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim objdata As DataRow
            objdata = ds.Tables(0).Rows(0)
            If Not IsDBNull(objdata("nome")) Then
                strNome = objdata("nome").ToString
            End If
            Return strNome
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the description of one item of a sistema and tributo for WkExercicio. It returns ""
    ''' on a NULL description, no match or any error.
    ''' </summary>
    Function BuscaNomeItem(ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Try
            Dim strNome As String
            strNome = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select descricao from tb_itens_fiscal where sistema=@sistema and tributo=@tributo and item = @item and exercicio=@exercicio", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.Fill(ds)
            Dim objdata As DataRow
            objdata = ds.Tables(0).Rows(0)
            If Not IsDBNull(objdata("descricao")) Then
                strNome = objdata("descricao").ToString
            End If
            Return strNome
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the subitemlista code for a municipal service code in WkExercicio. A NULL
    ''' subitemlista gives the text "0", and no matching row or an error gives the number 0.
    ''' </summary>
    Function BuscaItemLC(ByVal exercicio As Integer, ByVal lei_municipal As String)
        Try
            Dim itemlc As String
            itemlc = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select subitemlista from web_tb_servico where exercicio=@exercicio and lei_municipal=@lei_municipal", conn)
            da.SelectCommand.Parameters.Add("@lei_municipal", SqlDbType.VarChar, 30).Value = lei_municipal
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.Fill(ds)
            Dim objdata As DataRow
            objdata = ds.Tables(0).Rows(0)
            If Not IsDBNull(objdata("subitemlista")) Then
                itemlc = objdata("subitemlista").ToString
            End If
            Return itemlc
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the item's valor for WkExercicio as a Decimal, parsing its text with the current
    ''' culture. A NULL valor, a missing row and an error all give 0.
    ''' </summary>
    Function BuscaValorItem(ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Try
            Dim decValor As Decimal
            decValor = Nothing
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select valor,tipo_cobranca from tb_itens_fiscal where sistema=@sistema and tributo=@tributo and item = @item and exercicio=@exercicio", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.Fill(ds)
            Dim objdata As DataRow
            objdata = ds.Tables(0).Rows(0)
            If Not IsDBNull(objdata("valor")) Then
                decValor = CDec(objdata("valor").ToString)
            End If
            Return decValor
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Appends a partner row to GridItens with the code in cell 0 and the name in cell 1. Nothing
    ''' reaches the database until Gravar runs GravarSocios.
    ''' </summary>
    Sub AdicionaSocio(ByVal codigo As Integer, ByVal nome As String)
        Dim cell0, cell1 As DataGridViewCell
        Dim r As New DataGridViewRow
        cell0 = New DataGridViewTextBoxCell
        cell0.Value = codigo
        r.Cells.Add(cell0)
        cell1 = New DataGridViewTextBoxCell
        cell1.Value = nome
        r.Cells.Add(cell1)
        FrmCadastro_Fiscal.GridItens.Rows.Add(r)
    End Sub
    ''' <summary>
    ''' Appends a receita row to GridItensCalc. Cells are added by position: sistema, tributo, item,
    ''' descricao, valor, then a piso checkbox. GravarReceitas saves only sistema, tributo, item and
    ''' piso, reading them by column name. descricao and valor are for display only, and
    ''' CarregaReceitas looks them up again.
    ''' </summary>
    Sub AdicionaReceita(ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String, ByVal descricao As String, ByVal valor As Decimal, ByVal piso As Boolean)
        Dim cell0, cell1, cell2, cell3, cell4, cell5 As DataGridViewCell
        Dim r As New DataGridViewRow
        cell0 = New DataGridViewTextBoxCell
        cell0.Value = sistema
        r.Cells.Add(cell0)
        cell1 = New DataGridViewTextBoxCell
        cell1.Value = tributo
        r.Cells.Add(cell1)
        cell2 = New DataGridViewTextBoxCell
        cell2.Value = item
        r.Cells.Add(cell2)
        cell3 = New DataGridViewTextBoxCell
        cell3.Value = descricao
        r.Cells.Add(cell3)
        cell4 = New DataGridViewTextBoxCell
        cell4.Value = valor
        r.Cells.Add(cell4)
        cell5 = New DataGridViewCheckBoxCell
        cell5.Value = piso
        r.Cells.Add(cell5)
        FrmCadastro_Fiscal.GridItensCalc.Rows.Add(r)
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the same sistema, tributo and item are already in GridItensCalc, ""
    ''' otherwise. The line found becomes the grid's current line, the one Incluir replaces.
    ''' </summary>
    Function VerificaReceita(ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Dim wkok As String
        wkok = ""
        For Each row As DataGridViewRow In FrmCadastro_Fiscal.GridItensCalc.Rows
            ' Cells loaded by CarregaReceitas hold text, while AdicionaReceita stores numbers. The
            ' late-bound = compares sistema and tributo numerically, so "3" matches 3. The loop
            ' does not stop at a match, so with several matches the last one becomes current.
            If row.Cells("sistema").Value = sistema And row.Cells("tributo").Value = tributo And row.Cells("item").Value = item Then
                wkok = "Erro"
                FrmCadastro_Fiscal.GridItensCalc.CurrentCell = row.Cells(0)
            End If
        Next
        If wkok = "Erro" Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Inserts one tb_cadastro_fiscal_receitas row per GridItensCalc row. The INSERT has no column
    ''' list, so the five values are placed by the table's column order: key, sistema, tax, item,
    ''' piso. An error stops the loop and propagates after the earlier inserts are committed.
    ''' </summary>
    Sub GravarReceitas(ByVal cadastro As Double)
        For Each row As DataGridViewRow In FrmCadastro_Fiscal.GridItensCalc.Rows
            Dim cmd = New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_cadastro_fiscal_receitas values(@cadastro,@sistema,@cod_tributo,@item_atividade,@calculo_piso)"
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = row.Cells("sistema").Value
            cmd.Parameters.Add("@cod_tributo", SqlDbType.Int).Value = row.Cells("tributo").Value
            cmd.Parameters.Add("@item_atividade", SqlDbType.VarChar, 50).Value = row.Cells("item").Value
            cmd.Parameters.Add("@calculo_piso", SqlDbType.Bit).Value = row.Cells("piso").Value
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            cmd = Nothing
            conn.Close()
        Next
    End Sub
    ''' <summary>
    ''' Removes every receita row of the key. Gravar runs it just before GravarReceitas, so that the
    ''' grid becomes the full list.
    ''' </summary>
    Sub DeletaReceitas(ByVal cadastro As Double)
        Dim cm As New SqlCommand("", conn)
        cm.Dispose()
        cm.CommandText = "delete from tb_cadastro_fiscal_receitas where cadastro = " & cadastro & ""
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds GridItensCalc from the stored receitas. Each row costs two extra lookups, one for
    ''' the description and one for the value, taken from tb_itens_fiscal for WkExercicio rather
    ''' than from the stored row. A NULL calculo_piso shows as an unticked box.
    ''' </summary>
    Sub CarregaReceitas(ByVal cadastro As Double)
        Dim cell0, cell1, cell2, cell3, cell4, cell5 As DataGridViewCell
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_cadastro_fiscal_receitas where cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(ds)
        FrmCadastro_Fiscal.GridItensCalc.Rows.Clear()
        For Each myrow As DataRow In ds.Tables(0).Rows
            Dim r As New DataGridViewRow
            cell0 = New DataGridViewTextBoxCell
            cell0.Value = myrow("sistema").ToString
            r.Cells.Add(cell0)
            cell1 = New DataGridViewTextBoxCell
            cell1.Value = myrow("cod_tributo").ToString
            r.Cells.Add(cell1)
            cell2 = New DataGridViewTextBoxCell
            cell2.Value = myrow("item_atividade").ToString
            r.Cells.Add(cell2)
            cell3 = New DataGridViewTextBoxCell
            cell3.Value = BuscaNomeItem(CInt(myrow("sistema")), CInt(myrow("cod_tributo")), CStr(myrow("item_atividade")))
            r.Cells.Add(cell3)
            cell4 = New DataGridViewTextBoxCell
            cell4.Value = BuscaValorItem(CInt(myrow("sistema")), CInt(myrow("cod_tributo")), CStr(myrow("item_atividade")))
            r.Cells.Add(cell4)
            cell5 = New DataGridViewCheckBoxCell
            If IsDBNull(myrow("calculo_piso")) Then
                cell5.Value = 0
            Else
                cell5.Value = myrow("calculo_piso")
            End If
            r.Cells.Add(cell5)
            FrmCadastro_Fiscal.GridItensCalc.Rows.Add(r)
        Next
    End Sub

    ''' <summary>
    ''' Copies stored receitas of one sistema and tax into the entry controls. When several rows
    ''' match, each overwrites the previous, so the last row read is what remains. With no match,
    ''' the controls keep their values.
    ''' </summary>
    Sub CarregaReceitasCadastro(ByVal cadastro As Double, ByVal sistema As Integer, ByVal receita As Integer)
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_cadastro_fiscal_receitas where cadastro = @cadastro and sistema=@sistema and cod_tributo=@cod_tributo", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.SelectCommand.Parameters.Add("@cod_tributo", SqlDbType.Int).Value = receita
        da.Fill(ds)
        For Each myrow As DataRow In ds.Tables(0).Rows
            FrmCadastro_Fiscal.CmbSistema.SelectedValue = CInt(Val(myrow("sistema").ToString))
            FrmCadastro_Fiscal.CmbTributo.SelectedValue = CInt(Val(myrow("cod_tributo").ToString))
            FrmCadastro_Fiscal.TxtValorBase.Text = myrow("valor_base").ToString

        Next
    End Sub

    ''' <summary>
    ''' Copies document, address and phone data from tb_contribuinte into the form. There is no Try,
    ''' so a code with no row makes Rows(0) throw to the caller. The contribuinte stores its street
    ''' as a name, which BuscaLogradouro turns into a tb_logradouro code. An unknown or excluded
    ''' name leaves the street controls as they were.
    ''' </summary>
    Sub ImportaEndereco(ByVal contribuinte As Double)
        Dim bairro As String
        Dim logradouro As String
        bairro = ""
        logradouro = ""
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = contribuinte
        da.Fill(ds)
        Dim objdata As DataRow
        objdata = ds.Tables(0).Rows(0)
        FrmCadastro_Fiscal.TxtCpfCnpj.Text = objdata("cpf").ToString
        FrmCadastro_Fiscal.TxtRg.Text = objdata("rg").ToString
        ' Of the two document fields, a non-empty cnpj value written here is the one that stays
        ' in the box.
        If Not objdata("cnpj").ToString = "" Then
            FrmCadastro_Fiscal.TxtCpfCnpj.Text = objdata("cnpj").ToString
        End If
        logradouro = objdata("logradouro").ToString
        If Not logradouro = "" Then
            ' bairro here receives the street code returned by BuscaLogradouro, not a district
            ' name. That code is written into TxtLogradouro and selected in CmbLogradouro.
            bairro = BuscaLogradouro(logradouro)
            If Not bairro = "" Then
                FrmCadastro_Fiscal.TxtLogradouro.Text = bairro
                FrmCadastro_Fiscal.CmbLogradouro.SelectedValue = CInt(Val(bairro))
            End If
        End If
        FrmCadastro_Fiscal.TxtNumero.Text = objdata("numero").ToString
        FrmCadastro_Fiscal.TxtBairro.Text = objdata("bairro").ToString
        FrmCadastro_Fiscal.TxtComplemento.Text = objdata("complemento").ToString
        ' UF and city are set only when not NULL. Val and CInt turn the stored value into the
        ' Integer that the combos use as their value.
        If Not IsDBNull(objdata("uf")) Then
            FrmCadastro_Fiscal.CmbUf.SelectedValue = CInt(Val(objdata("uf").ToString))
        End If
        If Not IsDBNull(objdata("cidade")) Then
            FrmCadastro_Fiscal.CmbCidade.SelectedValue = CInt(Val(objdata("cidade").ToString))
        End If
        FrmCadastro_Fiscal.TxtCep.Text = objdata("cep").ToString
        FrmCadastro_Fiscal.TxtTel_Residencial.Text = objdata("tel_residencial").ToString
        FrmCadastro_Fiscal.TxtTel_Comercial.Text = objdata("tel_comercial").ToString
        FrmCadastro_Fiscal.TxtCelular.Text = objdata("celular").ToString
    End Sub

    ''' <summary>
    ''' Returns the codigo of an active street whose name equals the text, as a string. It returns
    ''' "" when none matches or on error. With several active streets of the same name, the query
    ''' has no ORDER BY, so which code comes back is not fixed.
    ''' </summary>
    Function BuscaLogradouro(ByVal logradouro As String)
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_logradouro where dt_exclusao is null and nome = @nome"
            cm.Parameters.Add("@nome", SqlDbType.VarChar).Value = logradouro
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achei As Integer = CInt(cm.ExecuteScalar)
            conn.Close()
            Dim bairro As String
            If achei > 0 Then
                cm.CommandText = "Select codigo from tb_logradouro where dt_exclusao is null and nome = @nome"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                bairro = CStr(cm.ExecuteScalar)
                conn.Close()

                Return bairro
            Else
                Return ""
            End If
            Exit Function
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the id of the detail row for an activity and detail code. When no row exists,
    ''' ExecuteScalar gives Nothing and CInt turns it into 0. A query error also gives 0, so callers
    ''' cannot tell the two apart.
    ''' </summary>
    Function BuscaIdAtividade(ByVal codigo_atividade As Integer, ByVal codigo As Integer)
        Try
            Dim cm As New SqlCommand("", conn)
            Dim achei As Integer = 0
            cm.CommandText = "Select id from tb_fiscal_atividades_det where codigo_atividade = " & codigo_atividade & " and codigo = " & codigo & ""
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            achei = CInt(cm.ExecuteScalar)
            conn.Close()
            Return achei
            Exit Function
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Appends a CNAE row to GridCNAE: an empty image cell in column 0, the code in column 1 and
    ''' the description in column 2. GravarCNAE and ContarItemGrid read the code from column 1.
    ''' </summary>
    Sub AdicionaCNAE(ByVal cnae As String, ByVal descricao As String)

        Dim refreshCell As New DataGridViewImageCell()
        Dim cell0, cell1 As DataGridViewCell
        Dim r As New DataGridViewRow
        r.Cells.Add(refreshCell)

        cell0 = New DataGridViewTextBoxCell
        cell0.Value = cnae
        r.Cells.Add(cell0)
        cell1 = New DataGridViewTextBoxCell
        cell1.Value = descricao
        r.Cells.Add(cell1)

        FrmCadastro_Fiscal.GridCNAE.Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Replaces the record's CNAE rows with the codes in column 1 of the grid. Errors reach the
    ''' caller: a failure midway keeps the rows inserted so far.
    ''' </summary>
    Sub GravarCNAE(ByVal grid As DataGridView, ByVal cadastro As String)
        Try
            Call DeletarCNAE(cadastro)

            ' Walks every row up to RowCount - 1. Each insert opens and closes conn on its own,
            ' without a transaction.
            For i As Integer = 0 To grid.RowCount - 1
                Dim cmd = New SqlCommand("Insert into tb_cadastro_fiscal_cnae (cadastro, cnae) values (@cadastro, @cnae)", conn)
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                ' Column 1 holds the code that AdicionaCNAE placed after the image cell.
                cmd.Parameters.Add("@cnae", SqlDbType.VarChar).Value = grid.Rows(i).Cells(1).Value
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Deletes all CNAE rows of the key. The string key is sent as a BigInt parameter, so
    ''' non-numeric text fails when the command runs and the error is rethrown.
    ''' </summary>
    Sub DeletarCNAE(ByVal cadastro As String)
        Try
            Dim cm = New SqlCommand("Delete from tb_cadastro_fiscal_cnae where cadastro = @cadastro", conn)
            cm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If conn.State = ConnectionState.Closed Then conn.Open()
            cm.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the CNAE grid for a key through a LEFT JOIN, so a stored code missing from
    ''' tb_cnae_fiscal still shows, with an empty description. Any error is ignored, leaving the
    ''' grid with whatever rows were added before it.
    ''' </summary>
    Sub CarregarCNAE(ByVal grid As DataGridView, ByVal cadastro As String)
        Try
            grid.Rows.Clear()

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("SELECT tb_cadastro_fiscal_cnae.cadastro, tb_cadastro_fiscal_cnae.cnae, tb_cnae_fiscal.descricao FROM tb_cadastro_fiscal_cnae LEFT JOIN tb_cnae_fiscal ON tb_cadastro_fiscal_cnae.cnae = tb_cnae_fiscal.codigo WHERE tb_cadastro_fiscal_cnae.cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)

            For Each myrow As DataRow In ds.Tables(0).Rows
                Call AdicionaCNAE(myrow("cnae").ToString(), myrow("descricao").ToString())
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Counts the grid rows whose column 1 equals the code. A count above zero means the code is
    ''' already listed. A row whose cell is empty is compared as an empty string.
    ''' </summary>
    Function ContarItemGrid(ByVal grid As DataGridView, ByVal codigo As String) As Integer
        Dim cont As Integer
        cont = 0
        For r = 0 To grid.Rows.Count - 1
            If codigo = grid.Rows(r).Cells(1).Value Then
                cont = cont + 1
            End If
        Next
        Return cont
    End Function

    ''' <summary>
    ''' Copies codigo_cnae_principal and codigo_cnae_secundario from tb_cadastro_fiscal into
    ''' tb_cadastro_fiscal_cnae, one row per non-empty code. It does this only when at least one
    ''' record has such a code and the child table is empty. After any row has been copied, later
    ''' calls do nothing. If a failure stops it partway, the remaining records are never copied by a
    ''' later call.
    ''' </summary>
    Sub AtualizaCNAE()
        Dim cm As New SqlCommand("SELECT count(*) FROM tb_cadastro_fiscal WHERE (codigo_cnae_principal IS NOT NULL OR codigo_cnae_secundario IS NOT NULL) AND (codigo_cnae_principal NOT LIKE '' OR codigo_cnae_secundario NOT LIKE '')", conn)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existCadastros As Integer = CInt(cm.ExecuteScalar)
        conn.Close()

        Dim cm2 As New SqlCommand("SELECT count(*) FROM tb_cadastro_fiscal_cnae", conn)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existInscricoes As Integer = CInt(cm2.ExecuteScalar)
        conn.Close()

        Dim ds As DataSet
        Dim da As SqlDataAdapter

        ' And evaluates both counts. The copy needs records with codes and a child table that is
        ' still empty.
        If existCadastros <> 0 And existInscricoes = 0 Then
            Try
                ds = New DataSet
                da = New SqlDataAdapter("SELECT * FROM tb_cadastro_fiscal WHERE (codigo_cnae_principal IS NOT NULL OR codigo_cnae_secundario IS NOT NULL) AND (codigo_cnae_principal NOT LIKE '' OR codigo_cnae_secundario NOT LIKE '') ORDER BY cadastro", conn)
                da.Fill(ds)

                For Each myrow As DataRow In ds.Tables(0).Rows
                    Dim cadastro As String = myrow("cadastro").ToString()
                    Dim principal As String = myrow("codigo_cnae_principal").ToString()
                    Dim secundario As String = myrow("codigo_cnae_secundario").ToString()

                    ' In Visual Basic a string compared with Nothing is compared with "", so both
                    ' tests only reject the empty string.
                    If principal <> "" And principal <> Nothing Then
                        ' Only digits are kept, so a code such as "12.34-5" is stored as "12345".
                        ' A code made only of punctuation becomes "" and is still inserted.
                        principal = onlyNumbers(principal)
                        Dim cmdP = New SqlCommand("Insert into tb_cadastro_fiscal_cnae (cadastro, cnae) values (@cadastro, @cnae)", conn)
                        cmdP.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                        cmdP.Parameters.Add("@cnae", SqlDbType.VarChar).Value = principal
                        If conn.State = ConnectionState.Closed Then conn.Open()
                        cmdP.ExecuteNonQuery()
                        conn.Close()

                    End If
                    If secundario <> "" And secundario <> Nothing Then
                        secundario = onlyNumbers(secundario)
                        Dim cmdS = New SqlCommand("Insert into tb_cadastro_fiscal_cnae (cadastro, cnae) values (@cadastro, @cnae)", conn)
                        cmdS.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                        cmdS.Parameters.Add("@cnae", SqlDbType.VarChar).Value = secundario
                        If conn.State = ConnectionState.Closed Then conn.Open()
                        cmdS.ExecuteNonQuery()
                        conn.Close()
                    End If

                Next

            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Keeps only the characters 0 to 9 from the text, in their original order. For example,
    ''' "A1-2.3" gives "123" and "abc" gives "". A Nothing argument throws at toNormalize.Length.
    ''' </summary>
    Shared Function onlyNumbers(ByVal toNormalize As String) As String

        Dim nonAlphaNumeric As List(Of Char) = New List(Of Char)("0123456789")
        Dim sb As StringBuilder = New StringBuilder(toNormalize.Length)
        Dim c As CharEnumerator = toNormalize.GetEnumerator()

        While (c.MoveNext())
            If (nonAlphaNumeric.Contains(c.Current)) Then
                sb.Append(c.Current)
            End If
        End While

        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Fills the contribuinte combo on FrmRelComprovanteInscricao with each record's key and
    ''' razaosocial, ordered by name. A failure shows a message and leaves the combo as it was.
    ''' </summary>
    Sub AlimentaCadastroFiscal()
        Try
            Dim da As New SqlDataAdapter("SELECT DISTINCT tb_cadastro_fiscal.cadastro AS cad,tb_cadastro_fiscal.razaosocial AS nom FROM tb_cadastro_fiscal ORDER BY tb_cadastro_fiscal.razaosocial ASC", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRelComprovanteInscricao.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmRelComprovanteInscricao.CmbContribuinte.DisplayMember = "nom"
            FrmRelComprovanteInscricao.CmbContribuinte.ValueMember = "cad"
        Catch ex As Exception
            MessageBox.Show("Erro ao carregar os contribuintes")
        End Try
    End Sub

End Class
