' Fills combo boxes on the form FrmAguaImportaImoveis with lookup lists, loads property records
' for the current exercise wkexercicio into a grid with a tick column, and copies each ticked
' property into tb_cadlig_agua as a new water connection record. Every query runs on the shared
' connection conn. AlimentaGrid must run first, because marcartodos, ContarSelecao and importar
' all read the DataSet it binds as the grid's DataSource. importar calls codigoautomatico once per
' ticked row to number the new record. It unticks each row after inserting it, so ticks show what
' is still waiting to be imported.
Imports System.Data.OleDb

Public Class dbAguaImportaImoveis

    Public Sub AlimentaSetorAgua()

        Try

            ' The display column joins code and description. For example, code 3 with description
            ' "Centro" shows as "3 - Centro", while ValueMember keeps the bare code, so
            ' SelectedValue returns only the number. On any error the user gets a message and the
            ' combo stays as it was.
            Dim comando As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 " & _
                                                        "FROM tb_setor_agua order by codigo", conn)
            Dim Tabela As New DataSet
            comando.Fill(Tabela)

            ' The form is reached through its default instance, so the form instance being shown
            ' must be that default for the binding to show up.
            FrmAguaImportaImoveis.CmbCod_Setor.DataSource = Tabela.Tables(0).DefaultView
            FrmAguaImportaImoveis.CmbCod_Setor.DisplayMember = "coluna12"
            FrmAguaImportaImoveis.CmbCod_Setor.ValueMember = "codigo"

        Catch ex As Exception

            MsgBox("Erro ao carregar os setores")

        End Try

    End Sub

    Public Sub AlimentaIsencao()

        Try

            ' Only exemption types with codigo_sistema 1 are listed. The display format is the
            ' same "code - description" as the sector list.
            Dim comando As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 " & _
                                                        "FROM tb_tipoisencao where codigo_sistema = 1 order by codigo", conn)
            Dim Tabela As New DataSet
            comando.Fill(Tabela)

            FrmAguaImportaImoveis.CmbCodigo_Isencao.DataSource = Tabela.Tables(0).DefaultView
            FrmAguaImportaImoveis.CmbCodigo_Isencao.DisplayMember = "coluna12"
            FrmAguaImportaImoveis.CmbCodigo_Isencao.ValueMember = "codigo"

        Catch ex As Exception

            MsgBox("Erro ao carregar as isenções")

        End Try

    End Sub
    Public Sub AlimentaCodigo_Cobranca()

        Try

            ' Billing codes are limited to the current exercise. GROUP BY collapses repeated
            ' code/description pairs, so each code appears once even if the table holds several
            ' rows for it.
            Dim comando As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 " & _
                                                        "FROM tb_cobranca_agua where exercicio = " & wkexercicio & _
                                                        " group by codigo,descricao order by codigo", conn)
            Dim Tabela As New DataSet
            comando.Fill(Tabela)

            FrmAguaImportaImoveis.CmbCodigo_Cobranca.DataSource = Tabela.Tables(0).DefaultView
            FrmAguaImportaImoveis.CmbCodigo_Cobranca.DisplayMember = "coluna12"
            FrmAguaImportaImoveis.CmbCodigo_Cobranca.ValueMember = "codigo"

        Catch ex As Exception

            MsgBox("Erro ao carregar os códigos de cobrança")

        End Try

    End Sub

    Public Sub AlimentaCategoria(ByVal categoria As ComboBox)


        Try
            ' Unlike the other loaders, this fills the combo passed in. It shows a message when
            ' loading fails.
            Dim comando As New SqlClient.SqlDataAdapter("SELECT codigo, " & _
                                                        "CAST(codigo AS varchar) + ' - ' + descricao AS descricao " & _
                                                        "FROM tb_agua_categoria " & _
                                                        "ORDER BY codigo", conn)
            ' Fills a bare DataTable rather than a DataSet. The computed column reuses the name
            ' descricao, so DisplayMember points at the "code - description" text.
            Dim Tabela As New DataTable
            comando.Fill(Tabela)


            categoria.DataSource = Tabela.DefaultView
            categoria.DisplayMember = "descricao"
            categoria.ValueMember = "codigo"


        Catch ex As Exception

            MsgBox("Erro ao carregar as categorias")

        End Try

    End Sub

    ''' <summary>
    ''' Sets the tick column selecao on every row of the grid's DataSet to opcao. The grid must
    ''' already be bound to a DataSet by AlimentaGrid. Because rows are changed in place, the grid
    ''' shows the new ticks without rebinding.
    ''' </summary>
    Public Sub marcartodos(ByVal opcao As Boolean)

        Dim Tabela As New DataSet
        Tabela = FrmAguaImportaImoveis.GridContribuinte.DataSource

        For Each linha As DataRow In Tabela.Tables(0).Rows

            If opcao = True Then
                linha.Item("selecao") = True
            Else
                linha.Item("selecao") = False
            End If

        Next

        ' Only drops the local reference; the grid keeps its DataSet.
        Tabela = Nothing

    End Sub
    ''' <summary>
    ''' Counts rows whose selecao is True. For example, after marcartodos(False) and two manual
    ''' ticks it returns 2. With no As clause the Integer is returned as Object.
    ''' </summary>
    Public Function ContarSelecao()

        Dim Tabela As New DataSet
        Dim contador As Integer = 0

        Tabela = FrmAguaImportaImoveis.GridContribuinte.DataSource

        For Each linha As DataRow In Tabela.Tables(0).Rows

            If linha.Item("selecao") = True Then
                contador = contador + 1
            End If

        Next

        Tabela = Nothing

        Return contador

    End Function


    ''' <summary>
    ''' Builds the property query for the current exercise and adds a filter only for each argument
    ''' that is not empty. The parameters are added under the same conditions, so every placeholder
    ''' in the SQL has exactly one value. The result is bound to grid, and the columns of grid1 are
    ''' then formatted by position.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, _
                            ByVal cadastro_ini As String, ByVal cadastro_fin As String, ByVal loteamento As String, _
                            ByVal contribuinte As String)

        Try

            Dim objetotabela As New DataSet
            Dim sql As String
            ' selecao is returned as bit 1, so every loaded row starts ticked and importar would
            ' take all of them unless the user unticks some.
            sql = "SELECT convert(bit,1) as selecao,dbo.tb_cadastro_iptu.cadastro, dbo.tb_contribuinte.codigo, dbo.tb_contribuinte.nome AS contribuinte, " & _
                              "dbo.tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome AS logradouro, dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.bairro, " & _
                              "dbo.tb_cadastro_iptu.loteamento, dbo.tb_cadastro_iptu.quadra, dbo.tb_cadastro_iptu.lote_inscricao " & _
                              "FROM dbo.tb_cadastro_iptu INNER JOIN " & _
                              "dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo INNER JOIN " & _
                              "dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo " & _
                              "WHERE exercicio = " & wkexercicio

            ' Filter example: cadastro_ini "100" and cadastro_fin "" adds only "cadastro >=
            ' @cadastro_ini", giving an open-ended range upward.
            If cadastro_ini <> "" Then
                sql = sql & " and dbo.tb_cadastro_iptu.cadastro >= @cadastro_ini"
            End If

            If cadastro_fin <> "" Then
                sql = sql & " and dbo.tb_cadastro_iptu.cadastro <= @cadastro_fin"
            End If

            If loteamento <> "" Then
                ' The wildcards are joined on the server around the parameter, so loteamento
                ' "Jardim" matches any subdivision containing that text.
                sql = sql & " and dbo.tb_cadastro_iptu.loteamento LIKE '%' + @loteamento + '%'"
            End If

            If contribuinte <> "" Then
                sql = sql & " and dbo.tb_cadastro_iptu.contribuinte = @contribuinte"
            End If

            sql = sql & " ORDER BY cadastro"

            Dim comando As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)

            If cadastro_ini <> "" Then
                comando.Parameters.AddWithValue("@cadastro_ini", cadastro_ini)
            End If

            If cadastro_fin <> "" Then
                comando.Parameters.AddWithValue("@cadastro_fin", cadastro_fin)
            End If

            If loteamento <> "" Then
                comando.Parameters.AddWithValue("@loteamento", loteamento)
            End If

            If contribuinte <> "" Then
                comando.Parameters.AddWithValue("@contribuinte", contribuinte)
            End If

            Try

                ' The connection is opened only if it is closed, and the Finally below always
                ' closes it and disposes the command, even after a failed Fill.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim dataadapter As New System.Data.SqlClient.SqlDataAdapter(comando)
                ' Constraint checking is turned off so Fill does not reject the joined rows.
                objetotabela.EnforceConstraints = False

                dataadapter.Fill(objetotabela)

            Catch rowex As OleDbException

                Throw New Exception("Erro BD : " & rowex.Message)

            Catch ef As Exception

                ' Other fill errors are shown to the user, and execution then continues to the
                ' binding below with whatever the DataSet holds.
                MsgBox(ef.Message)

            Finally

                conn.Close() : comando.Dispose()

            End Try


            ' DataMember is set to the name of the first table so the grid shows that table rather
            ' than the DataSet as a whole.
            grid.DataSource = objetotabela
            grid.DataMember = objetotabela.Tables(0).ToString

            ' Filters left from an earlier load are cleared so the new rows are not hidden.
            grid1.ClearColumnsFilter()

            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Column indexes follow the SELECT order: 0 selecao, 1 cadastro, 2 contributor code, 3
            ' name, 4 street code, 5 street name, 6 number, 7 neighbourhood, 8 subdivision, 9
            ' block, 10 lot. Adding or reordering fields in the query shifts these captions. Only
            ' column 0 is editable, so the tick box is the only thing the user can change.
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
    ''' Returns the contributor's name, or "" if the name is NULL. Because Rows(0) throws when no
    ''' row matches, an unknown code also ends in the Catch and returns "".
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal codigo As Integer)

        Try

            Dim nome As String = ""
            Dim Tabela As New DataSet

            Dim comando As New SqlClient.SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            comando.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo

            comando.Fill(Tabela)

            Dim ln As DataRow = Tabela.Tables(0).Rows(0)

            If Not IsDBNull(ln.Item("nome")) Then
                nome = ln.Item("nome").ToString
            End If

            Return nome

        Catch ex As Exception

            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Works out the next cadastro for tb_cadlig_agua. An empty table gives 1; otherwise the result
    ''' is the current maximum plus one, so a maximum of 250 gives 251. Any failure returns 0. The
    ''' connection is closed after each query.
    ''' </summary>
    Public Function codigoautomatico()

        Try

            Dim codigo As Integer
            Dim tmr_cmm As New SqlClient.SqlCommand("", conn)

            tmr_cmm.CommandText = "Select count(*) from tb_cadlig_agua"
            tmr_cmm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim rege As Integer = CInt(tmr_cmm.ExecuteScalar())
            conn.Close()

            ' The count is checked first because MAX on an empty table returns NULL, which the +1
            ' below would not turn into a number.
            If rege > 0 Then

                tmr_cmm.CommandText = "Select max(cadastro) from tb_cadlig_agua"
                tmr_cmm.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                codigo = CInt(tmr_cmm.ExecuteScalar() + 1)
                conn.Close()

                codigoautomatico = codigo

            Else

                codigoautomatico = 1

            End If

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Inserts one tb_cadlig_agua record for each ticked grid row. It rereads the full
    ''' tb_cadastro_iptu row for that cadastro and exercise, and combines it with the values the
    ''' user picked on the form. It returns "" on success and "Erro" on any exception. An exception
    ''' stops the loop: rows already inserted stay inserted and unticked, and the rest stay ticked.
    ''' </summary>
    Public Function importar(ByVal setor As String, ByVal esgoto As String, ByVal categoria As String, ByVal situacao As String, ByVal isencao As String, ByVal codigo_cobranca As String)

        Try

            Dim Tabela As New DataSet
            Dim codigo As Double = 0

            Tabela = FrmAguaImportaImoveis.GridContribuinte.DataSource

            For Each ln As DataRow In Tabela.Tables(0).Rows

                If ln.Item("selecao") = True Then

                    Dim insere As New SqlClient.SqlCommand("", conn)
                    ' codigo holds the property's IPTU cadastro. It is used only to find the
                    ' source row and is written into observacoes; the new record gets its own
                    ' number.
                    codigo = ln.Item("cadastro")

                    Dim Tabelaf As New DataSet
                    Dim comandof As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = " & wkexercicio & " and cadastro = @cadastro", conn)
                    comandof.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = codigo

                    comandof.Fill(Tabelaf)

                    ' Rows(0) throws if the property has no row for the current exercise, which
                    ' ends the whole import through the Catch.
                    Dim lnf As DataRow = Tabelaf.Tables(0).Rows(0)

                    insere.CommandText = "INSERT INTO tb_cadlig_agua(cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_Cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario) " & _
                                         "VALUES (@cadastro,@contribuinte,@compromissario,@cod_logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@categoria,@esgoto,@situacao,@quadra,@lote,@cod_setor,@debito_automatico,@id_banco,@numero_conta,@endereco_entrega,@numero_entrega,@bairro_entrega,@complemento_entrega,@uf_entrega,@cidade_entrega,@cep_entrega,@vencimento_opc,@codigo_isencao,@data_instalacao_hidrometro,@razao,@rota,@sequencia,@codigo_cobranca,@data_Cadastro,@sequencia_entrega,@observacoes,@agencia_debito,@economias,@cod_compromissario)"

                    ' The new record's number comes from codigoautomatico, which is called again
                    ' for each row. Because each insert is committed before the next call,
                    ' consecutive rows get consecutive numbers.
                    insere.Parameters.Add("@cadastro", SqlDbType.Int).Value = codigoautomatico()
                    insere.Parameters.Add("@contribuinte", SqlDbType.Int).Value = lnf.Item("contribuinte").ToString
                    insere.Parameters.Add("@compromissario", SqlDbType.VarChar, 150).Value = lnf.Item("compromissario").ToString
                    insere.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = lnf.Item("codigo_logradouro").ToString
                    insere.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = lnf.Item("numero").ToString
                    insere.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = lnf.Item("bairro").ToString
                    ' The water record's complemento takes the property's subdivision
                    ' (loteamento).
                    insere.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = lnf.Item("loteamento").ToString
                    insere.Parameters.Add("@cidade", SqlDbType.Int).Value = lnf.Item("cidade").ToString
                    insere.Parameters.Add("@uf", SqlDbType.Int).Value = lnf.Item("uf").ToString
                    insere.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = lnf.Item("cep").ToString
                    insere.Parameters.Add("@categoria", SqlDbType.VarChar, 50).Value = categoria
                    insere.Parameters.Add("@esgoto", SqlDbType.VarChar, 50).Value = esgoto
                    insere.Parameters.Add("@situacao", SqlDbType.VarChar, 50).Value = situacao
                    insere.Parameters.Add("@quadra", SqlDbType.VarChar, 30).Value = lnf.Item("quadra").ToString
                    insere.Parameters.Add("@lote", SqlDbType.VarChar, 30).Value = lnf.Item("lote_inscricao").ToString
                    ' Sector, category, sewage, situation and exemption are the same for every
                    ' imported row, because they come from the method's arguments.
                    insere.Parameters.Add("@cod_setor", SqlDbType.Int).Value = setor
                    ' Automatic debit is always set to "Não", with an empty bank and account;
                    ' these are set later per record if needed.
                    insere.Parameters.Add("@debito_automatico", SqlDbType.VarChar, 3).Value = "Não"
                    insere.Parameters.Add("@id_banco", SqlDbType.VarChar, 3).Value = ""
                    insere.Parameters.Add("@numero_conta", SqlDbType.VarChar, 30).Value = ""
                    insere.Parameters.Add("@endereco_entrega", SqlDbType.VarChar, 200).Value = lnf.Item("endereco_entrega").ToString
                    insere.Parameters.Add("@numero_entrega", SqlDbType.VarChar, 10).Value = lnf.Item("numero_entrega").ToString
                    insere.Parameters.Add("@bairro_entrega", SqlDbType.VarChar, 200).Value = lnf.Item("bairro_entrega").ToString
                    insere.Parameters.Add("@complemento_entrega", SqlDbType.VarChar, 200).Value = lnf.Item("complemento_entrega").ToString

                    ' Nullable integer columns are given DBNull explicitly. ToString on a NULL
                    ' gives "", which an Int parameter cannot convert when the command runs.
                    If IsDBNull(lnf.Item("uf_entrega")) Then
                        insere.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = DBNull.Value
                    Else
                        insere.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = lnf.Item("uf_entrega").ToString
                    End If
                    If IsDBNull(lnf.Item("cidade_entrega")) Then
                        insere.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = DBNull.Value
                    Else
                        insere.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = lnf.Item("cidade_entrega").ToString
                    End If
                    insere.Parameters.Add("@cep_entrega", SqlDbType.VarChar, 9).Value = lnf.Item("cep_entrega").ToString
                    insere.Parameters.Add("@vencimento_opc", SqlDbType.Int).Value = DBNull.Value
                    insere.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = isencao
                    insere.Parameters.Add("@data_instalacao_hidrometro", SqlDbType.Date).Value = DBNull.Value
                    insere.Parameters.Add("@razao", SqlDbType.Int).Value = DBNull.Value
                    insere.Parameters.Add("@rota", SqlDbType.Int).Value = DBNull.Value
                    insere.Parameters.Add("@sequencia", SqlDbType.Int).Value = DBNull.Value
                    ' An empty billing code from the form is stored as NULL instead of being
                    ' converted to an Int.
                    If codigo_cobranca = "" Then
                        insere.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = DBNull.Value
                    Else
                        insere.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = codigo_cobranca
                    End If
                    ' The parameter is typed Date, so only the day part of Date.Now is kept.
                    insere.Parameters.Add("@data_cadastro", SqlDbType.Date).Value = Date.Now
                    insere.Parameters.Add("@sequencia_entrega", SqlDbType.Int).Value = DBNull.Value
                    ' Records the source IPTU cadastro, for example "importado do cadastro de
                    ' iptu: 1520", so the water record can be traced back to the property.
                    insere.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = "importado do cadastro de iptu: " & codigo
                    insere.Parameters.Add("@agencia_debito", SqlDbType.VarChar, 4).Value = ""
                    insere.Parameters.Add("@economias", SqlDbType.Int).Value = DBNull.Value

                    If IsDBNull(lnf.Item("codigocompromissario")) Then
                        insere.Parameters.Add("@cod_compromissario", SqlDbType.Int).Value = DBNull.Value
                    Else
                        insere.Parameters.Add("@cod_compromissario", SqlDbType.Int).Value = lnf.Item("codigocompromissario").ToString
                    End If

                    ' The connection is opened for each insert and closed right after it, matching
                    ' how codigoautomatico opens and closes it around its own queries.
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    insere.ExecuteNonQuery()
                    conn.Close()
                    insere = Nothing

                    ' The row is unticked as soon as its insert succeeds. A second run therefore
                    ' skips it, and ContarSelecao then counts only rows not yet imported.
                    ln.Item("selecao") = False

                    ' Lets the form repaint and handle input between inserts during a long import.
                    My.Application.DoEvents()

                End If

            Next

            Tabela = Nothing

            Return ""

        Catch ex As Exception

            Return "Erro"

        End Try

    End Function

End Class
