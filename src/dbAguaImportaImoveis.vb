Imports System.Data.SqlClient
''' <summary>
''' Copies ticked property-tax records into the water-connection register and fills the form's pick
''' lists from lookup tables. AlimentaGrid must run first: it binds the year's records to
''' FrmAguaImportaImoveis.GridContribuinte as a DataSet whose first column, selecao, starts ticked
''' on every row. marcartodos, ContarSelecao and importar all read that same DataSet back from the
''' grid's DataSource and work on Tables(0). importar walks the ticked rows, re-reads each full
''' record from tb_cadastro_iptu, takes a new register number from codigoautomatico, inserts into
''' tb_cadlig_agua and unticks the row. Every command opens conn only when it is closed and closes
''' it again afterwards.
''' </summary>
Public Class dbAguaImportaImoveis
    Sub AlimentaSetorAgua()
        Try
            ' The label column joins code and description, so code 3 with description "Centro"
            ' shows as "3 - Centro". CAST to varchar with no length keeps at most 30 characters of
            ' the description.
            Dim adp As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_setor_agua order by codigo", conn)
            Dim ds As New DataSet

            ' Fill opens and closes the connection itself when it finds it closed, so no explicit
            ' Open is needed here.
            adp.Fill(ds)
            ' The DefaultView is bound before DisplayMember and ValueMember are set, so
            ' SelectedValue returns codigo while the list shows the combined label.
            FrmAguaImportaImoveis.CmbCod_Setor.DataSource = ds.Tables(0).DefaultView
            FrmAguaImportaImoveis.CmbCod_Setor.DisplayMember = "coluna12"
            FrmAguaImportaImoveis.CmbCod_Setor.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox("Erro ao carregar os setores")
        End Try
    End Sub

    Sub AlimentaIsencao()
        Try
            ' Only exemption types with codigo_sistema = 1 are listed.
            Dim adp As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 1 order by codigo", conn)
            Dim ds As New DataSet

            adp.Fill(ds)
            FrmAguaImportaImoveis.CmbCodigo_Isencao.DataSource = ds.Tables(0).DefaultView
            FrmAguaImportaImoveis.CmbCodigo_Isencao.DisplayMember = "coluna12"
            FrmAguaImportaImoveis.CmbCodigo_Isencao.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox("Erro ao carregar as isenções")
        End Try
    End Sub

    Sub AlimentaCodigo_Cobranca()
        Try
            ' The list is limited to the current exercicio. GROUP BY folds repeated rows into one
            ' entry for each distinct code and description pair.
            Dim adp As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_cobranca_agua where exercicio = " & WkExercicio & " group by codigo,descricao order by codigo", conn)
            Dim ds As New DataSet

            adp.Fill(ds)
            FrmAguaImportaImoveis.CmbCodigo_Cobranca.DataSource = ds.Tables(0).DefaultView
            FrmAguaImportaImoveis.CmbCodigo_Cobranca.DisplayMember = "coluna12"
            FrmAguaImportaImoveis.CmbCodigo_Cobranca.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox("Erro ao carregar os códigos de cobrança")
        End Try
    End Sub


    ''' <summary>
    ''' This loader takes the target combo as a parameter instead of using the form directly. Like
    ''' the other loaders, it tells the user when it fails.
    ''' </summary>
    Public Sub AlimentaCategoria(categoria As ComboBox)
        Try

            ' Here descricao is concatenated without a CAST, so its full length is kept. The alias
            ' reuses the name descricao, which is why DisplayMember below is "descricao".
            Dim adp As New SqlDataAdapter("SELECT codigo, CAST(codigo AS varchar) + ' - ' + descricao AS descricao FROM tb_agua_categoria ORDER BY codigo", conn)
            Dim ds As New DataTable()
            adp.Fill(ds)
            categoria.DataSource = ds.DefaultView
            categoria.DisplayMember = "descricao"
            categoria.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox("Erro ao carregar as categorias")
        End Try
    End Sub

    ''' <summary>
    ''' Sets selecao on every row of the grid's DataSet to opcao. It expects the DataSource to be
    ''' the DataSet bound by AlimentaGrid.
    ''' </summary>
    Sub marcartodos(ByVal opcao As Boolean)

        Dim ds As New DataSet
        ds = FrmAguaImportaImoveis.GridContribuinte.DataSource
        For Each row As DataRow In ds.Tables(0).Rows
            If opcao = True Then
                row("selecao") = True
            Else
                row("selecao") = False
            End If
        Next
        ds = Nothing

    End Sub

    ''' <summary>
    ''' Counts the rows whose selecao is true. For example, 5 loaded rows with 3 ticked return 3.
    ''' With no As clause, the Integer is returned as Object.
    ''' </summary>
    Function ContarSelecao()
        Dim ds As New DataSet
        Dim contador As Integer = 0
        ds = FrmAguaImportaImoveis.GridContribuinte.DataSource
        For Each row As DataRow In ds.Tables(0).Rows
            If row("selecao") = True Then
                contador = contador + 1
            End If
        Next
        ds = Nothing
        Return contador
    End Function

    ''' <summary>
    ''' Loads the year's property records into the grid. An empty filter string leaves that
    ''' condition out. With cadastro_ini "100" and cadastro_fin "", only cadastro &gt;= 100 is
    ''' applied.
    ''' </summary>
    Sub AlimentaGrid(grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView, cadastro_ini As String, cadastro_fin As String, loteamento As String, contribuinte As String)

        Try

            Dim ds As New DataSet
            Dim wsql As String

            ' convert(bit,1) makes selecao a boolean column that is true for every row, so every
            ' listed property starts ticked. The inner joins drop any record without a matching
            ' street or taxpayer.
            wsql = "SELECT convert(bit,1) as selecao,dbo.tb_cadastro_iptu.cadastro, dbo.tb_contribuinte.codigo, dbo.tb_contribuinte.nome AS contribuinte, dbo.tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome AS logradouro, dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.bairro, dbo.tb_cadastro_iptu.loteamento, dbo.tb_cadastro_iptu.quadra, dbo.tb_cadastro_iptu.lote_inscricao FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo WHERE exercicio = " & WkExercicio

            If cadastro_ini <> "" Then
                wsql = wsql & " and dbo.tb_cadastro_iptu.cadastro >= @cadastro_ini"

            End If
            If cadastro_fin <> "" Then
                wsql = wsql & " and dbo.tb_cadastro_iptu.cadastro <= @cadastro_fin"

            End If

            If loteamento <> "" Then
                ' This is a substring match, so "Jardim" also finds "Parque Jardim Sul".
                wsql = wsql & " and dbo.tb_cadastro_iptu.loteamento LIKE '%' + @loteamento + '%'"

            End If
            If contribuinte <> "" Then
                wsql = wsql & " and dbo.tb_cadastro_iptu.contribuinte = @contribuinte"

            End If

            wsql = wsql & " ORDER BY cadastro"
            ' Each parameter is added under the same condition as its clause, so every placeholder
            ' in wsql has a value and no unused parameter is sent.
            Dim command As New SqlCommand(wsql, conn)
            If cadastro_ini <> "" Then command.Parameters.AddWithValue("@cadastro_ini", cadastro_ini)
            If cadastro_fin <> "" Then command.Parameters.AddWithValue("@cadastro_fin", cadastro_fin)
            If loteamento <> "" Then command.Parameters.AddWithValue("@loteamento", loteamento)
            If contribuinte <> "" Then command.Parameters.AddWithValue("@contribuinte", contribuinte)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim oleCmd As New SqlDataAdapter(command)
                ' Constraints are switched off so the joined result fills without key checks.
                ds.EnforceConstraints = False
                oleCmd.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch z As Exception
                MsgBox(z.Message)
            Finally
                ' The Finally block closes the connection and disposes the command whether the
                ' fill succeeded or not.
                conn.Close()
                command.Dispose()
            End Try
            grid.DataSource = ds
            ' DataTable.ToString returns the table name, which Fill sets to "Table" by default.
            ' This ties the grid to that first table.
            grid.DataMember = ds.Tables(0).ToString


            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus

            'define cabecalhos
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Columns are addressed by position, so this list must follow the SELECT order: 0
            ' selecao, 1 cadastro, 2 codigo, 3 contribuinte, and so on up to 10 lote_inscricao.
            ' Reordering the SELECT would mislabel the columns. Column 0 is the only editable one,
            ' which lets the user tick rows without changing the data.
            grid1.Columns(0).Caption = "S"
            grid1.Columns(0).Width = 10
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = True

            grid1.Columns(1).Caption = "Cadastro"
            grid1.Columns(1).Width = 60
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Contribuinte"
            grid1.Columns(2).Width = 60
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Nome"
            grid1.Columns(3).Width = 120
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Logradouro"
            grid1.Columns(4).Width = 60
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Descrição"
            grid1.Columns(5).Width = 120
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Numero"
            grid1.Columns(6).Width = 60
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Bairro"
            grid1.Columns(7).Width = 80
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            grid1.Columns(8).Caption = "Loteamento"
            grid1.Columns(8).Width = 80
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

            grid1.Columns(9).Caption = "Quadra"
            grid1.Columns(9).Width = 60
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

            grid1.Columns(10).Caption = "Lote"
            grid1.Columns(10).Width = 60
            grid1.Columns(10).Visible = True
            grid1.Columns(10).OptionsColumn.AllowEdit = False
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the taxpayer's name, or "" when the name is null. A missing code also yields "",
    ''' because Rows(0) throws and the Catch returns "".
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal codigo As Integer)
        Try
            Dim nome As String = ""
            Dim adp As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            Dim ds As New DataSet
            adp.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
            adp.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then
                nome = row("nome").ToString
            End If
            Return nome

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the next register number, which is max(cadastro) + 1. For example, a highest number
    ''' of 457 gives 458. It returns 1 when the table is empty and 0 when a query fails.
    ''' </summary>
    Function codigoautomatico()
        Try

            Dim clibcod As Integer
            Dim cmd As New SqlCommand("", conn)
            Dim retorno As Integer
            cmd.CommandText = "Select count(*) from tb_cadlig_agua"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The count is checked first because max over an empty table returns NULL, which
            ' cannot be incremented.
            retorno = cmd.ExecuteScalar
            conn.Close()

            If retorno > 0 Then
                cmd.CommandText = "Select max(cadastro) from tb_cadlig_agua"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                clibcod = cmd.ExecuteScalar + 1
                conn.Close()
                Return clibcod

            Else
                Return 1

            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns "" when every ticked row has been inserted, or "Erro" at the first failure. Rows
    ''' inserted before that failure stay in the register and are already unticked. Running it again
    ''' therefore only processes the rows that are still ticked.
    ''' </summary>
    Function importar(setor As String, esgoto As String, categoria As String, situacao As String, isencao As String, codigo_cobranca As String)
        Try
            Dim ds As New DataSet
            Dim cadastro As Double = 0
            ds = FrmAguaImportaImoveis.GridContribuinte.DataSource

            For Each row As DataRow In ds.Tables(0).Rows
                If row("selecao") = True Then

                    Dim sql As New SqlCommand("", conn)
                    ' This is the tax record's number. It is used to re-read the full record and
                    ' is written only into observacoes. The water register gets its own number
                    ' from codigoautomatico.
                    cadastro = row("cadastro")

                    Dim dsimovel As New DataSet
                    Dim adpimovel As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = " & WkExercicio & " and cadastro = @cadastro", conn)
                    adpimovel.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                    adpimovel.Fill(dsimovel)
                    ' This relies on the record existing for the current exercicio. If it does
                    ' not, Rows(0) throws and the whole import returns "Erro".
                    Dim rowimovel As DataRow = dsimovel.Tables(0).Rows(0)

                    sql.CommandText = "INSERT INTO tb_cadlig_agua(cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_Cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario) VALUES (@cadastro,@contribuinte,@compromissario,@cod_logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@categoria,@esgoto,@situacao,@quadra,@lote,@cod_setor,@debito_automatico,@id_banco,@numero_conta,@endereco_entrega,@numero_entrega,@bairro_entrega,@complemento_entrega,@uf_entrega,@cidade_entrega,@cep_entrega,@vencimento_opc,@codigo_isencao,@data_instalacao_hidrometro,@razao,@rota,@sequencia,@codigo_cobranca,@data_Cadastro,@sequencia_entrega,@observacoes,@agencia_debito,@economias,@cod_compromissario)"

                    ' codigoautomatico runs for each row after the previous insert has finished,
                    ' so consecutive imports get consecutive numbers such as 458 and then 459. It
                    ' closes conn, which the code reopens before ExecuteNonQuery.
                    sql.Parameters.Add("@cadastro", SqlDbType.Int).Value = codigoautomatico()
                    ' Values from the record are passed as strings to Int parameters, and
                    ' SqlClient converts them when the command executes.
                    sql.Parameters.Add("@contribuinte", SqlDbType.Int).Value = rowimovel("contribuinte").ToString
                    sql.Parameters.Add("@compromissario", SqlDbType.VarChar, 150).Value = rowimovel("compromissario").ToString
                    sql.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = rowimovel("codigo_logradouro").ToString
                    sql.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = rowimovel("numero").ToString
                    sql.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = rowimovel("bairro").ToString
                    ' The register's complemento column receives the record's loteamento value.
                    sql.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = rowimovel("loteamento").ToString
                    sql.Parameters.Add("@cidade", SqlDbType.Int).Value = rowimovel("cidade").ToString
                    sql.Parameters.Add("@uf", SqlDbType.Int).Value = rowimovel("uf").ToString
                    sql.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = rowimovel("cep").ToString
                    sql.Parameters.Add("@categoria", SqlDbType.VarChar, 50).Value = categoria
                    sql.Parameters.Add("@esgoto", SqlDbType.VarChar, 50).Value = esgoto
                    sql.Parameters.Add("@situacao", SqlDbType.VarChar, 50).Value = situacao
                    sql.Parameters.Add("@quadra", SqlDbType.VarChar, 30).Value = rowimovel("quadra").ToString
                    sql.Parameters.Add("@lote", SqlDbType.VarChar, 30).Value = rowimovel("lote_inscricao").ToString
                    ' setor and isencao come straight from the form. Unlike codigo_cobranca, they
                    ' are not checked for an empty value.
                    sql.Parameters.Add("@cod_setor", SqlDbType.Int).Value = setor
                    sql.Parameters.Add("@debito_automatico", SqlDbType.VarChar, 3).Value = "Não"
                    sql.Parameters.Add("@id_banco", SqlDbType.VarChar, 3).Value = ""
                    sql.Parameters.Add("@numero_conta", SqlDbType.VarChar, 30).Value = ""
                    sql.Parameters.Add("@endereco_entrega", SqlDbType.VarChar, 200).Value = rowimovel("endereco_entrega").ToString
                    sql.Parameters.Add("@numero_entrega", SqlDbType.VarChar, 10).Value = rowimovel("numero_entrega").ToString
                    sql.Parameters.Add("@bairro_entrega", SqlDbType.VarChar, 200).Value = rowimovel("bairro_entrega").ToString
                    sql.Parameters.Add("@complemento_entrega", SqlDbType.VarChar, 200).Value = rowimovel("complemento_entrega").ToString
                    ' A null delivery state becomes SQL NULL. A non-null value is passed as text
                    ' for integer conversion. The same pattern is used for cidade_entrega and
                    ' codigocompromissario.
                    If IsDBNull(rowimovel("uf_entrega")) Then
                        sql.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sql.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = rowimovel("uf_entrega").ToString
                    End If

                    If IsDBNull(rowimovel("cidade_entrega")) Then
                        sql.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sql.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = rowimovel("cidade_entrega").ToString
                    End If
                    sql.Parameters.Add("@cep_entrega", SqlDbType.VarChar, 9).Value = rowimovel("cep_entrega").ToString

                    ' The meter, route and sequence fields start out null for every imported
                    ' connection.
                    sql.Parameters.Add("@vencimento_opc", SqlDbType.Int).Value = DBNull.Value
                    sql.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = isencao
                    sql.Parameters.Add("@data_instalacao_hidrometro", SqlDbType.Date).Value = DBNull.Value
                    sql.Parameters.Add("@razao", SqlDbType.Int).Value = DBNull.Value
                    sql.Parameters.Add("@rota", SqlDbType.Int).Value = DBNull.Value
                    sql.Parameters.Add("@sequencia", SqlDbType.Int).Value = DBNull.Value
                    ' An empty billing code is stored as NULL instead of being converted to an
                    ' integer.
                    If codigo_cobranca = "" Then
                        sql.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = DBNull.Value

                    Else
                        sql.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = codigo_cobranca

                    End If

                    sql.Parameters.Add("@data_cadastro", SqlDbType.Date).Value = Date.Now
                    sql.Parameters.Add("@sequencia_entrega", SqlDbType.Int).Value = DBNull.Value
                    ' The source tax number is recorded here, so each imported connection can be
                    ' traced back to its tax record.
                    sql.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = "importado do cadastro de iptu: " & cadastro
                    sql.Parameters.Add("@agencia_debito", SqlDbType.VarChar, 4).Value = ""
                    sql.Parameters.Add("@economias", SqlDbType.Int).Value = DBNull.Value

                    If IsDBNull(rowimovel("codigocompromissario")) Then
                        sql.Parameters.Add("@cod_compromissario", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sql.Parameters.Add("@cod_compromissario", SqlDbType.Int).Value = rowimovel("codigocompromissario").ToString
                    End If

                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    sql.ExecuteNonQuery()
                    conn.Close()
                    sql = Nothing
                    ' The row is unticked only after its insert succeeds, so a later run never
                    ' inserts the same property twice. DoEvents lets the grid repaint between
                    ' rows.
                    row("selecao") = False
                    My.Application.DoEvents()
                End If

            Next
            ds = Nothing
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

End Class
