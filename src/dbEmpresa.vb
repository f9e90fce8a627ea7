' Moves tb_empresa rows between the database and the controls of FrmEmpresa, and fills that form's
' combo boxes and a search grid. The four Move methods use ordered scalar queries to find a target
' exercicio_corrente and pass it to Carregar. Carregar clears the form through limpar and copies
' one row into the controls, including the coat-of-arms image. Gravar works the other way: it
' reads the picture box and its own arguments, then chooses INSERT or UPDATE by counting an
' existing codigo and exercicio_corrente pair. Most methods share the connection conn, opening it
' only when it is closed and closing it when done.
Imports System
Imports System.Data
Imports System.IO
Imports System.Data.SqlClient

''' <summary>
''' Keeps no state of its own. Every method reads from or writes to the controls of FrmEmpresa, or
''' to the caller's grid, and uses the outside connection conn.
''' </summary>
Public Class dbEmpresa

    '***********************************************************************************************************
    '**                                SELECT, MOVEPRIMEIRA, MOVEANTERIOR, MOVEPROXIMO e MOVEULTIMO SQL
    '***********************************************************************************************************

    Sub MovePrimeiro()
        ' Loads the row with the lowest exercicio_corrente. On an empty table ExecuteScalar would
        ' return Nothing, CInt would turn that into 0, and Carregar would find no row. The count
        ' check avoids that case.
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim quantRegistros As Integer
            cmd.CommandText = "Select count(*) from tb_empresa"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            quantRegistros = CInt(cmd.ExecuteScalar())
            conn.Close()
            If quantRegistros > 0 Then
                ' ExecuteScalar returns only the first column of the first row, so sorting
                ' ascending makes the result the smallest exercise in the table.
                cmd.CommandText = "Select exercicio_corrente from tb_empresa order by exercicio_corrente"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' Carregar runs while conn is still open. Its adapter therefore reuses the open
                ' connection, which is closed on the next line.
                Carregar(CInt(cmd.ExecuteScalar()))
                conn.Close()
            End If
        Catch ex As Exception
            ' Errors from either query or from Carregar end up here. The connection is closed and
            ' the message is shown, and the form keeps whatever Carregar had already written.
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Steps back to the nearest smaller exercise. With exercises 2019, 2020 and 2022,
    ''' MoveAnterior(2022) counts 2 earlier rows, and the descending query returns 2020 first. When
    ''' nothing is earlier, the count is 0 and the form is left unchanged.
    ''' </summary>
    Sub MoveAnterior(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim quantRegistros As Integer
            cmd.CommandText = "Select count(*) from tb_empresa where exercicio_corrente < " & exercicio
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            quantRegistros = CInt(cmd.ExecuteScalar())
            conn.Close()
            If quantRegistros > 0 Then
                ' Sorting descending, together with the < filter, puts the closest lower exercise
                ' in the single cell that ExecuteScalar reads.
                cmd.CommandText = "Select exercicio_corrente from tb_empresa where exercicio_corrente < " & exercicio & " order by exercicio_corrente desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(CInt(cmd.ExecuteScalar()))
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors MoveAnterior in the other direction. With exercises 2019, 2020 and 2022,
    ''' MoveProximo(2020) yields 2022. On the last exercise the count is 0 and nothing is loaded.
    ''' </summary>
    Sub MoveProximo(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim quantRegistros As Integer
            cmd.CommandText = "Select count(*) from tb_empresa where exercicio_corrente > " & exercicio
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            quantRegistros = CInt(cmd.ExecuteScalar())
            conn.Close()
            If quantRegistros > 0 Then
                cmd.CommandText = "Select exercicio_corrente from tb_empresa where exercicio_corrente > " & exercicio & " order by exercicio_corrente"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(CInt(cmd.ExecuteScalar()))
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Same as MovePrimeiro, but the descending sort makes ExecuteScalar return the largest
    ''' exercise.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim quantRegistros As Integer
            cmd.CommandText = "Select count(*) from tb_empresa"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            quantRegistros = CInt(cmd.ExecuteScalar())
            conn.Close()
            If quantRegistros > 0 Then
                cmd.CommandText = "Select exercicio_corrente from tb_empresa Order By exercicio_corrente desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(CInt(cmd.ExecuteScalar()))
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    'Alimenta as cidades cadastradas

    Sub AlimentaCidade(ByVal iUFID As Integer)
        ' Binds CmbCidade to the cities whose estadoid equals iUFID, sorted by name. It shows
        ' CidNome and exposes CidadeId as SelectedValue, which is the value Carregar and Gravar
        ' use for cidade.
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            da.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            ' Fill opens and closes conn by itself when it is closed. An ID with no cities gives
            ' an empty list instead of an error.
            da.Fill(ds)
            FrmEmpresa.CmbCidade.DataSource = ds.Tables(0).DefaultView
            FrmEmpresa.CmbCidade.DisplayMember = "CidNome"
            FrmEmpresa.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    'Alimenta as UFs de todos os Estados do Brasil


    Sub AlimentaUF()
        ' Binds CmbUf to every row of tb_estados sorted by abbreviation, then loads the cities of
        ' whichever state ends up selected after binding.
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            da.Fill(ds)
            FrmEmpresa.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmEmpresa.CmbUf.DisplayMember = "EstadoSigla"
            ' ValueMember has to be set before SelectedValue is read on the next line. Otherwise
            ' SelectedValue would be the row view and not the EstadoID number.
            FrmEmpresa.CmbUf.ValueMember = "EstadoID"
            ' If tb_estados is empty, SelectedValue is Nothing and CInt gives 0. The city list is
            ' then filled from estadoid 0.
            AlimentaCidade(CInt(FrmEmpresa.CmbUf.SelectedValue))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Autocompletes CmbRua in place. SelectionStart is taken as the length of the typed prefix,
    ''' and the first item that starts with that prefix, ignoring case, replaces the text.
    ''' </summary>
    Sub FiltraCmbRua(ByVal filtro As String)
        Dim atual As ComboBox = FrmEmpresa.CmbRua
        Dim item As Integer
        Dim texto As String = atual.Text
        Dim tamanho As Integer = atual.SelectionStart
        Dim encontrado As Boolean
        ' A caret at position 0 means nothing has been typed, so the text is left as it is.
        If tamanho <> 0 Then
            encontrado = False
            For item = 0 To atual.Items.Count - 1
                ' Example: with the caret at 5 and text "rua b", the first five characters "RUA B"
                ' match the item "RUA BRASIL". An item shorter than the prefix, such as "RUA",
                ' never matches, because Mid returns fewer characters.
                If UCase(Mid(CStr(atual.Items(item)), 1, tamanho)) = UCase(Mid(texto, 1, tamanho)) Then
                    atual.Text = CStr(atual.Items(item))
                    ' Putting the caret back at the prefix length keeps the typed part before the
                    ' caret and the completed rest after it, so the next keystroke continues the
                    ' prefix.
                    atual.SelectionStart = tamanho
                    encontrado = True
                    Exit For
                End If
            Next
            If Not encontrado Then
                ' With no match, the text is cut back to the typed prefix, which drops any earlier
                ' completion that no longer fits.
                atual.Text = Mid(texto, 1, tamanho)
                atual.SelectionStart = tamanho
            End If
        End If
    End Sub


    ''' <summary>
    ''' Refills CmbRua with plain strings made from the active streets. These are the items
    ''' FiltraCmbRua searches with CStr.
    ''' </summary>
    Sub AlimentaLogradouro()

        Dim ds As New DataSet()
        Dim sSql As String
        Dim cmd As SqlCommand
        Dim da As New SqlDataAdapter
        Dim dr As DataRow
        With da
            .TableMappings.Add("Table", "tb_logradouro")
            ' Only rows whose dt_exclusao is NULL are listed, sorted by nome, so deleted streets
            ' never appear in the combo.
            sSql = "Select tipo,nome from tb_logradouro where dt_exclusao is null order by nome"
            cmd = New SqlCommand(sSql, conn)
            cmd.CommandType = CommandType.Text
            .SelectCommand = cmd
            .Fill(ds)
            .Dispose()
        End With
        ds.AcceptChanges()
        Dim dt As DataTable = ds.Tables(0)
        ds.Dispose()
        conn.Close()
        ' Clearing the text and items first means repeated calls replace the list instead of
        ' adding duplicates.
        FrmEmpresa.CmbRua.Text = ""
        FrmEmpresa.CmbRua.Items.Clear()
        ' BeginUpdate and EndUpdate suppress repainting while items are added one at a time.
        FrmEmpresa.CmbRua.BeginUpdate()
        For Each dr In dt.Rows
            ' Each item is tipo, a space and nome. For example, tipo "Rua" and nome "Brasil" give
            ' "Rua Brasil".
            FrmEmpresa.CmbRua.Items.Add(dr.Item("tipo").ToString & " " & dr.Item("Nome").ToString)
        Next
        FrmEmpresa.CmbRua.EndUpdate()

    End Sub

    '***********************************************************************************************************
    '**                                  VERIFICA CHAVES, GRAVAR tb_empresa tabela
    '***********************************************************************************************************

    Function VerificaChave(ByVal codigo As Integer)
        ' Counts the tb_empresa rows with this codigo in any exercise. A result above 0 means the
        ' code is already in use somewhere. Gravar, by contrast, also matches exercicio_corrente.
        Dim cmd As New SqlCommand("", conn)
        Dim quantRegistros As Integer
        cmd.CommandText = "Select count(*) from tb_empresa WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        quantRegistros = CInt(cmd.ExecuteScalar())
        conn.Close()
        Return quantRegistros
    End Function

    '***********************************************************************************************************
    '**                                  CONSULTA E DELETA O REGISTRO
    '***********************************************************************************************************
    Sub DeletaRegistro(ByVal codigo As Integer)

        ' Removes every tb_empresa row with this codigo, whatever its exercise. There is no Try
        ' here, so database errors reach the caller.
        Dim cmd As New SqlCommand("", conn)
        '**********************************************************************************************************
        '** DELETA O REGISTRO
        '**********************************************************************************************************
        cmd.CommandText = "delete from tb_empresa WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Saves one company row for a codigo and exercicio_corrente pair. The coat of arms is taken
    ''' straight from FrmEmpresa.PBrasao and not from an argument.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal nome As String, ByVal endereco As String, ByVal numero As String, ByVal complemento As String, ByVal bairro As String, ByVal uf As Integer, ByVal cidade As Integer, ByVal cep As String, ByVal telefones As String, ByVal cnpj As String, ByVal inscricao As String, ByVal exercicio_corrente As Integer, ByVal prefeito As String, ByVal docto_prefeito As String, ByVal vice_prefeito As String, ByVal docto_vice As String, ByVal resp_setor As String, ByVal cargo_resp As String, ByVal resp_juridico As String, ByVal docto_juridico As String, ByVal resp_juridico1 As String, ByVal docto_juridico1 As String, ByVal ibge As String, ByVal praca_protesto As String, ByVal codigo_bp As String, ByVal ibge_comarca As String, ByVal url_protesto As String, ByVal usuario_protesto As String, ByVal senha_protesto As String)
        Dim cmd As New SqlCommand("", conn)
        Dim quantRegistros As Integer
        Dim strmBrasao As New MemoryStream
        Dim arBrasao() As Byte
        Try
            ' With no image in the picture box this throws, and the error is ignored. The stream
            ' stays empty, the stored brasao becomes a zero-length array, and Carregar shows that
            ' as an empty picture.
            FrmEmpresa.PBrasao.Image.Save(strmBrasao, FrmEmpresa.PBrasao.Image.RawFormat)
        Catch ex As Exception
        End Try

        arBrasao = strmBrasao.ToArray()
        ' An existing row is found by codigo and exercicio_corrente together. The same code in
        ' another exercise therefore leads to an INSERT.
        cmd.CommandText = "Select count(*) from tb_empresa WHERE codigo = " & codigo & " and exercicio_corrente = " & exercicio_corrente
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        quantRegistros = CInt(cmd.ExecuteScalar())
        conn.Close()
        If quantRegistros = 0 Then
            cmd.CommandText = "INSERT INTO tb_empresa " & _
                        "(codigo, nome, endereco, numero, complemento, bairro, uf, cidade, cep, telefones, cnpj, inscricao, exercicio_corrente, prefeito, docto_prefeito,vice_prefeito,docto_vice,resp_setor,cargo_resp,brasao,resp_juridico,docto_juridico,resp_juridico1,docto_juridico1,ibge,praca_protesto,codigo_bp,ibge_comarca,url_protesto,usuario_protesto,senha_protesto)" & _
             " VALUES (@codigo, @nome, @endereco, @numero, @complemento, @bairro, @uf, @cidade, @cep, @telefones, @cnpj, @inscricao, @exercicio_corrente, @prefeito, @docto_prefeito,@vice_prefeito,@docto_vice,@resp_setor,@cargo_resp,@brasao,@resp_juridico,@docto_juridico,@resp_juridico1,@docto_juridico1,@ibge,@praca_protesto,@codigo_bp,@ibge_comarca,@url_protesto,@usuario_protesto,@senha_protesto)"
            ' @codigo is added only for INSERT, because the UPDATE puts codigo into its WHERE
            ' clause and never changes it.
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            cmd.CommandText = "UPDATE tb_empresa SET nome = @nome, endereco=@endereco, numero=@numero, complemento=@complemento, bairro=@bairro, uf=@uf, cidade=@cidade, cep=@cep, telefones=@telefones, cnpj=@cnpj, inscricao=@inscricao, exercicio_corrente=@exercicio_corrente, prefeito=@prefeito, docto_prefeito=@docto_prefeito,vice_prefeito=@vice_prefeito,docto_vice=@docto_vice,resp_setor=@resp_setor,cargo_resp=@cargo_resp,resp_juridico=@resp_juridico,docto_juridico=@docto_juridico,resp_juridico1=@resp_juridico1,docto_juridico1=@docto_juridico1,brasao=@brasao,ibge=@ibge,praca_protesto=@praca_protesto,codigo_bp=@codigo_bp,ibge_comarca=@ibge_comarca,url_protesto=@url_protesto,usuario_protesto=@usuario_protesto,senha_protesto=@senha_protesto WHERE codigo = " & codigo & " and exercicio_corrente = " & exercicio_corrente
        End If

        ' All parameters are bound by name, so the order of these Add calls does not need to
        ' follow the column order in the SQL. For VarChar, the given size caps the length of the
        ' string that is sent.
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        cmd.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
        cmd.Parameters.Add("@numero", SqlDbType.VarChar, 15).Value = numero
        cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
        cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
        cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        cmd.Parameters.Add("@cep", SqlDbType.VarChar, 10).Value = cep
        cmd.Parameters.Add("@telefones", SqlDbType.VarChar, 50).Value = telefones
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
        cmd.Parameters.Add("@inscricao", SqlDbType.VarChar, 50).Value = inscricao
        cmd.Parameters.Add("@exercicio_corrente", SqlDbType.Int).Value = exercicio_corrente
        cmd.Parameters.Add("@prefeito", SqlDbType.VarChar, 150).Value = prefeito
        cmd.Parameters.Add("@docto_prefeito", SqlDbType.VarChar, 50).Value = docto_prefeito
        cmd.Parameters.Add("@vice_prefeito", SqlDbType.VarChar, 150).Value = vice_prefeito
        cmd.Parameters.Add("@docto_vice", SqlDbType.VarChar, 50).Value = docto_vice
        cmd.Parameters.Add("@resp_setor", SqlDbType.VarChar, 150).Value = resp_setor
        cmd.Parameters.Add("@cargo_resp", SqlDbType.VarChar, 150).Value = cargo_resp
        cmd.Parameters.Add("@resp_juridico", SqlDbType.VarChar, 150).Value = resp_juridico
        cmd.Parameters.Add("@docto_juridico", SqlDbType.VarChar, 50).Value = docto_juridico
        cmd.Parameters.Add("@resp_juridico1", SqlDbType.VarChar, 150).Value = resp_juridico1
        cmd.Parameters.Add("@docto_juridico1", SqlDbType.VarChar, 50).Value = docto_juridico1
        cmd.Parameters.Add("@ibge", SqlDbType.VarChar, 7).Value = ibge
        cmd.Parameters.Add("@praca_protesto", SqlDbType.VarChar, 20).Value = praca_protesto
        cmd.Parameters.Add("@codigo_bp", SqlDbType.VarChar, 3).Value = codigo_bp
        ' The bytes from the picture box are stored in the image column. An empty array stores
        ' empty data, not NULL.
        cmd.Parameters.Add("@brasao", SqlDbType.Image).Value = arBrasao
        cmd.Parameters.Add("@ibge_comarca", SqlDbType.VarChar, 7).Value = ibge_comarca
        cmd.Parameters.Add("@url_protesto", SqlDbType.VarChar, 250).Value = url_protesto
        cmd.Parameters.Add("@usuario_protesto", SqlDbType.VarChar, 50).Value = usuario_protesto
        cmd.Parameters.Add("@senha_protesto", SqlDbType.VarChar, 50).Value = senha_protesto
        ' The count query closed conn, so it is reopened here for the write.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub


    '***********************************************************************************************************
    '**                                  VARRE A TABELA COM SELECT * FROM TABELA ONDE
    '***********************************************************************************************************
    Sub Carregar(ByVal exercicio_corrente As Integer)
        ' limpar runs first, so fields of a previous record never stay on screen, and the old
        ' picture is disposed before a new one is loaded.
        limpar()

        Dim ds As New DataSet()
        Dim comando As String = "Select * from tb_empresa where exercicio_corrente = @exercicio_corrente"

        Dim da As New SqlDataAdapter(comando, conn)
        da.SelectCommand.Parameters.Add("@exercicio_corrente", SqlDbType.Int).Value = exercicio_corrente
        da.Fill(ds)
        ' Only the first row returned for this exercise is shown. If no row exists, Rows(0)
        ' throws, and the error goes to the caller, for example to a Move method's Catch.
        Dim dr As DataRow = ds.Tables(0).Rows(0)

        FrmEmpresa.TxtCodigo.Text = dr("codigo").ToString()
        FrmEmpresa.TxtNome.Text = dr("nome").ToString()
        FrmEmpresa.CmbRua.Text = dr("endereco").ToString()
        FrmEmpresa.TxtNumero.Text = dr("numero").ToString()
        FrmEmpresa.TxtComplemento.Text = dr("complemento").ToString()
        FrmEmpresa.TxtBairro.Text = dr("bairro").ToString()
        ' The uf and cidade columns are checked for NULL because a NULL would otherwise set
        ' SelectedValue to 0. Setting SelectedValue only selects an entry when that ID is in the
        ' list currently bound to the combo.
        If Not IsDBNull(dr("uf")) Then
            FrmEmpresa.CmbUf.SelectedValue = CInt(Val(dr("uf").ToString()))
        End If
        If Not IsDBNull(dr("cidade")) Then
            FrmEmpresa.CmbCidade.SelectedValue = CInt(Val(dr("cidade").ToString()))
        End If
        FrmEmpresa.TxtCep.Text = dr("cep").ToString()
        FrmEmpresa.TxtTelefones.Text = dr("telefones").ToString()
        FrmEmpresa.TxtCnpj.Text = dr("cnpj").ToString()
        FrmEmpresa.TxtInscricao.Text = dr("inscricao").ToString()
        FrmEmpresa.TxtExercicio_Corrente.Text = dr("exercicio_corrente").ToString()
        FrmEmpresa.TxtPrefeito.Text = dr("prefeito").ToString()
        FrmEmpresa.TxtDocto_Prefeito.Text = dr("Docto_Prefeito").ToString()
        FrmEmpresa.TxtVice_Prefeito.Text = dr("Vice_Prefeito").ToString()
        FrmEmpresa.TxtDocto_Vice.Text = dr("Docto_Vice").ToString()
        FrmEmpresa.TxtResp_Setor.Text = dr("resp_setor").ToString()
        FrmEmpresa.TxtCargo_Resp.Text = dr("Cargo_Resp").ToString()
        FrmEmpresa.TxtResp_Juridico.Text = dr("resp_juridico").ToString()
        FrmEmpresa.TxtDocto_Juridico.Text = dr("docto_juridico").ToString()
        FrmEmpresa.TxtResp_Juridico1.Text = dr("resp_juridico1").ToString()
        FrmEmpresa.TxtDocto_Juridico1.Text = dr("docto_juridico1").ToString()
        FrmEmpresa.TxtIBGE.Text = dr("ibge").ToString()
        FrmEmpresa.TxtPraca_Protesto.Text = dr("praca_protesto").ToString()
        FrmEmpresa.TxtCodigoBP.Text = dr("codigo_bp").ToString()
        FrmEmpresa.TxtIbge_Comarca.Text = dr("Ibge_Comarca").ToString()
        FrmEmpresa.TxtURLProtesto.Text = dr("url_protesto").ToString()
        FrmEmpresa.TxtUsuarioProtesto.Text = dr("usuario_protesto").ToString()
        FrmEmpresa.TxtSenhaProtesto.Text = dr("senha_protesto").ToString()


        ' A NULL coat of arms or an empty byte array leaves the picture empty.
        If IsDBNull(dr("brasao")) OrElse CType(dr("brasao"), Byte()).Length = 0 Then
            FrmEmpresa.PBrasao.Image = Nothing
        Else
            ' The stream is not disposed, because an image built with Image.FromStream needs its
            ' source stream to stay open for as long as the image is used.
            Dim ms As New System.IO.MemoryStream(CType(dr("brasao"), Byte()))
            Dim bild As System.Drawing.Image

            bild = System.Drawing.Image.FromStream(ms)
            ' StretchImage fits the stored picture to the box, whatever its original size.
            FrmEmpresa.PBrasao.SizeMode = PictureBoxSizeMode.StretchImage
            FrmEmpresa.PBrasao.Image = bild
        End If
    End Sub

    '***********************************************************************************************************
    '**                                  LIMPA OS CAMPOS DA TELA
    '***********************************************************************************************************
    Sub limpar()
        ' Empties every text field that Carregar fills, so loading and clearing cover the same set
        ' of controls.
        FrmEmpresa.TxtCodigo.Text = ""
        FrmEmpresa.TxtNome.Text = ""
        FrmEmpresa.CmbRua.Text = ""
        FrmEmpresa.TxtNumero.Text = ""
        FrmEmpresa.TxtComplemento.Text = ""
        FrmEmpresa.TxtBairro.Text = ""
        ' SelectedIndex -1 leaves the state and city combos with nothing selected, while their
        ' bound lists stay in place.
        FrmEmpresa.CmbUf.SelectedIndex = -1
        FrmEmpresa.CmbCidade.SelectedIndex = -1
        FrmEmpresa.TxtCep.Text = ""
        FrmEmpresa.TxtTelefones.Text = ""
        FrmEmpresa.TxtCnpj.Text = ""
        FrmEmpresa.TxtInscricao.Text = ""
        FrmEmpresa.TxtExercicio_Corrente.Text = ""
        FrmEmpresa.TxtPrefeito.Text = ""
        FrmEmpresa.TxtDocto_Prefeito.Text = ""
        FrmEmpresa.TxtVice_Prefeito.Text = ""
        FrmEmpresa.TxtDocto_Vice.Text = ""
        FrmEmpresa.TxtResp_Setor.Text = ""
        FrmEmpresa.TxtCargo_Resp.Text = ""
        FrmEmpresa.TxtResp_Juridico.Text = ""
        FrmEmpresa.TxtDocto_Juridico.Text = ""
        FrmEmpresa.TxtResp_Juridico1.Text = ""
        FrmEmpresa.TxtDocto_Juridico1.Text = ""
        FrmEmpresa.TxtIBGE.Text = ""
        FrmEmpresa.TxtPraca_Protesto.Text = ""
        FrmEmpresa.TxtCodigoBP.Text = ""
        FrmEmpresa.TxtIbge_Comarca.Text = ""
        FrmEmpresa.TxtURLProtesto.Text = ""
        FrmEmpresa.TxtUsuarioProtesto.Text = ""
        FrmEmpresa.TxtSenhaProtesto.Text = ""
        ' The old picture is detached from the PictureBox before it is disposed, so the control
        ' never paints an image that has already been released.
        Dim oVariName As Bitmap = FrmEmpresa.PBrasao.Image
        FrmEmpresa.PBrasao.Image = Nothing
        If oVariName IsNot Nothing Then
            oVariName.Dispose()
            oVariName = Nothing
        End If
    End Sub


    '***********************************************************************************************************
    '**                                  ALIMENTA GRID COM CLASSE DbEmpresa
    '***********************************************************************************************************

    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        ' Fills the given grid with company rows: all of them when parametro is empty, otherwise a
        ' search by codigo or by part of the name, depending on parametro1.
        Try

            Dim ds As New DataSet()
            Dim sSql As String = ""
            If parametro = "" Then
                sSql = "SELECT exercicio_corrente,codigo,nome,endereco,numero,complemento,bairro,uf,cidade,cep,telefones,cnpj FROM tb_empresa ORDER BY codigo"
            Else
                ' parametro1 is a string converted to Boolean. For example "True" picks an exact
                ' match on codigo, and "False" picks a name search ordered by nome.
                If parametro1 Then
                    sSql = "SELECT exercicio_corrente,codigo,nome,endereco,numero,complemento,bairro,uf,cidade,cep,telefones,cnpj FROM tb_empresa WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sSql = "SELECT exercicio_corrente,codigo,nome,endereco,numero,complemento,bairro,uf,cidade,cep,telefones,cnpj FROM tb_empresa WHERE nome LIKE @nome ORDER BY nome"
                End If
            End If

            Dim cmd As New SqlCommand(sSql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 = True Then
                        ' The text in parametro is sent as an Int value. A non-numeric code fails
                        ' when the command runs, and the inner Catch shows that failure as a
                        ' message.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        ' The term is wrapped in % wildcards. For example, "Silva" becomes
                        ' "%Silva%" and matches any name that contains it.
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If

                End If
                Dim da As New SqlDataAdapter(cmd)
                ' Constraints are switched off so Fill does not reject rows over key or uniqueness
                ' rules on the resulting table.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex_bd As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex_bd.Message())
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs on success and on failure alike: conn is closed and the command is released
                ' before the grid is bound.
                conn.Close()
                cmd.Dispose()
            End Try

            ' If Fill failed, the DataSet has no table, so ds.Tables(0) throws. The outer Catch
            ' swallows that, and the grid keeps its previous content.
            grid.DataSource = ds
            ' The DataTable's ToString gives its table name, which is how the grid picks the
            ' filled table out of the DataSet.
            grid.DataMember = ds.Tables(0).ToString
            ' Widths follow the SELECT order: exercicio_corrente and codigo get 50 pixels each,
            ' and nome gets 300.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 300
        Catch ex As Exception
        End Try

    End Sub

End Class
