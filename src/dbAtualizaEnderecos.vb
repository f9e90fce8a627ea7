Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Holds the data logic behind FrmAtualizaEnderecos: it fills the street combo, loads one street's
''' records into the grid with a tick column, reads a street's default neighbourhood and postal
''' code, and writes the chosen values back. Every method shares the connection conn, opening it
''' only when it is closed and closing it again after its command, and most methods read or write
''' the form's controls directly through its default instance.
''' </summary>
Public Class dbAtualizaEnderecos

    ''' <summary>
    ''' Loads one street's records for the kind tipo ("Agua", "Fiscal" or "Iptu") and formats the
    ''' grid. All three queries return the same column order: tick, record number, street code,
    ''' street name, number, neighbourhood, postal code. Because of that, the column set-up below
    ''' works by position for every kind. With any other tipo, sql stays empty and the command fails
    ''' with a message. The grid then gets an empty data set, ds.Tables(0) throws, and the empty
    ''' outer handler skips the column set-up.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal logradouro As Integer, ByVal tipo As String)
        Try
            Dim ds As New DataSet
            Dim sql As String = ""
            If tipo = "Agua" Then
                ' Every row comes in with selecao set to 1, so all records start ticked.
                ' Converting to bit makes the column Boolean, which gives a check box in the grid
                ' and lets the row("selecao") = True tests elsewhere work.
                sql = "SELECT convert(bit,1) as selecao,tb_cadlig_agua.cadastro,tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.cep from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo " &
                                     "where tb_cadlig_agua.cod_logradouro = " & logradouro &
                                     " order by tb_cadlig_agua.cadastro"
            End If
            If tipo = "Fiscal" Then
                sql = "SELECT convert(bit,1) as selecao, tb_cadastro_fiscal.cadastro,tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro,tb_cadastro_fiscal.cep from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo " &
                                     "where tb_cadastro_fiscal.logradouro = " & logradouro &
                                     " order by tb_cadastro_fiscal.cadastro"
            End If
            If tipo = "Iptu" Then
                ' IPTU records are stored per tax year, so only rows of the current year
                ' WkExercicio are listed. AtualizaIptu and its history copy use the same year.
                sql = "SELECT convert(bit,1) as selecao, tb_cadastro_iptu.cadastro,tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.cep from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo " &
                                     "where tb_cadastro_iptu.codigo_logradouro = " & logradouro &
                                     " and tb_cadastro_iptu.exercicio = " & WkExercicio & " order by tb_cadastro_iptu.cadastro"
            End If

            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ' Constraint checking is switched off so that loaded rows are not rejected by
                ' data-set constraints while Fill runs.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The connection is closed on every path, even if it was already open before this
                ' method ran.
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            ' A DataTable's ToString gives its table name, so DataMember points at the single
            ' table that Fill created.
            grid.DataMember = ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            ' With auto width off, the fixed widths set below are kept instead of being stretched
            ' to the grid's width.
            grid1.OptionsView.ColumnAutoWidth = False

            ' Column 0 is the tick flag and the only editable column, so staff can untick records
            ' they want to leave alone. Every other column is read-only.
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
    ''' Sets every loaded row's tick to opcao. It takes the DataSet back from the grid's DataSource,
    ''' so it needs AlimentaGrid to have run first. After Limpar the source is Nothing and the loop
    ''' throws. Clearing ds only drops the local reference; the grid keeps its data.
    ''' </summary>
    Sub marcartodos(ByVal opcao As Boolean)
        Dim ds As New DataSet
        ds = FrmAtualizaEnderecos.GridContribuinte.DataSource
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
    ''' Fills the street combo with streets that have no deletion date, sorted by name. The combo
    ''' displays the name through the alias descr and returns codigo as SelectedValue. Fill opens
    ''' and closes conn itself when it is closed. An error is shown and leaves the combo as it was.
    ''' </summary>
    Sub AlimentaLogradouro()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmAtualizaEnderecos.CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            FrmAtualizaEnderecos.CmbLogradouro.DisplayMember = "descr"
            FrmAtualizaEnderecos.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Puts the default neighbourhood and postal code of street codigo into TxtBairro and TxtCep. A
    ''' street can have several rows in tb_logradouro_bairro; TOP 1 with ORDER BY lb.codigo takes
    ''' the one with the lowest code. If the street is deleted, unknown or has no such rows, both
    ''' boxes are cleared. A null field clears only its own box.
    ''' </summary>
    Sub BuscaLogradouroBairro(ByVal codigo As Integer)
        Try
            Dim ds As New DataSet
            Dim sql As String =
        "
            SELECT TOP 1
                l.nome,
                lb.bairro,
                lb.cep
            FROM tb_logradouro l
            INNER JOIN tb_logradouro_bairro lb
                ON lb.codigo_logradouro = l.codigo
            WHERE l.codigo = @codigo
              AND l.dt_exclusao IS NULL
            ORDER BY lb.codigo
        "

            Using da As New SqlClient.SqlDataAdapter(sql, conn)
                ' The street code is bound as a typed Int parameter rather than joined into the
                ' text.
                da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                da.Fill(ds)
            End Using

            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim row = ds.Tables(0).Rows(0)

                ' Preenchendo o bairro do logradouro
                If Not IsDBNull(row("bairro")) Then
                    FrmAtualizaEnderecos.TxtBairro.Text = row("bairro").ToString()
                Else
                    FrmAtualizaEnderecos.TxtBairro.Text = ""
                End If

                ' Preenchendo o Cep do logradouro
                If Not IsDBNull(row("cep")) Then
                    FrmAtualizaEnderecos.TxtCep.Text = row("cep").ToString()
                Else
                    FrmAtualizaEnderecos.TxtCep.Text = ""
                End If
            Else
                FrmAtualizaEnderecos.TxtBairro.Text = ""
                FrmAtualizaEnderecos.TxtCep.Text = ""
            End If

        Catch ex As Exception
            ' A bare Throw passes the original exception to the caller with its stack trace
            ' intact.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form completely: street code, combo, neighbourhood, postal code and grid.
    ''' Clearing the grid's columns means the next binding builds them afresh, and AlimentaGrid then
    ''' formats them by position.
    ''' </summary>
    Sub Limpar()
        FrmAtualizaEnderecos.TxtCod_Logradouro.Text = ""
        FrmAtualizaEnderecos.CmbLogradouro.SelectedValue = -1
        FrmAtualizaEnderecos.TxtBairro.Text = ""
        FrmAtualizaEnderecos.TxtCep.Text = ""
        FrmAtualizaEnderecos.GridContribuinte.DataSource = Nothing
        FrmAtualizaEnderecos.GridContribuinte.Refresh()
        FrmAtualizaEnderecos.GridView1.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Clears only the grid and leaves the chosen street, neighbourhood and postal code in place.
    ''' </summary>
    Sub Limpar1()
        FrmAtualizaEnderecos.GridContribuinte.DataSource = Nothing
        FrmAtualizaEnderecos.GridContribuinte.Refresh()
        FrmAtualizaEnderecos.GridView1.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Counts the ticked rows in the grid's data. Like marcartodos, it needs data to be loaded. The
    ''' result is an Integer returned as Object, because the function declares no return type. After
    ''' Atualizar, this count is the number of records whose update failed.
    ''' </summary>
    Function ContarSelecao()
        Dim ds As New DataSet
        Dim cont As Integer = 0
        ds = FrmAtualizaEnderecos.GridContribuinte.DataSource
        For Each row As DataRow In ds.Tables(0).Rows
            If row("selecao") = True Then
                cont = cont + 1
            End If
        Next
        ds = Nothing
        Return cont
    End Function
    ''' <summary>
    ''' Walks the grid rows and calls the updater for Tipo with each ticked row's record number. A
    ''' row is unticked only when its updater returns "". The rows still ticked afterwards are
    ''' therefore the failed ones, and they can be retried. With a Tipo other than the three, no
    ''' updater runs, mensagem stays "" and every ticked row is unticked. "Erro" comes back only for
    ''' errors outside the updaters, for example when no data is loaded, and this can happen after
    ''' some records were already changed.
    ''' </summary>
    Function Atualizar(ByVal Tipo As String, ByVal logradouro As Integer, ByVal bairro As String, ByVal cep As String)
        Try
            Dim cadastro As Double
            Dim mensagem As String
            mensagem = ""
            Dim ds As New DataSet
            ds = FrmAtualizaEnderecos.GridContribuinte.DataSource
            For Each row As DataRow In ds.Tables(0).Rows
                ' DoEvents lets the form repaint and respond between records during a long run.
                My.Application.DoEvents()
                If row("selecao") = True Then
                    ' The record number is read as a Double, and each updater then sends it as a
                    ' BigInt.
                    cadastro = row("cadastro")
                    If Tipo = "Iptu" Then mensagem = AtualizaIptu(cadastro, bairro, cep)
                    If Tipo = "Fiscal" Then mensagem = AtualizaFiscal(cadastro, bairro, cep)
                    If Tipo = "Agua" Then mensagem = AtualizaAgua(cadastro, bairro, cep)
                    If mensagem = "" Then
                        row("selecao") = False
                    End If
                    ' mensagem is reset so that one row's result cannot carry over to the next.
                    mensagem = ""
                End If
            Next
            ds = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Copies the current water-service row for cadastro into tb_cadlig_agua_alter. It adds the
    ''' user WkCodUsuario and the server time as the last two columns, matched by position to
    ''' usuario and data_alteracao. An error shows a message and reaches AtualizaAgua, which
    ''' returns "Erro" without running its update.
    ''' </summary>
    Sub GravarTabelaAlteracaoAgua(ByVal cadastro As Double)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_cadlig_agua_alter(cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario,usuario,data_alteracao) SELECT cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario," & WkCodUsuario & ",GETDATE() FROM tb_cadlig_agua where cadastro = " & cadastro
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Gravação do LOG!")
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current business-licence row into tb_cadastro_fiscal_alter. The user and server
    ''' time sit between viarapida_usuarioatualizacao and exigibilidade_iss in both lists, so the
    ''' INSERT and SELECT column orders must stay aligned. A failure only shows a message and the
    ''' update still runs.
    ''' </summary>
    Sub GravarTabelaAlteracaoFiscal(ByVal cadastro As Double)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_cadastro_fiscal_alter(cadastro,contribuinte,razaosocial,nomefantasia,pessoa,data_abertura,cpfcnpj,rg,inscr_estadual,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,inscr_municipal,atividade_principal,data_cancelamento,qtd_funcionario,area_predio,codigo_isencao,codigo_mensagem,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,codigo_escritorio,codigo_cnae_principal,codigo_cnae_secundario,regime,notaeletronica,data_mei_simples,horario_func_ini,horario_func_fin,cod_tipocadastro,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin,fora_municipio,optante_simples,sociedade_simples,viarapida_dataimportacao,viarapida_usuarioimportacao,viarapida_dataatualizacao,viarapida_usuarioatualizacao,usuario,data_alteracao,exigibilidade_iss) select cadastro,contribuinte,razaosocial,nomefantasia,pessoa,data_abertura,cpfcnpj,rg,inscr_estadual,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,inscr_municipal,atividade_principal,data_cancelamento,qtd_funcionario,area_predio,codigo_isencao,codigo_mensagem,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,codigo_escritorio,codigo_cnae_principal,codigo_cnae_secundario,regime,notaeletronica,data_mei_simples,horario_func_ini,horario_func_fin,cod_tipocadastro,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin,fora_municipio,optante_simples,sociedade_simples,viarapida_dataimportacao,viarapida_usuarioimportacao,viarapida_dataatualizacao,viarapida_usuarioatualizacao," & WkCodUsuario & ",GETDATE(),exigibilidade_iss FROM tb_cadastro_fiscal where cadastro = " & cadastro
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Gravação do LOG!")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the IPTU row for the given year and record into tb_cadastro_iptu_alteracoes, with
    ''' GETDATE() in data_cadastramento and WkCodUsuario in usuario by position. It then copies that
    ''' record's ponto rows. There is no handler here, so an error reaches AtualizaIptu, which
    ''' returns "Erro" without running the update.
    ''' </summary>
    Sub GravarTabelaAlteracaoIPTU(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_cadastro_iptu_alteracoes(exercicio,cadastro,inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,valor_venal_predial,valor_venal_territorial,data_cadastramento,usuario,secao,face,codigocompromissario,inativo) SELECT exercicio,cadastro,inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,valor_venal_predial,valor_venal_territorial,GETDATE()," & WkCodUsuario & ",secao,face,codigocompromissario,inativo  FROM tb_cadastro_iptu where exercicio = " & exercicio & " and cadastro = " & cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
        ' The point rows are copied by a separate command on the reopened connection. If this
        ' insert fails, the main-row copy above is already written.
        cmd.CommandText = "INSERT INTO tb_cadastro_iptu_pontos_alteracoes(exercicio,cadastro,ponto,subponto,data_alteracao) SELECT exercicio,cadastro,ponto,subponto,GETDATE() FROM tb_cadastro_iptu_pontos where exercicio = " & exercicio & " and cadastro = " & cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub
    Function AtualizaIptu(ByVal cadastro As Double, ByVal bairro As String, ByVal cep As String)
        Try
            If bairro = "" AndAlso cep = "" Then Return ""
            GravarTabelaAlteracaoIPTU(WkExercicio, cadastro)

            Dim SQL As String = ""
            If bairro <> "" Then
                SQL = "update tb_cadastro_iptu set bairro=@bairro "
                If cep <> "" Then
                    SQL &= ",cep=@cep "
                End If
            Else
                SQL = "update tb_cadastro_iptu set cep=@cep "
            End If

            ' The leading space keeps "where" apart from the SET clause. The year is WkExercicio
            ' again, the same year the grid listed.
            SQL &= " where exercicio=@exercicio and cadastro=@cadastro"
            Dim cmd As New SqlClient.SqlCommand("", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.Connection = conn
            cmd.CommandText = SQL
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            ' The Double record number is sent as a BigInt, matching the key the grid row
            ' supplied.
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If bairro <> "" Then
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            End If
            If cep <> "" Then
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            End If
            cmd.ExecuteNonQuery()
            ' The connection is closed only on success; after an error it may be left open, and
            ' the next method that checks conn.State reuses it.
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as AtualizaIptu, but business-licence records have no year, so the row is
    ''' matched by cadastro alone. Because GravarTabelaAlteracaoFiscal catches its own errors, the
    ''' update runs even when the history copy failed.
    ''' </summary>
    Function AtualizaFiscal(ByVal cadastro As Double, ByVal bairro As String, ByVal cep As String)
        Try
            If bairro = "" AndAlso cep = "" Then Return ""
            GravarTabelaAlteracaoFiscal(cadastro)
            Dim SQL As String = ""
            If bairro <> "" Then
                SQL = "update tb_cadastro_fiscal set bairro=@bairro "
                If cep <> "" Then
                    SQL &= ",cep=@cep "
                End If
            Else
                SQL = "update tb_cadastro_fiscal set cep=@cep "
            End If

            SQL &= " where cadastro=@cadastro"
            Dim cmd As New SqlClient.SqlCommand("", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.Connection = conn
            cmd.CommandText = SQL
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If bairro <> "" Then
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            End If
            If cep <> "" Then
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as AtualizaFiscal, for water-service records, keyed by cadastro. The
    ''' empty-neighbourhood and empty-postal-code rules are the same as in AtualizaIptu.
    ''' </summary>
    Function AtualizaAgua(ByVal cadastro As Double, ByVal bairro As String, ByVal cep As String)
        Try
            Dim SQL As String = ""
            ' The history copy runs before the UPDATE, so the saved row holds the old
            ' neighbourhood and postal code. Reversing the order would store the new values
            ' instead.
            If bairro = "" AndAlso cep = "" Then Return ""
            GravarTabelaAlteracaoAgua(cadastro)

            If bairro <> "" Then
                SQL = "update tb_cadlig_agua set bairro=@bairro "
                If cep <> "" Then
                    SQL &= ",cep=@cep "
                End If
            Else
                SQL = "update tb_cadlig_agua set cep=@cep "
            End If

            SQL &= " where cadastro=@cadastro"
            Dim cmd As New SqlClient.SqlCommand("", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.Connection = conn
            cmd.CommandText = SQL
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If bairro <> "" Then
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            End If
            If cep <> "" Then
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
