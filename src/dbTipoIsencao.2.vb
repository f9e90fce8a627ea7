Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Public Class dbTipoIsencao

    'Sempre que chamado vai gerar um codigo de cadastro
    Public Function codigoautomatico()
        Dim resultado As Integer
        Dim codigo As Integer
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)

            'verifica se já existe registro na tabela
            cmd.CommandText = "Select count(*) from tb_tipoisencao"
            cmd.Connection = CadSis.conn

            'abre conexao com banco
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            resultado = cmd.ExecuteScalar

            CadSis.conn.Close()

            'caso já possua registro na tabela, busca o maior numero ja cadastro, para que seja cadastro o proximo
            'se não possui nenhum registro, inicia com 1
            If resultado > 0 Then
                cmd.CommandText = "Select max(codigo) from tb_tipoisencao"
                cmd.Connection = CadSis.conn

                'abre conexao com banco
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                ' max(codigo) runs over every system and only when rows exist, so it never returns
                ' NULL here; with max 7 the proposed code is 8.
                codigo = cmd.ExecuteScalar + 1

                CadSis.conn.Close()

                Return codigo
            Else
                Return 1
            End If
        Catch ex As Exception
            ' Any failure yields 0, which the success paths never return, since they give 1 or max
            ' + 1.
            Return 0
        End Try

    End Function
    'Move para o primeiro item da tabela
    Public Sub MovePrimeiro()
        Dim registros As Integer
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            'cria comando sql
            cmd.CommandText = "Select count(*) from tb_tipoisencao"
            cmd.Connection = CadSis.conn

            'abre conexao com banco
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            registros = cmd.ExecuteScalar

            CadSis.conn.Close()

            'se tem resultados, retorna o registro
            If registros > 0 Then
                cmd.CommandText = "Select codigo from tb_tipoisencao order by codigo"
                cmd.Connection = CadSis.conn

                'abre conexao com banco
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                CadSis.conn.Close()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'move para o item anterior ao atual na tabela
    Public Sub MoveAnterior(codigo As Integer)

        Dim registros As Integer
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            'cria comando sql
            cmd.CommandText = "Select count(*) from tb_tipoisencao where codigo < " & codigo
            cmd.Connection = CadSis.conn

            'abre conexao com banco
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            registros = cmd.ExecuteScalar

            CadSis.conn.Close()

            'se tem resultados, retorna o registro
            If registros > 0 Then
                cmd.CommandText = "Select codigo from tb_tipoisencao where codigo < " & codigo & " order by codigo desc"
                cmd.Connection = CadSis.conn

                'abre conexao com banco
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                CadSis.conn.Close()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveProximo(codigo As Integer)

        Dim registros As Integer
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            'cria comando sql
            cmd.CommandText = "Select count(*) from tb_tipoisencao where codigo > " & codigo
            cmd.Connection = CadSis.conn

            'abre conexao com banco
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            registros = cmd.ExecuteScalar

            CadSis.conn.Close()

            'se tem resultados, retorna o registro
            If registros > 0 Then
                cmd.CommandText = "Select codigo from tb_tipoisencao where codigo > " & codigo & " order by codigo"
                cmd.Connection = CadSis.conn

                'abre conexao com banco
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                CadSis.conn.Close()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveUltimo()

        Dim registros As Integer
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            'cria comando sql
            cmd.CommandText = "Select count(*) from tb_tipoisencao"
            cmd.Connection = CadSis.conn

            'abre conexao com banco
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            registros = cmd.ExecuteScalar

            CadSis.conn.Close()

            'se tem resultados, retorna o registro
            If registros > 0 Then
                cmd.CommandText = "Select codigo from tb_tipoisencao Order By codigo desc"
                cmd.Connection = CadSis.conn

                'abre conexao com banco
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                CadSis.conn.Close()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'Verifica se existe chave primaria na tabela
    Public Function VerificaChave(ByVal codigo As Integer, ByVal sistema As Integer)

        Dim retorno As Integer

        'cria comando sql
        Dim cmd As New SqlCommand("", CadSis.conn)
        cmd.CommandText = "Select count(*) from tb_tipoisencao WHERE codigo = " & codigo & " and codigo_sistema = " & sistema
        cmd.Connection = CadSis.conn

        'abre conexao com banco
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        'executa 
        retorno = cmd.ExecuteScalar

        'fecha conexao
        CadSis.conn.Close()

        ' The result is the number of rows with this codigo and sistema, and 0 means none.
        ' Database errors are not caught here and reach the caller.
        Return retorno
    End Function

    'Excluir Registro do Banco
    Public Sub DeletaRegistro(ByVal codigo As Integer)

        'cria comando sql
        Dim cmd As New SqlCommand("", CadSis.conn)
        ' The filter is codigo alone, so rows with this codigo under every codigo_sistema are
        ' removed.
        cmd.CommandText = "delete from tb_tipoisencao WHERE codigo = " & codigo
        cmd.Connection = CadSis.conn

        'abre conexao com banco
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        'executa sql
        cmd.ExecuteNonQuery()

        'fecha conexao
        CadSis.conn.Close()
    End Sub

    'Gravar Registro no Banco
    Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal observacao As String, ByVal sistema As Integer)

        Dim retorno As Integer

        'cria comando sql
        Dim cmd As New SqlCommand("", CadSis.conn)
        cmd.CommandText = "Select count(*) from tb_tipoisencao WHERE codigo = " & codigo & " and codigo_sistema = " & sistema
        cmd.Connection = CadSis.conn

        'abre conexao com banco
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        'Executa
        retorno = cmd.ExecuteScalar()

        'fecha conexao
        CadSis.conn.Close()

        'faz o teste se inclui ou altera
        If retorno = 0 Then
            ' VALUES has no column list, so the table's column order must be codigo, descricao,
            ' observacao, codigo_sistema.
            cmd.CommandText = "INSERT INTO tb_tipoisencao VALUES (@codigo,@descricao,@observacao,@codigo_sistema)"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Parameters.Add("@codigo_sistema", SqlDbType.Int).Value = sistema

        Else
            cmd.CommandText = "UPDATE tb_tipoisencao SET descricao = @descricao,observacao = @observacao WHERE codigo = " & codigo & " and codigo_sistema = " & sistema
        End If

        ' Both branches use these two parameters, so they are added after the branch has set
        ' CommandText.
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao

        'abre conexao com banco
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        ' executa sql
        cmd.ExecuteNonQuery()

        'fecha conexao
        CadSis.conn.Close()

    End Sub

    'Carrega Campos do Banco 
    Public Sub Carregar(ByVal codigo As Integer, ByVal sistema As Integer)


        ' The form is cleared before the query, so a failed load leaves empty fields.
        limpar()

        'cria dataset
        Dim dt As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@codigo_sistema", CadSis.conn)

        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.SelectCommand.Parameters.Add("@codigo_sistema", SqlDbType.Int).Value = sistema

        da.Fill(dt)

        ' With no matching row, Rows(0) throws and the exception reaches the caller.
        Dim dr As DataRow = dt.Tables(0).Rows(0)
        FrmTipoIsencao.TxtCodigo.Text = dr("codigo").ToString
        FrmTipoIsencao.TxtDescricao.Text = dr("descricao").ToString
        FrmTipoIsencao.TxtObservacao.Text = dr("observacao").ToString
        ' The value is a string while ValueMember is codigo from tb_sistemas, and AlimentaSistema
        ' must have bound the combo first.
        FrmTipoIsencao.CmbSistema.SelectedValue = dr("codigo_sistema").ToString


    End Sub
    Sub limpar()

        FrmTipoIsencao.TxtCodigo.Text = ""
        FrmTipoIsencao.TxtDescricao.Text = ""
        FrmTipoIsencao.TxtObservacao.Text = ""
        ' An index of -1 leaves the combo with no selection.
        FrmTipoIsencao.CmbSistema.SelectedIndex = -1


    End Sub
    'Alimenta grid
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Dim pesquisa As String
        'Cria dataset
        Dim ds As New DataSet
        Try

            'Verifica se tem filtro

            If parametro = "" Then
                'Não tem filtro 
                pesquisa = "SELECT * FROM tb_tipoisencao ORDER BY codigo"
            Else
                ' Tem filtro, Verifica se é por codigo  numero, se for numero faz o teste
                If parametro1 Then
                    pesquisa = "SELECT * FROM tb_tipoisencao WHERE codigo = @codigo ORDER BY codigo"
                Else
                    ' se não é por numero, é por nome
                    pesquisa = "SELECT * FROM tb_tipoisencao WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If


            ' monta comando sql
            Dim cmd As New System.Data.SqlClient.SqlCommand(pesquisa, CadSis.conn)

            Try
                '   Abre banco
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                ' Se caso tem filtro passa o paramento
                'se diferente de vazio passa parametro se não passa o get

                If parametro <> "" Then

                    If parametro1 Then
                        ' Non-numeric parametro fails when the command runs, and the inner Catch
                        ' shows the message.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        ' The pattern matches anywhere in descricao, so "agua" also finds "taxa de
                        ' agua".
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" + parametro + "%"
                    End If

                End If


                ' executa comando e transfere pro DataSet
                Dim da As New System.Data.SqlClient.SqlDataAdapter(cmd)

                ds.EnforceConstraints = False

                da.Fill(ds)

            Catch ex As System.Data.OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' fecha banco de dados
                CadSis.conn.Close()
                cmd.Dispose()
            End Try
            'preenche Grid
            grid.DataSource = ds
            ' If the fill failed, ds has no tables and this line throws. The outer Catch hides the
            ' error, and the grid stays bound to the empty DataSet.
            grid.DataMember = ds.Tables(0).ToString
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        Catch ex As Exception

        End Try

    End Sub
    Public Sub AlimentaSistema()
        Try

            'cria comando sql
            Dim cmd As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12 FROM tb_sistemas order by codigo", CadSis.conn)

            Dim DT As New DataSet

            cmd.Fill(DT)

            ' On any error the combo is left unbound and the message is shown.
            FrmTipoIsencao.CmbSistema.DataSource = DT.Tables(0).DefaultView
            FrmTipoIsencao.CmbSistema.DisplayMember = "coluna12"
            FrmTipoIsencao.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
