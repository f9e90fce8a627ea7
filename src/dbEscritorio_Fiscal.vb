' Reads and writes the rows of tb_escritorio_fiscal over the shared connection conn and copies
' them into the controls of FrmEscritorio_Fiscal. Single-value queries and the delete go through
' Escalar, which opens conn only when it is closed and closes it after each call. The navigation
' methods find a neighbouring code with a min or max query and pass it to Carregar, which clears
' the form before filling it. Gravar counts the code first to choose between insert and update.
' AlimentaUF fills the state combo and then loads the cities of the state it ends up selecting.
Imports System.Data.SqlClient

''' <summary>
''' Data access of the accounting offices (tb_escritorio_fiscal) that businesses name as
''' responsible, with their web password. FrmEscritorio_Fiscal keeps them by hand and
''' FrmAprovaContribuinte adds the offices approved from the web portal. Loaded values go into the
''' default instance of FrmEscritorio_Fiscal.
''' </summary>
Public Class dbEscritorio_Fiscal

    Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            ' Cities are filtered by state id and ordered by name. The combo shows CidNome and
            ' yields CidadeId as its value.
            Dim da As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            da.SelectCommand.Parameters.Add("@EstadoID", SqlDbType.Int).Value = iUFID
            Dim ds As New DataSet
            da.Fill(ds)
            FrmEscritorio_Fiscal.CmbCidade.DataSource = ds.Tables(0).DefaultView
            FrmEscritorio_Fiscal.CmbCidade.DisplayMember = "CidNome"
            FrmEscritorio_Fiscal.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            ' On an error a message box appears and the combo keeps whatever it had before.
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub AlimentaUF()
        Try
            Dim da As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmEscritorio_Fiscal.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmEscritorio_Fiscal.CmbUf.DisplayMember = "EstadoSigla"
            FrmEscritorio_Fiscal.CmbUf.ValueMember = "EstadoID"
            ' Once the combo is bound, SelectedValue is the first state in EstadoSigla order, so
            ' the city list starts with that state's cities.
            AlimentaCidade(FrmEscritorio_Fiscal.CmbUf.SelectedValue)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function Escalar(ByVal sql As String, Optional ByVal codigo As Integer = 0) As Object
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim valor As Object = cmd.ExecuteScalar()
        conn.Close()
        Return valor
    End Function

    ''' <summary>
    ''' The highest code plus one, 1 for an empty table, 0 on an error.
    ''' </summary>
    Public Function codigoautomatico() As Integer
        Try
            Dim maior As Object = Escalar("Select max(codigo) from tb_escritorio_fiscal")
            ' A max over an empty table is NULL, which gives 1. With codes 3, 7 and 9 the result
            ' is 9 + 1 = 10.
            If IsDBNull(maior) OrElse maior Is Nothing Then Return 1
            Return CInt(maior) + 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Sub Mover(ByVal sql As String, ByVal codigo As Integer)
        Try
            ' Take codes 3, 7 and 9: MoveAnterior(7) finds max below 7, which is 3, and loads it.
            ' MoveProximo(9) finds no code above 9, gets NULL, and loads nothing.
            Dim achado As Object = Escalar(sql, codigo)
            ' When there is no row before or after, the form keeps the current office. Any error
            ' is swallowed with no message.
            If Not IsDBNull(achado) AndAlso achado IsNot Nothing Then Carregar(CInt(achado))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub MovePrimeiro()
        Mover("Select min(codigo) from tb_escritorio_fiscal", 0)
    End Sub

    Public Sub MoveUltimo()
        Mover("Select max(codigo) from tb_escritorio_fiscal", 0)
    End Sub

    Public Sub MoveAnterior(ByVal codigo As Integer)
        Mover("Select max(codigo) from tb_escritorio_fiscal where codigo < @codigo", codigo)
    End Sub

    Public Sub MoveProximo(ByVal codigo As Integer)
        Mover("Select min(codigo) from tb_escritorio_fiscal where codigo > @codigo", codigo)
    End Sub

    Function VerificaChave(ByVal codigo As Integer)
        ' Gravar only checks whether this count is zero, so any non-zero count counts as an
        ' existing code.
        Return CInt(Escalar("Select count(*) from tb_escritorio_fiscal WHERE codigo = @codigo", codigo))
    End Function

    Public Sub DeletaRegistro(ByVal codigo As Integer)
        ' The delete goes through Escalar and its scalar result is ignored. A code that does not
        ' exist deletes nothing and raises no error.
        Escalar("delete from tb_escritorio_fiscal WHERE codigo = @codigo", codigo)
    End Sub

    ''' <summary>
    ''' The code of the office with this CPF or this CNPJ (an empty one is not compared), 0 when
    ''' there is none.
    ''' </summary>
    Public Function BuscarEscritorioCodigo(ByVal cpf As String, ByVal cnpj As String) As Integer
        Dim cmd As New SqlCommand("Select min(codigo) from tb_escritorio_fiscal where (cpf = @cpf and @cpf <> '') or (cnpj = @cnpj and @cnpj <> '')", conn)
        ' A Nothing argument becomes "", which the <> '' guard leaves out, so with both arguments
        ' empty nothing matches and the result is 0. If the CPF and the CNPJ match different
        ' offices, min returns the lower code.
        cmd.Parameters.Add("@cpf", SqlDbType.VarChar, 14).Value = If(cpf, "")
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = If(cnpj, "")
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim codigo As Object = cmd.ExecuteScalar()
        conn.Close()
        If IsDBNull(codigo) OrElse codigo Is Nothing Then Return 0
        Return CInt(codigo)
    End Function

    ''' <summary>
    ''' Inserts a new code or rewrites the office. City and state come as the combos' values, which
    ''' are empty when nothing is chosen; they are then stored as NULL.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal nome As String, ByVal cpf As String, ByVal rg As String, ByVal cnpj As String, ByVal logradouro As String, ByVal numero As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As Object, ByVal uf As Object, ByVal cep As String, ByVal tel_residencial As String, ByVal tel_comercial As String, ByVal celular As Object, ByVal nacionalidade As String, ByVal email As String, ByVal senha As String)
        Dim cmd As New SqlCommand("", conn)
        ' VerificaChave opens and closes conn on its own before this command runs.
        If VerificaChave(codigo) = 0 Then
            cmd.CommandText = "INSERT INTO tb_escritorio_fiscal (codigo,nome,cpf,rg,cnpj,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,nacionalidade,email,senha) " &
                              "VALUES (@codigo,@nome,@cpf,@rg,@cnpj,@logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@tel_residencial,@tel_comercial,@celular,@nacionalidade,@email,@senha)"
        Else
            cmd.CommandText = "UPDATE tb_escritorio_fiscal SET nome = @nome,cpf = @cpf,rg = @rg,cnpj = @cnpj,logradouro = @logradouro,numero = @numero,bairro = @bairro,complemento = @complemento,cidade = @cidade,uf = @uf," &
                              "cep = @cep,tel_residencial = @tel_residencial,tel_comercial = @tel_comercial,celular = @celular,nacionalidade = @nacionalidade,email = @email,senha = @senha WHERE codigo = @codigo"
        End If
        ' Parameters bind by name, so one list serves both statements. In the INSERT @codigo is a
        ' value; in the UPDATE it is the filter.
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        cmd.Parameters.Add("@cpf", SqlDbType.VarChar, 14).Value = cpf
        cmd.Parameters.Add("@rg", SqlDbType.VarChar, 14).Value = rg
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
        cmd.Parameters.Add("@logradouro", SqlDbType.VarChar, 200).Value = logradouro
        cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = Codigo_ou_Nulo(cidade)
        cmd.Parameters.Add("@uf", SqlDbType.Int).Value = Codigo_ou_Nulo(uf)
        cmd.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar, 14).Value = tel_residencial
        cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar, 14).Value = tel_comercial
        ' A Nothing cell phone is stored as "", not as NULL, unlike city and state.
        cmd.Parameters.Add("@celular", SqlDbType.VarChar, 14).Value = If(celular Is Nothing, "", CStr(celular))
        cmd.Parameters.Add("@nacionalidade", SqlDbType.VarChar, 50).Value = nacionalidade
        cmd.Parameters.Add("@email", SqlDbType.VarChar, 200).Value = email
        cmd.Parameters.Add("@senha", SqlDbType.VarChar, 100).Value = senha
        ' There is no Try here, so a conversion or database error reaches the caller.
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Private Function Codigo_ou_Nulo(ByVal valor As Object) As Object
        ' Nothing, DBNull or "" become DBNull. "5" becomes the integer 5. Non-numeric text makes
        ' CInt throw, and the error passes out through Gravar.
        If valor Is Nothing OrElse IsDBNull(valor) OrElse CStr(valor) = "" Then Return DBNull.Value
        Return CInt(valor)
    End Function

    Sub Carregar(ByVal codigo As Integer)
        ' Clearing first also returns both combos to no selection before the stored values are
        ' set.
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_escritorio_fiscal where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        ' Rows(0) throws when the code is missing. Mover only passes codes it has just found, and
        ' it catches errors, but a direct caller gets the exception.
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        With FrmEscritorio_Fiscal
            .TxtCodigo.Text = dr("codigo").ToString
            .TxtNome.Text = dr("nome").ToString
            .TxtCpf.Text = dr("cpf").ToString
            .TxtRg.Text = dr("rg").ToString
            .TxtCnpj.Text = dr("cnpj").ToString
            .TxtRua.Text = dr("logradouro").ToString
            .TxtNumero.Text = dr("numero").ToString
            .TxtBairro.Text = dr("bairro").ToString
            .TxtComplemento.Text = dr("complemento").ToString
            ' The state is set before the city. Each combo can only select a value that is in its
            ' current list.
            .CmbUf.SelectedValue = dr("uf")
            .CmbCidade.SelectedValue = dr("cidade")
            .TxtCep.Text = dr("cep").ToString
            .TxtTel_Residencial.Text = dr("tel_residencial").ToString
            .TxtTel_Comercial.Text = dr("tel_comercial").ToString
            .TxtCelular.Text = dr("celular").ToString
            .TxtNacionalidade.Text = dr("nacionalidade").ToString
            .TxtEmail.Text = dr("email").ToString
            .txtSenha.Text = dr("senha").ToString
        End With
    End Sub

    Sub limpar()
        With FrmEscritorio_Fiscal
            .TxtCodigo.Text = ""
            .TxtNome.Text = ""
            .TxtCpf.Text = ""
            .TxtRg.Text = ""
            .TxtCnpj.Text = ""
            .TxtRua.Text = ""
            .TxtNumero.Text = ""
            .TxtBairro.Text = ""
            .TxtComplemento.Text = ""
            ' Index -1 leaves no state or city chosen, which gives the empty values that Gravar
            ' stores as NULL.
            .CmbUf.SelectedIndex = -1
            .CmbCidade.SelectedIndex = -1
            .TxtCep.Text = ""
            .TxtTel_Residencial.Text = ""
            .TxtTel_Comercial.Text = ""
            .TxtCelular.Text = ""
            .TxtNacionalidade.Text = ""
            .TxtEmail.Text = ""
            .txtSenha.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Every office by code, or the one with the typed code ("True"), or those whose name holds the
    ''' typed text. The code stays the first column, which the double click reads.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal porCodigo As String)
        Try
            Dim sql As String = "SELECT codigo,nome,cpf,cnpj,logradouro,numero,bairro,tel_comercial,email FROM tb_escritorio_fiscal"
            ' Parameter "12" with "True" gives WHERE codigo = @codigo. Parameter "ana" with
            ' "False" gives WHERE nome LIKE @nome, filled with %ana%.
            If parametro <> "" Then sql &= If(CBool(porCodigo), " WHERE codigo = @codigo", " WHERE nome LIKE @nome")
            ' And does not short-circuit, so CBool(porCodigo) runs even when parametro is empty.
            ' porCodigo must therefore always convert to Boolean. A name search is ordered by
            ' name; every other case is ordered by code.
            Dim da As New SqlDataAdapter(sql & If(parametro <> "" And Not CBool(porCodigo), " ORDER BY nome", " ORDER BY codigo"), conn)
            If parametro <> "" Then
                If CBool(porCodigo) Then
                    ' Non-numeric text typed for a code search makes CInt throw, and the Catch
                    ' shows the error in a message box.
                    da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = CInt(parametro)
                Else
                    da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
            End If
            Dim ds As New DataSet
            da.Fill(ds)
            grid.DataSource = ds
            ' DataMember is set to the filled table's name so the grid shows that table of the
            ' DataSet.
            grid.DataMember = ds.Tables(0).ToString
            ' Column 0 is codigo and column 1 is nome, following the column order of the SELECT.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 300
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
