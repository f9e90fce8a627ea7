' Reads and writes rows of tb_contribuinte through the shared connection conn and pushes the
' results straight into the controls of FrmContribuinte. Each command-based method opens conn only
' when it is closed, runs its query and closes conn again, while the adapter-based loaders let
' Fill manage the connection. Navigation methods choose a codigo and pass it to Carregar, which
' blanks the form with limpar before filling it. Rows are never physically removed: DeletaRegistro
' stamps dt_exclusao, the CPF/CNPJ checks, navigation and grid skip stamped rows, and
' codigoautomatico, VerificaChave and Gravar still count them.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class dbContribuinte

    ''' <summary>
    ''' Counts active contributors holding the given document number; any tipo other than "CPF"
    ''' searches the cnpj column. A Nothing cpfcnpj is sent as an empty string. On any error it
    ''' shows the message and returns 0, so the caller sees the same result as "no match".
    ''' </summary>
    Public Function ContaCPFCNPJ(ByVal tipo As String, ByVal cpfcnpj As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim CodSist As Integer = 0
            If tipo = "CPF" Then
                cmd.CommandText = "Select count(*) from tb_contribuinte where cpf = @cpfcnpj and dt_exclusao is null"
            Else
                cmd.CommandText = "Select count(*) from tb_contribuinte where cnpj = @cpfcnpj and dt_exclusao is null"
            End If
            ' The value goes in as a parameter, so the document number is never spliced into the
            ' SQL text.
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            CodSist = cmd.ExecuteScalar
            conn.Close()
            Return CodSist
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts rows for a contributor in the register chosen by sistema: 1 water connections, 2 IPTU
    ''' for the exercise in WkExercicio, 3 and 4 share the fiscal register, 5 the road register. For
    ''' any other sistema value vsql stays empty. Errors are not caught here and reach the caller.
    ''' </summary>
    Function VerificaContribuinteCadastro(sistema As Integer, ByVal contribuinte As Double)
        Dim cmd As New SqlCommand("", conn)
        Dim CodSist As Integer = 0
        Dim vsql As String = ""

        If sistema = 1 Then
            vsql = "Select count(*) from tb_cadlig_agua where contribuinte = " & contribuinte
        End If
        If sistema = 2 Then
            ' Only the IPTU query is narrowed to one exercise, so a contributor registered only in
            ' other years counts 0 here.
            vsql = "Select count(*) from tb_cadastro_iptu where contribuinte = " & contribuinte & " and exercicio = " & WkExercicio
        End If
        If sistema = 3 Or sistema = 4 Then
            vsql = "Select count(*) from tb_cadastro_fiscal where contribuinte = " & contribuinte
        End If
        If sistema = 5 Then
            vsql = "Select count(*) from tb_cadastro_estrada where contribuinte = " & contribuinte
        End If

        cmd.CommandText = vsql

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        CodSist = cmd.ExecuteScalar
        conn.Close()
        Return CodSist
    End Function
    ''' <summary>
    ''' Same count as ContaCPFCNPJ but ignores the row whose codigo equals cadastro, so editing a
    ''' record does not flag its own document. Example: record 10 holds a CPF; checking it with
    ''' cadastro 10 returns 0 unless another active record has it. Errors are rethrown rather than
    ''' shown.
    ''' </summary>
    Public Function ContaCPFCNPJDuplic(ByVal tipo As String, ByVal cpfcnpj As String, ByVal cadastro As Double)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim CodSist As Integer = 0
            If tipo = "CPF" Then
                cmd.CommandText = "Select count(*) from tb_contribuinte where cpf = @cpfcnpj and dt_exclusao is null and codigo  <> @cadastro"
            Else
                cmd.CommandText = "Select count(*) from tb_contribuinte where cnpj = @cpfcnpj and dt_exclusao is null and codigo <> @cadastro"
            End If
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
            ' cadastro is sent as a float to match the Double parameter; it is compared against
            ' codigo in SQL.
            cmd.Parameters.Add("@cadastro", SqlDbType.Float).Value = cadastro
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            CodSist = cmd.ExecuteScalar
            conn.Close()
            Return CodSist
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Binds CmbCidade to the cities of one state, ordered by name, showing CidNome and keeping
    ''' CidadeId as the value.
    ''' </summary>
    Public Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            Dim da As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)

            da.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID

            Dim dsCidade As New DataSet
            da.Fill(dsCidade)

            FrmContribuinte.CmbCidade.DataSource = dsCidade.Tables(0).DefaultView
            FrmContribuinte.CmbCidade.DisplayMember = "CidNome"
            FrmContribuinte.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Binds CmbUf to all states ordered by their abbreviation, then loads the cities for whatever
    ''' state the combo reports as selected once the binding is in place.
    ''' </summary>
    Public Sub AlimentaUF()
        Try
            Dim da As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmContribuinte.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmContribuinte.CmbUf.DisplayMember = "EstadoSigla"
            FrmContribuinte.CmbUf.ValueMember = "EstadoID"
            ' Uses the state that is selected right after binding, so the city list matches what
            ' CmbUf shows when the form opens.
            AlimentaCidade(FrmContribuinte.CmbUf.SelectedValue)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Type-ahead for CmbRua: SelectionStart is taken as the number of characters typed. Example:
    ''' with "Rua das Flores" in the list and "rua d" typed (caret at 5), the text becomes "Rua das
    ''' Flores" and the caret stays at 5, so further typing replaces the completed tail. With the
    ''' caret at 0 nothing changes.
    ''' </summary>
    Public Sub FiltraCmbRua(ByVal filtro As String)
        Dim i As Integer
        Dim lAchou As Boolean
        With FrmContribuinte.CmbRua
            Dim Texto As String = .Text
            Dim Tamanho As Integer = .SelectionStart
            If Tamanho <> 0 Then
                lAchou = False
                For i = 0 To .Items.Count - 1
                    'Verificação se nos itens da combobox possui espaços em branco
                    'começo e no final do nome para harmonizar a pesquisa
                    .Items(i) = Trim(.Items(i))
                Next i
                ' Mid is 1-based, so Mid(x, 1, Tamanho) is the first Tamanho characters; UCase
                ' makes the match case-insensitive and the first matching item wins.
                For i = 0 To .Items.Count - 1
                    If UCase(Mid(.Items(i), 1, Tamanho)) = UCase(Mid(Texto, 1, Tamanho)) Then
                        .Text = .Items(i)
                        .SelectionStart = Tamanho
                        lAchou = True
                        Exit For
                    End If
                Next i
                If lAchou = False Then
                    'caso não encontre manda os caracteres digitados para a variavel
                    'texto assim vc n perde os caracteres digitados
                    .Text = Mid(Texto, 1, Tamanho)
                    .SelectionStart = Tamanho
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Refills CmbRua with the names of all active logradouros ordered by name; tipo is read but
    ''' only Nome is added. The combo text and items are cleared first, so any typed street is lost.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Dim rsTableABC As New DataSet
        Dim strSQL As String, scdABC As SqlCommand
        Dim sdaABC As New SqlDataAdapter
        With sdaABC
            ' Maps the adapter's default result name "Table" to tb_logradouro, so the filled
            ' DataTable carries that name.
            .TableMappings.Add("Table", "tb_logradouro")
            strSQL = "Select tipo,nome from tb_logradouro where dt_exclusao is null order by nome"
            scdABC = New SqlCommand(strSQL, conn)
            scdABC.CommandType = CommandType.Text
            .SelectCommand = scdABC
            .Fill(rsTableABC)
            .Dispose()
            sdaABC = Nothing
            rsTableABC.AcceptChanges()
        End With
        Dim dRowABC As DataRow, Tabela As DataTable
        Tabela = rsTableABC.Tables(0)
        rsTableABC.Dispose()
        conn.Close()
        FrmContribuinte.CmbRua.Text = ""
        FrmContribuinte.CmbRua.Items.Clear()
        ' BeginUpdate/EndUpdate hold back repainting while the items are added one by one.
        FrmContribuinte.CmbRua.BeginUpdate()
        For Each dRowABC In Tabela.Rows
            FrmContribuinte.CmbRua.Items.Add(dRowABC("Nome").ToString)
        Next
        FrmContribuinte.CmbRua.EndUpdate()
    End Sub
    ''' <summary>
    ''' Next free codigo: max(codigo) + 1, or 1 when the table is empty. Soft-deleted rows are
    ''' included, so their codes are not handed out again. Example: codes 1, 2 and 7 exist, 7
    ''' deleted, result 8. On error it shows the message and returns 0.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim nCOdigo As Integer
            cmd.CommandText = "Select count(*) from tb_contribuinte"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim ntotal As Integer
            ntotal = cmd.ExecuteScalar
            conn.Close()
            ' The count is checked first because max over an empty table yields NULL, and NULL + 1
            ' cannot be converted to an Integer.
            If ntotal > 0 Then
                cmd.CommandText = "Select max(codigo) from tb_contribuinte"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                nCOdigo = cmd.ExecuteScalar + 1
                conn.Close()
                Return nCOdigo
            Else
                Return 1
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the active contributor with the lowest codigo. Nothing happens when there are no
    ''' active rows, and any error, including one from Carregar, just closes the connection without
    ''' a message.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim codigo As Integer
            Dim cmd As New SqlCommand("", conn)
            Dim ntotal As Integer
            cmd.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ntotal = cmd.ExecuteScalar
            conn.Close()

            If ntotal > 0 Then
                cmd.CommandText = "Select codigo from tb_contribuinte where dt_exclusao is null order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar returns the first column of the first row, so the ascending ORDER
                ' BY makes this the smallest codigo.
                codigo = cmd.ExecuteScalar()
                Carregar(codigo)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the nearest active contributor below codigo. Example: active codes 3, 5 and 9 with 9
    ''' shown loads 5; with 3 shown the count is 0 and the form is left as it is.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim ntotal As Integer
            cmd.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null and codigo < " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ntotal = cmd.ExecuteScalar
            conn.Close()

            If ntotal > 0 Then
                ' Descending order puts the largest code below the current one first, which is the
                ' row ExecuteScalar returns.
                cmd.CommandText = "Select codigo from tb_contribuinte where dt_exclusao is null and codigo < " & codigo & " order by codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                codigo = cmd.ExecuteScalar()
                Carregar(codigo)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the nearest active contributor above codigo; with active codes 3, 5 and 9 and 5 shown
    ''' it loads 9, and at the last code nothing changes.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim ntotal As Integer
            cmd.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null and codigo > " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ntotal = cmd.ExecuteScalar
            conn.Close()

            If ntotal > 0 Then
                cmd.CommandText = "Select codigo from tb_contribuinte where dt_exclusao is null and codigo > " & codigo & " order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                codigo = cmd.ExecuteScalar()
                Carregar(codigo)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the active contributor with the highest codigo, using descending order so
    ''' ExecuteScalar returns it.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim codigo As Integer
            Dim cmd As New SqlCommand("", conn)
            Dim ntotal As Integer
            cmd.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ntotal = cmd.ExecuteScalar
            conn.Close()

            If ntotal > 0 Then
                cmd.CommandText = "Select codigo from tb_contribuinte where dt_exclusao is null  Order By codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                codigo = cmd.ExecuteScalar()
                Carregar(codigo)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows have this codigo, soft-deleted ones included, so a used code is
    ''' reported as taken even after deletion.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim nregistro As Integer
        cmd.CommandText = "Select count(*) from tb_contribuinte WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        nregistro = cmd.ExecuteScalar
        conn.Close()
        Return nregistro
    End Function
    ''' <summary>
    ''' Soft delete: stamps dt_exclusao with the current local time and usuario_exclusao with
    ''' CadSis.WkCodUsuario; the row remains and is only hidden by queries that filter dt_exclusao.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_contribuinte set dt_exclusao = @dt_exclusao,usuario_exclusao=" & CadSis.WkCodUsuario & " WHERE codigo = " & codigo
        cmd.Parameters.Add("@dt_exclusao", SqlDbType.DateTime).Value = Now
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim numreg As Integer = cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Saves the form data: INSERT when no row has this codigo, UPDATE otherwise. The existence
    ''' check counts soft-deleted rows, so saving a deleted code updates it and leaves dt_exclusao
    ''' as it was. Errors are not caught here.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer,
                    ByVal nome As String,
                    ByVal cpf As String,
                    ByVal rg As String,
                    ByVal cnpj As String,
                    ByVal logradouro As String,
                    ByVal numero As String,
                    ByVal bairro As String,
                    ByVal complemento As String,
                    ByVal cidade As Integer,
                    ByVal uf As Integer,
                    ByVal cep As String,
                    ByVal tel_residencial As String,
                    ByVal tel_comercial As String,
                    ByVal celular As String,
                    ByVal nacionalidade As String,
                    ByVal email As String,
                    ByVal datanascimento As String,
                    ByVal senha As String,
                    ByVal pessoa As String)
        Dim cmd As New SqlCommand("", conn)
        Dim nRegistro As Integer
        cmd.CommandText = "Select count(*) from tb_contribuinte WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        nRegistro = cmd.ExecuteScalar
        conn.Close()
        ' Only a new row receives codigo, usuario and criado_em, so an update keeps the original
        ' creator and creation time.
        If nRegistro = 0 Then
            cmd.CommandText = "INSERT INTO tb_contribuinte (codigo,nome,cpf,rg,cnpj,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,nacionalidade,email,datanascimento,senha,usuario,criado_em,pessoa) VALUES (@codigo,@nome,@cpf,@rg,@cnpj,@logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@tel_residencial,@tel_comercial,@celular,@nacionalidade,@email,@datanascimento,@senha,@usuario,@criado_em,@pessoa)"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            cmd.Parameters.Add("@criado_em", SqlDbType.DateTime).Value = Now
        Else
            cmd.CommandText = "UPDATE tb_contribuinte SET nome = @nome,cpf = @cpf,rg = @rg,cnpj = @cnpj,logradouro = @logradouro,numero = @numero,bairro = @bairro,complemento = @complemento,cidade = @cidade,uf = @uf,cep = @cep,tel_residencial = @tel_residencial,tel_comercial = @tel_comercial,celular = @celular,nacionalidade = @nacionalidade,email = @email,datanascimento=@datanascimento,senha=@senha,pessoa=@pessoa WHERE codigo = " & codigo
        End If
        ' These parameters are added after the branch because both the INSERT and the UPDATE text
        ' use every one of them.
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        cmd.Parameters.Add("@cpf", SqlDbType.VarChar, 14).Value = cpf
        cmd.Parameters.Add("@rg", SqlDbType.VarChar, 14).Value = rg
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
        cmd.Parameters.Add("@logradouro", SqlDbType.VarChar, 200).Value = logradouro
        cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        cmd.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar, 14).Value = tel_residencial
        cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar, 14).Value = tel_comercial
        cmd.Parameters.Add("@celular", SqlDbType.VarChar, 14).Value = celular
        cmd.Parameters.Add("@nacionalidade", SqlDbType.VarChar, 50).Value = nacionalidade
        cmd.Parameters.Add("@email", SqlDbType.VarChar, 200).Value = email
        cmd.Parameters.Add("@datanascimento", SqlDbType.VarChar, 10).Value = datanascimento
        cmd.Parameters.Add("@senha", SqlDbType.VarChar, 20).Value = senha
        cmd.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim numreg As Integer = cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Fills every form field from the row with this codigo. If no row matches, Rows(0) throws and
    ''' the caller handles it; the Move methods catch it and only close the connection.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        ' Clearing first means any field not set below, such as a NULL uf or cidade, stays blank
        ' instead of keeping the previous record's value.
        limpar()
        Dim rsTable As New DataSet
        Dim sda As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
        sda.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        sda.Fill(rsTable)

        Dim dRow As DataRow
        Dim Tabela As DataTable
        Tabela = rsTable.Tables(0)
        dRow = Tabela.Rows(0)

        FrmContribuinte.TxtCodigo.Text = dRow("codigo").ToString
        FrmContribuinte.TxtNome.Text = dRow("nome").ToString
        FrmContribuinte.TxtCpf.Text = dRow("cpf").ToString
        FrmContribuinte.TxtRg.Text = dRow("rg").ToString
        FrmContribuinte.TxtCnpj.Text = dRow("cnpj").ToString
        FrmContribuinte.CmbRua.Text = dRow("logradouro").ToString
        FrmContribuinte.TxtNumero.Text = dRow("numero").ToString
        FrmContribuinte.TxtBairro.Text = dRow("bairro").ToString
        FrmContribuinte.TxtComplemento.Text = dRow("complemento").ToString
        ' uf and cidade are set through SelectedValue, so a value only shows when it is present in
        ' the combo's current list.
        If Not IsDBNull(dRow("uf")) Then FrmContribuinte.CmbUf.SelectedValue = CInt(dRow("uf"))
        If Not IsDBNull(dRow("cidade")) Then FrmContribuinte.CmbCidade.SelectedValue = CInt(dRow("cidade"))
        FrmContribuinte.TxtCep.Text = dRow("cep").ToString
        FrmContribuinte.TxtTel_Residencial.Text = dRow("tel_residencial").ToString
        FrmContribuinte.TxtTel_Comercial.Text = dRow("tel_comercial").ToString
        FrmContribuinte.TxtCelular.Text = dRow("celular").ToString
        FrmContribuinte.TxtNacionalidade.Text = dRow("nacionalidade").ToString
        FrmContribuinte.TxtEmail.Text = dRow("email").ToString
        FrmContribuinte.TxtDataNascimento.Text = dRow("datanascimento").ToString
        FrmContribuinte.TxtSenhaWEB.Text = dRow("senha").ToString
        ' The person type is first guessed from which document is filled, then the pessoa column,
        ' when not NULL, is applied last and has the final say. Example: cpf filled and pessoa "J"
        ' ends with RaJuridica checked.
        If FrmContribuinte.TxtCpf.Text <> "" Then FrmContribuinte.RaFisica.Checked = True
        If FrmContribuinte.TxtCnpj.Text <> "" Then FrmContribuinte.RaJuridica.Checked = True
        If Not IsDBNull(dRow("pessoa")) Then
            If dRow("pessoa") = "J" Then FrmContribuinte.RaJuridica.Checked = True
            If dRow("pessoa") = "F" Then FrmContribuinte.RaFisica.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Resets every field that Carregar fills and re-enables TxtCodigo; a SelectedIndex of -1
    ''' leaves the UF and city combos with no selection.
    ''' </summary>
    Public Sub limpar()
        FrmContribuinte.TxtCodigo.Enabled = True
        FrmContribuinte.TxtCodigo.Text = ""
        FrmContribuinte.TxtNome.Text = ""
        FrmContribuinte.TxtCpf.Text = ""
        FrmContribuinte.TxtRg.Text = ""
        FrmContribuinte.TxtCnpj.Text = ""
        FrmContribuinte.CmbRua.Text = ""
        FrmContribuinte.TxtNumero.Text = ""
        FrmContribuinte.TxtBairro.Text = ""
        FrmContribuinte.TxtComplemento.Text = ""
        FrmContribuinte.CmbUf.SelectedIndex = -1
        FrmContribuinte.CmbCidade.SelectedIndex = -1
        FrmContribuinte.TxtCep.Text = ""
        FrmContribuinte.TxtTel_Residencial.Text = ""
        FrmContribuinte.TxtTel_Comercial.Text = ""
        FrmContribuinte.TxtCelular.Text = ""
        FrmContribuinte.TxtNacionalidade.Text = ""
        FrmContribuinte.TxtEmail.Text = ""
        FrmContribuinte.TxtDataNascimento.Text = ""
        FrmContribuinte.TxtSenhaWEB.Text = ""
        FrmContribuinte.RaFisica.Checked = False
        FrmContribuinte.RaJuridica.Checked = False
    End Sub
    ''' <summary>
    ''' Loads the active contributors with their city and state names into the grid and sets
    ''' captions, widths and read-only columns. The LEFT JOINs keep contributors whose cidade or uf
    ''' has no match, with empty city and state names.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim ds As New DataSet
            Dim sql As String
            sql = "SELECT dbo.tb_contribuinte.codigo, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, dbo.tb_contribuinte.rg, dbo.tb_contribuinte.cnpj, dbo.tb_contribuinte.logradouro, dbo.tb_contribuinte.numero, dbo.tb_contribuinte.bairro, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla" & _
                    " FROM dbo.tb_contribuinte LEFT JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID LEFT JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID" & _
                    " where tb_contribuinte.dt_exclusao is null ORDER BY dbo.tb_contribuinte.codigo"
            Dim cmd As New SqlCommand(sql, conn)
            Try

                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(cmd)
                ' Constraint checking is switched off on the DataSet before the joined rows are
                ' filled in.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch excOleDb As OleDbException
                Throw New Exception("Erro BD : " & excOleDb.Message)
            Catch exc As Exception
                MsgBox(exc.Message)
            Finally
                ' Runs whether or not the fill succeeded, so the connection is always closed and
                ' the command disposed.
                conn.Close()
                cmd.Dispose()

            End Try
            ' DataMember is the name of the only filled table, so the grid shows that table. If
            ' the fill failed, Tables(0) throws and the outer Catch ends the method without a
            ' message.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Columns are addressed by position, following the SELECT order from codigo to
            ' EstadoSigla; reordering or adding SELECT columns would shift every caption and width
            ' below.
            grid1.Columns(0).Caption = "Código"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Nome/Razão Social"
            grid1.Columns(1).Width = 150
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Cpf"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "RG"
            grid1.Columns(3).Width = 80
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Cnpj"
            grid1.Columns(4).Width = 100
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Endereço"
            grid1.Columns(5).Width = 150
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "N.º"
            grid1.Columns(6).Width = 30
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Bairro"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            grid1.Columns(8).Caption = "Cidade"
            grid1.Columns(8).Width = 50
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

            grid1.Columns(9).Caption = "UF"
            grid1.Columns(9).Width = 50
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try

    End Sub

End Class
