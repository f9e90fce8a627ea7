' Lists the property records on one street from one of three registers (water connections, the
' fiscal register, or the IPTU register for exercise WkExercicio) in a DevExpress grid with a
' checkbox column, and rewrites the neighbourhood and postal code of the checked records. The form
' FrmAtualizaEnderecos is shared state: the street combo and text boxes are filled here, and
' AlimentaGrid binds a DataSet to GridContribuinte that marcartodos, ContarSelecao and Atualizar
' later read back through DataSource, so AlimentaGrid must run before them. Atualizar sends each
' checked row to an Atualiza* function, which first copies the current record into an alteration
' table through GravarTabelaAlteracao* and then runs a parameterised UPDATE. All database work
' goes through the shared connection conn, which is opened only when closed and closed again after
' each command.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports System


Public Class dbAtualizaEnderecos

    ''' <summary>
    ''' Builds the water-connection query first and replaces it only when tipo is exactly "Fiscal"
    ''' or "Iptu", so any other value lists the water table. Every query returns selecao as bit 1,
    ''' so all rows start checked. The seven selected columns arrive in a fixed order, which the
    ''' index-based column setup below relies on.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal logradouro As Integer, ByVal tipo As String)
        Try
            Dim ds As New DataSet
            Dim query As String = ""
            query = "SELECT convert(bit,1) as selecao,tb_cadlig_agua.cadastro,tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.cep " & _
                    "from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo " & _
                    "where tb_cadlig_agua.cod_logradouro = " & logradouro & " " & _
                    "order by tb_cadlig_agua.cadastro"
            If tipo = "Fiscal" Then
                query = "SELECT convert(bit,1) as selecao, tb_cadastro_fiscal.cadastro,tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro,tb_cadastro_fiscal.cep " & _
                        "from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo " & _
                        "where tb_cadastro_fiscal.logradouro = " & logradouro & " " & _
                        "order by tb_cadastro_fiscal.cadastro"
            End If
            ' IPTU rows exist per exercise, so the list is limited to WkExercicio, the same
            ' exercise AtualizaIptu later filters its UPDATE by.
            If tipo = "Iptu" Then
                query = "SELECT convert(bit,1) as selecao, tb_cadastro_iptu.cadastro,tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.cep " & _
                        "from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo " & _
                        "where tb_cadastro_iptu.codigo_logradouro = " & logradouro & " And tb_cadastro_iptu.exercicio = " & WkExercicio & " " & _
                        "order by tb_cadastro_iptu.cadastro"
            End If

            Dim cmd As SqlCommand = New SqlCommand(query, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As SqlDataAdapter = New SqlDataAdapter(cmd)

                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch Expt As Exception
                ' After a general error the message is shown and execution continues with an empty
                ' DataSet. ds.Tables(0) below then throws, the empty outer Catch takes it, and the
                ' grid keeps whatever it showed before.
                MsgBox(Expt.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            ' Binds to the first table's name ("Table" when Fill names it), so the view shows the
            ' rows just loaded.
            grid.DataMember = ds.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False


            ' Indices 0 to 6 follow the SELECT column order. Only column 0, the selection
            ' checkbox, is editable, so the user can change which rows Atualizar will process but
            ' cannot edit the address data itself.
            grid1.Columns(0).Caption = "S"
            grid1.Columns(0).Width = 10
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = True

            grid1.Columns(1).Caption = "Cadastro"
            grid1.Columns(1).Width = 100
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Logr."
            grid1.Columns(2).Width = 70
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Descricao"
            grid1.Columns(3).Width = 300
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "N.º"
            grid1.Columns(4).Width = 50
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Bairro"
            grid1.Columns(5).Width = 200
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Cep"
            grid1.Columns(6).Width = 90
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sets selecao to opcao on every row of the DataSet bound to the grid, so the checkboxes
    ''' change directly in the grid. The grid must be bound by AlimentaGrid first. After Limpar,
    ''' DataSource is Nothing and reading Tables fails.
    ''' </summary>
    Public Sub marcartodos(ByVal opcao As Boolean)
        Dim ds As New DataSet
        ' Replaces the empty DataSet made above with the grid's own DataSet, so the edits below
        ' change the grid's rows and not a copy.
        ds = FrmAtualizaEnderecos.GridContribuinte.DataSource
        For Each row As DataRow In ds.Tables(0).Rows
            If opcao = True Then
                row("selecao") = True
            Else
                row("selecao") = False
            End If
        Next
        ' Only clears the local variable. The grid keeps its DataSet and the new values.
        ds = Nothing
    End Sub
    ''' <summary>
    ''' Fills the street combo with every street that has no dt_exclusao, sorted by name, showing
    ''' nome (aliased descr) and returning codigo as the selected value.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim daDestInscr As SqlDataAdapter = New SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim dsDestInscr As New DataSet
            daDestInscr.Fill(dsDestInscr)
            FrmAtualizaEnderecos.CmbLogradouro.DataSource = dsDestInscr.Tables(0).DefaultView
            FrmAtualizaEnderecos.CmbLogradouro.DisplayMember = "descr"
            FrmAtualizaEnderecos.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the neighbourhood and postal-code boxes from the chosen street's record. A NULL column
    ''' leaves its box holding its previous text instead of clearing it.
    ''' </summary>
    Public Sub BuscaLogradouroBairro(ByVal codigo As Integer)
        Try
            Dim endereco As String = ""
            Dim ds_r As New DataSet
            Dim codigoSql As String = "Select nome,bairro,cep from tb_logradouro where codigo = @codigo and dt_exclusao is null"
            Dim da_r As New SqlDataAdapter(codigoSql, conn)
            da_r.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da_r.Fill(ds_r)
            ' Rows(0) needs a match. An unknown or deleted street code raises an error here, which
            ' the Catch passes on to the caller.
            With ds_r.Tables(0).Rows(0)
                If Not IsDBNull(.Item("bairro")) Then
                    FrmAtualizaEnderecos.TxtBairro.Text = .Item("bairro").ToString
                End If
                If Not IsDBNull(.Item("cep")) Then
                    FrmAtualizaEnderecos.TxtCep.Text = .Item("cep").ToString
                End If

            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Resets the whole form. The street inputs are emptied and the grid is unbound. Clearing the
    ''' view's columns lets the next AlimentaGrid bind start from the new DataSet's columns, so the
    ''' index-based column setup applies again.
    ''' </summary>
    Public Sub Limpar()
        FrmAtualizaEnderecos.TxtCod_Logradouro.Text = ""
        FrmAtualizaEnderecos.CmbLogradouro.SelectedValue = -1
        FrmAtualizaEnderecos.TxtBairro.Text = ""
        FrmAtualizaEnderecos.TxtCep.Text = ""
        FrmAtualizaEnderecos.GridContribuinte.DataSource = Nothing
        FrmAtualizaEnderecos.GridContribuinte.Refresh()
        FrmAtualizaEnderecos.GridView1.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Same grid reset as Limpar, but it keeps the street, neighbourhood and postal-code inputs, so
    ''' a new list can be loaded without retyping them.
    ''' </summary>
    Public Sub Limpar1()
        FrmAtualizaEnderecos.GridContribuinte.DataSource = Nothing
        FrmAtualizaEnderecos.GridContribuinte.Refresh()
        FrmAtualizaEnderecos.GridView1.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Counts the rows whose selecao is True and returns that number as an untyped result. For
    ''' example, a grid of 5 rows with 2 unchecked returns 3. It needs a bound grid, as marcartodos
    ''' does.
    ''' </summary>
    Public Function ContarSelecao()
        Dim ds As New DataSet
        Dim Contagem As Integer = 0
        ds = FrmAtualizaEnderecos.GridContribuinte.DataSource
        For Each row As DataRow In ds.Tables(0).Rows
            If row("selecao") = True Then
                Contagem += 1
            End If
        Next
        ds = Nothing
        Return Contagem
    End Function
    ''' <summary>
    ''' Walks the grid rows and sends each checked row's cadastro to the updater chosen by Tipo
    ''' ("Iptu", "Fiscal" or "Agua", compared case-sensitively). A row is unchecked only when its
    ''' updater returns "", so rows that failed stay checked and ContarSelecao afterwards gives the
    ''' number still pending. The function returns "" after the loop whatever the per-row results
    ''' were, and "Erro" only when the loop itself throws, for example on an unbound grid.
    ''' </summary>
    Function Atualizar(ByVal Tipo As String, ByVal logradouro As Integer, ByVal bairro As String, ByVal cep As String)
        Try
            Dim KeyCond As Double
            Dim Retorno As String = ""
            Dim ds As New DataSet
            ds = FrmAtualizaEnderecos.GridContribuinte.DataSource
            For Each row2 As DataRow In ds.Tables(0).Rows()
                ' Lets the form process pending messages between rows, so the unchecking shows
                ' while a long list is processed.
                My.Application.DoEvents()
                If row2("selecao") = True Then
                    KeyCond = row2("cadastro")
                    If Tipo = "Iptu" Then
                        Retorno = AtualizaIptu(KeyCond, bairro, cep)
                     
                    End If
                    If Tipo = "Fiscal" Then
                        Retorno = AtualizaFiscal(KeyCond, bairro, cep)
                     
                    End If
                    If Tipo = "Agua" Then
                        Retorno = AtualizaAgua(KeyCond, bairro, cep)
                      
                    End If
                    ' A Tipo matching none of the three names leaves Retorno as "", so the row is
                    ' unchecked without any update.
                    If Retorno = "" Then
                        row2("selecao") = False
                    End If

                    ' Clears the result so the next row cannot inherit this row's status.
                    Retorno = ""
                End If

            Next
            ds = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Copies the current water-connection record into tb_cadlig_agua_alter with WkCodUsuario and
    ''' GETDATE() as the usuario and data_alteracao columns. It runs before the UPDATE, so the copy
    ''' keeps the values from before the change. On failure it shows a message and rethrows, so
    ''' AtualizaAgua returns "Erro" and skips the update.
    ''' </summary>
    Public Sub GravarTabelaAlteracaoAgua(ByVal cadastro As Double)
        Try
            Dim cmd_alter As New SqlCommand("", conn)
            cmd_alter.CommandText = "INSERT INTO tb_cadlig_agua_alter" & _
                                    "(cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario,usuario,data_alteracao) " & _
                                    "SELECT cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario," & WkCodUsuario & ",GETDATE() " & _
                                    "FROM tb_cadlig_agua where cadastro = " & cadastro
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd_alter.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Gravação do LOG!")
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same record copy for the fiscal register into tb_cadastro_fiscal_alter. Here the error is
    ''' only shown and not rethrown, so AtualizaFiscal goes on with its UPDATE even when the copy
    ''' failed.
    ''' </summary>
    Public Sub GravarTabelaAlteracaoFiscal(ByVal cadastro As Double)
        Try
            Dim cmd_alter As New SqlCommand("", conn)
            cmd_alter.CommandText = "INSERT INTO tb_cadastro_fiscal_alter" & _
                                     "(cadastro,contribuinte,razaosocial,nomefantasia,pessoa,data_abertura,cpfcnpj,rg,inscr_estadual,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,inscr_municipal,atividade_principal,data_cancelamento,qtd_funcionario,area_predio,codigo_isencao,codigo_mensagem,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,codigo_escritorio,codigo_cnae_principal,codigo_cnae_secundario,regime,notaeletronica,data_mei_simples,horario_func_ini,horario_func_fin,cod_tipocadastro,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin,fora_municipio,optante_simples,sociedade_simples,viarapida_dataimportacao,viarapida_usuarioimportacao,viarapida_dataatualizacao,viarapida_usuarioatualizacao,usuario,data_alteracao,exigibilidade_iss) " & _
                                     "select cadastro,contribuinte,razaosocial,nomefantasia,pessoa,data_abertura,cpfcnpj,rg,inscr_estadual,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,inscr_municipal,atividade_principal,data_cancelamento,qtd_funcionario,area_predio,codigo_isencao,codigo_mensagem,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,codigo_escritorio,codigo_cnae_principal,codigo_cnae_secundario,regime,notaeletronica,data_mei_simples,horario_func_ini,horario_func_fin,cod_tipocadastro,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin,fora_municipio,optante_simples,sociedade_simples,viarapida_dataimportacao,viarapida_usuarioimportacao,viarapida_dataatualizacao,viarapida_usuarioatualizacao," & WkCodUsuario & ",GETDATE(),exigibilidade_iss " & _
                                     "FROM tb_cadastro_fiscal where cadastro = " & cadastro
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd_alter.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Gravação do LOG!")
        End Try

    End Sub
    ''' <summary>
    ''' Copies the IPTU record for one exercise and cadastro into tb_cadastro_iptu_alteracoes.
    ''' GETDATE() fills data_cadastramento and WkCodUsuario fills usuario. It then copies the
    ''' record's tb_cadastro_iptu_pontos rows with the same timestamp. There is no Try, so any
    ''' failure reaches AtualizaIptu, which then returns "Erro" before updating.
    ''' </summary>
    Public Sub GravarTabelaAlteracaoIPTU(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim cmd_alter As New SqlCommand("", conn)
        cmd_alter.CommandText = "INSERT INTO tb_cadastro_iptu_alteracoes" & _
                                "(exercicio,cadastro,inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,valor_venal_predial,valor_venal_territorial,data_cadastramento,usuario,secao,face,codigocompromissario,inativo) " & _
                                "SELECT exercicio,cadastro,inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,valor_venal_predial,valor_venal_territorial,GETDATE()," & WkCodUsuario & ",secao,face,codigocompromissario,inativo  " & _
                                "FROM tb_cadastro_iptu where exercicio = " & exercicio & " and cadastro = " & cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd_alter.ExecuteNonQuery()
        conn.Close()

        ' Reuses the same command with new text. The connection was closed after the first insert,
        ' so it is reopened below.
        cmd_alter.CommandText = "INSERT INTO tb_cadastro_iptu_pontos_alteracoes" & _
                                "(exercicio,cadastro,ponto,subponto,data_alteracao) " & _
                                "SELECT exercicio,cadastro,ponto,subponto,GETDATE() " & _
                                "FROM tb_cadastro_iptu_pontos where exercicio = " & exercicio & " and cadastro = " & cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd_alter.ExecuteNonQuery()
        conn.Close()
    End Sub
    Function AtualizaIptu(ByVal cadastro As Double, ByVal bairro As String, ByVal cep As String)
        Try
            If bairro = "" And cep = "" Then Return "Erro"
            GravarTabelaAlteracaoIPTU(WkExercicio, cadastro)
            Dim stringSql As String = ""
            If bairro <> "" Then
                stringSql = "update tb_cadastro_iptu set bairro=@bairro "
                If cep <> "" Then
                    stringSql += ",cep=@cep "
                End If
            Else
                stringSql = "update tb_cadastro_iptu set cep=@cep "
            End If
            stringSql += " where exercicio=@exercicio and cadastro=@cadastro"
            Dim cmd_ab As New SqlCommand("", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd_ab.Connection = conn
            cmd_ab.CommandText = stringSql
            ' Uses the global WkExercicio, not a parameter, so the UPDATE hits the same exercise
            ' that AlimentaGrid listed and GravarTabelaAlteracaoIPTU copied.
            cmd_ab.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            cmd_ab.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If bairro <> "" Then
                cmd_ab.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            End If
            If cep <> "" Then
                cmd_ab.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            End If

            cmd_ab.ExecuteNonQuery()
            conn.Close()

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Same steps as AtualizaIptu for the fiscal register, which has one record per cadastro, so
    ''' there is no exercise filter.
    ''' </summary>
    Function AtualizaFiscal(ByVal cadastro As Double, ByVal bairro As String, ByVal cep As String)
        Try
            If bairro = "" And cep = "" Then Return "Erro"
            GravarTabelaAlteracaoFiscal(cadastro)
            Dim stringSql As String = ""
            If bairro <> "" Then
                stringSql = "update tb_cadastro_fiscal set bairro=@bairro "
                If cep <> "" Then
                    stringSql += ",cep=@cep "
                End If
            Else
                stringSql = "update tb_cadastro_fiscal set cep=@cep "
            End If
            ' The leading space keeps the WHERE separate from the SET clause, whichever branch
            ' built it.
            stringSql += " where cadastro=@cadastro"
            Dim cmd_fis As New SqlCommand("", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd_fis.Connection = conn
            cmd_fis.CommandText = stringSql
            cmd_fis.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If bairro <> "" Then
                cmd_fis.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            End If
            If cep <> "" Then
                cmd_fis.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            End If
            cmd_fis.ExecuteNonQuery()
            conn.Close()

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Same steps for water connections. The empty-input check comes before
    ''' GravarTabelaAlteracaoAgua, so no copy is written when nothing would change.
    ''' </summary>
    Function AtualizaAgua(ByVal cadastro As Double, ByVal bairro As String, ByVal cep As String)
        Try
            Dim stringSql As String = ""
            If bairro = "" And cep = "" Then Return "Erro"
            GravarTabelaAlteracaoAgua(cadastro)
            If bairro <> "" Then
                stringSql = "update tb_cadlig_agua set bairro=@bairro "
                If cep <> "" Then
                    stringSql += ",cep=@cep "
                End If
            Else
                stringSql = "update tb_cadlig_agua set cep=@cep "
            End If
            stringSql += " where cadastro=@cadastro"
            Dim cmd_agua As New SqlCommand("", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd_agua.Connection = conn
            cmd_agua.CommandText = stringSql
            cmd_agua.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If bairro <> "" Then
                cmd_agua.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            End If
            If cep <> "" Then
                cmd_agua.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            End If
            cmd_agua.ExecuteNonQuery()
            conn.Close()

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
