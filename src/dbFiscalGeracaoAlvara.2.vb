' Issues yearly licences in bulk for the fiscal registrations a user ticks in a grid on
' FrmFiscalGeracaoAlvara. ALIMENTA_GRID binds active, in-municipality registrations to
' GridConsulta with an editable selection column, and Marcar, VerificaMarcacao and GerarAlvaras
' then read and change that bound DataSet. GerarAlvaras loads each ticked registration's message
' and opening hours and passes them to Gravar. Gravar runs VerificaCnaeAlvara, then
' codigoautomatico, then a duplicate check, and finally the insert. All SQL runs on the shared
' connection conn, which each step opens when closed and closes again after its query.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Public Class dbFiscalGeracaoAlvara

    ''' <summary>
    ''' Resets the form to its starting state: the year box gets WkExercicio, the notes are blanked
    ''' and the grid is unbound with its columns dropped. A later Inicio then sees zero rows and
    ''' reloads the grid.
    ''' </summary>
    Public Sub Limpar()
        FrmFiscalGeracaoAlvara.TxtExercicio.Text = WkExercicio
        FrmFiscalGeracaoAlvara.TxtObservacoes.Text = ""

        FrmFiscalGeracaoAlvara.GridConsulta.DataSource = Nothing
        FrmFiscalGeracaoAlvara.GridConsulta.Refresh()
        FrmFiscalGeracaoAlvara.GridView1.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. Unbinding and clearing the columns first lets the view
    ''' create its columns again from the new DataSet, so the positional setup below starts from
    ''' column 0.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()

            ' The constant BIT selecao gives every row an unticked checkbox that starts as False,
            ' never DBNull. Cancelled registrations and those marked fora_municipio = 'S' are left
            ' out. The query returns two columns called nome, and Fill gives the second one a
            ' distinct name in the DataTable.
            Dim itens As String = "SELECT CONVERT (BIT,'0') AS selecao, dbo.tb_cadastro_fiscal.cadastro, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_cadastro_fiscal.nomefantasia, dbo.tb_cadastro_fiscal.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.logradouro, dbo.tb_logradouro.nome, dbo.tb_cadastro_fiscal.numero, dbo.tb_cadastro_fiscal.bairro FROM dbo.tb_cadastro_fiscal INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo WHERE data_cancelamento IS NULL and fora_municipio <> 'S' ORDER BY razaosocial"
            Dim adapter As SqlDataAdapter = New SqlDataAdapter(itens, conn)
            Dim ds As DataSet = New DataSet()
            adapter.Fill(ds)

            consultaGridControl.DataSource = ds
            ' A DataTable's ToString gives its TableName, so this binds the view to the first and
            ' only table that Fill produced.
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsFilter.AllowFilterEditor = False
            ' Starts at -1 because each block increments before use, so the first block styles
            ' column 0. The blocks must stay in the SELECT's column order. If the query gains or
            ' loses a column, captions land on the wrong fields or an index fails and the catch
            ' below fires.
            Dim coluna As Integer = -1

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "S"
            consultaGridView.Columns(coluna).Width = 10
            ' Only the selection column accepts edits, so ticking rows is the one change a user
            ' can make in the grid.
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = True
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Cadastro"
            consultaGridView.Columns(coluna).Width = 40
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Razao Social"
            consultaGridView.Columns(coluna).Width = 100
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Nome Fantasia"
            consultaGridView.Columns(coluna).Width = 100
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Contrib."
            consultaGridView.Columns(coluna).Width = 40
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Nome\Raz."
            consultaGridView.Columns(coluna).Width = 100
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "CPF\CNPJ."
            consultaGridView.Columns(coluna).Width = 60
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Logr."
            consultaGridView.Columns(coluna).Width = 20
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Endereço"
            consultaGridView.Columns(coluna).Width = 100
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Numero"
            consultaGridView.Columns(coluna).Width = 30
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False

            coluna = coluna + 1
            consultaGridView.Columns(coluna).Visible = True
            consultaGridView.Columns(coluna).Caption = "Bairro"
            consultaGridView.Columns(coluna).Width = 60
            consultaGridView.Columns(coluna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(coluna).OptionsColumn.AllowMove = False
        
        Catch ex As Exception
            ' Any failure here lands in this branch, whether connecting, running the query or
            ' indexing a column. The user sees one generic message, and the grid may stay unbound
            ' or only partly styled.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every loaded row's selection flag to marcar. GridConsulta must already be bound by
    ''' ALIMENTA_GRID, because with no DataSource the loop throws, and nothing here catches it.
    ''' </summary>
    Public Sub Marcar(marcar As Boolean)
        Dim dt As New DataSet
        dt = FrmFiscalGeracaoAlvara.GridConsulta.DataSource

        For Each dr As DataRow In dt.Tables(0).Rows
            If marcar = True Then
                ' DataRow lookup by column name ignores case, so "Selecao" finds the selecao
                ' column built by the query.
                dr("Selecao") = True

            Else
                dr("Selecao") = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the descricao of message codigo, or "" when no row matches or descricao is NULL.
    ''' Fill opens and closes conn by itself when it finds it closed.
    ''' </summary>
    Public Function BuscaMensagem(ByVal codigo As Integer)
        Dim msg As String = ""

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_mensagens where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim dr As DataRow = ds.Tables(0).Rows(0)

            If IsDBNull(dr("descricao")) = False Then
                msg = dr("descricao").ToString()
            End If
        End If

        Return msg
    End Function

    ''' <summary>
    ''' Loads the grid only when the view is empty, so coming back to the form keeps earlier ticks.
    ''' A previous query that returned no rows also counts as empty and triggers a reload.
    ''' </summary>
    Public Sub Inicio()
        Dim dt As New DataSet
        dt = FrmFiscalGeracaoAlvara.GridConsulta.DataSource

        If FrmFiscalGeracaoAlvara.GridView1.RowCount = 0 Then
            ALIMENTA_GRID(FrmFiscalGeracaoAlvara.GridConsulta, FrmFiscalGeracaoAlvara.GridView1)
        End If
    End Sub

    ''' <summary>
    ''' Returns "S" when at least one row is ticked and "" otherwise. It scans every row without
    ''' stopping early. It needs the grid bound, just like Marcar.
    ''' </summary>
    Public Function VerificaMarcacao()
        Dim marcado As String = ""

        Dim dt As New DataSet
        dt = FrmFiscalGeracaoAlvara.GridConsulta.DataSource

        For Each dr As DataRow In dt.Tables(0).Rows
            If dr("Selecao") = True Then
                marcado = "S"
            End If
        Next
        Return marcado
    End Function

    ''' <summary>
    ''' Each result row pairs one of the registration's activities with a document type that
    ''' activity requires. qtd counts that registration's non-excluded documents of that type with
    ''' validade on or after the given date. The count matches on type only, so one valid document
    ''' of type 3 satisfies every activity that requires type 3. A registration with no activities
    ''' or no required documents returns no rows and keeps "S".
    ''' </summary>
    Public Function VerificaCnaeAlvara(ByVal cadastro As Double, ByVal validade As Date)
        'FUNÇÃO QUE VERIFICA SE TODA A ATIVIDADE JÁ POSSUI PELO MENOS UM DOCUMENTO OBRIGATÓRIO EMITIDO
        Try
            Dim msg As String = "S"

            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("SELECT dbo.tb_cadastro_fiscal_cnae.cadastro, dbo.tb_cadastro_fiscal_cnae.cnae, dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento, ( SELECT COUNT (*) FROM tb_fiscal_documentos_alvara WHERE dbo.tb_cadastro_fiscal_cnae.cadastro = dbo.tb_fiscal_documentos_alvara.cadastro AND dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento = dbo.tb_fiscal_documentos_alvara.codigo_tipodocumento and tb_fiscal_documentos_alvara.data_exclusao is null AND tb_fiscal_documentos_alvara.validade >= @validade ) AS qtd FROM dbo.tb_cadastro_fiscal_cnae INNER JOIN dbo.tb_cnae_fiscal_documentos ON dbo.tb_cadastro_fiscal_cnae.cnae = dbo.tb_cnae_fiscal_documentos.cnae WHERE tb_cadastro_fiscal_cnae.cadastro = @cadastro GROUP BY dbo.tb_cadastro_fiscal_cnae.cadastro, dbo.tb_cadastro_fiscal_cnae.cnae, dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@validade", SqlDbType.Date).Value = validade
            da.Fill(dt)

            'verifica se todos os ramos possuem documento emitido
            For Each dr As DataRow In dt.Tables(0).Rows
                ' A single requirement with no valid document fails the whole registration. For
                ' example, activities needing types 3 and 5 with counts 1 and 0 return "N".
                If dr("qtd") = 0 Then
                    msg = "N"
                End If
            Next

            Return msg
        Catch ex As Exception
            ' A query failure also gives "N", so Gravar skips the registration without reporting
            ' it.
            Return "N"
        End Try
    End Function

    ''' <summary>
    ''' Next licence number for the year passed to Gravar. Returns 1 when the year has no licences
    ''' at all, otherwise the highest live number plus one, e.g. 17 gives 18. Any failure returns 0.
    ''' </summary>
    Public Function codigoautomatico(ByVal exercicio As Integer)
        ' The first count also includes excluded licences. When every licence of the year is
        ' excluded, the count is above zero but the live max is NULL, which isnull turns into 0,
        ' so the result is still 1.
        Try
#Region " GERAÇÃO DO CODIGO "
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_fiscal_alvara where exercicio = @exercicio"
            cmd.Parameters.AddWithValue("@exercicio", exercicio)
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim codigo As Integer
            ' ExecuteScalar returns an Object, which is converted to Integer on assignment.
            codigo = cmd.ExecuteScalar
            conn.Close()
#End Region

            If codigo > 0 Then
                cmd.CommandText = "Select isnull(max(numero_alvara), 0) from tb_fiscal_alvara where exercicio = @exercicio and data_exclusao is null"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim cod As Integer
                cod = cmd.ExecuteScalar + 1
                conn.Close()

                Return cod
            Else
                Return 1
            End If
        Catch ex As Exception
            ' Gravar treats the string form "0" of this value as failure and returns "Erro".
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Issues a licence for each ticked row. Duplicates are shown to the user and a failed insert is
    ''' returned as a message; a business skipped for documents is not reported. An exception stops
    ''' the batch and returns its message, and licences already inserted stay.
    ''' </summary>
    Public Function GerarAlvaras(ByVal exercicio As Integer, ByVal vencimento As Date, ByVal observacoes As String)
        ' The cduplicado and cerro flags gather results across all ticked rows, while msg holds
        ' only the latest row's result. Rows run one by one, each with its own queries and insert.
        Try
            Dim msg As String = ""
            Dim wkCadastro As Double = 0
            Dim mensagem As Integer = 0
            Dim cmsgatual As String = ""
            Dim cduplicado As String = ""
            Dim cerro As String = ""
            Dim horario_Func_Ini As String = ""
            Dim horario_Func_Fin As String = ""
            Dim HoraSabIni As String = ""
            Dim HoraSabFin As String = ""
            Dim HoraDomIni As String = ""
            Dim HoraDomFin As String = ""
            Dim HoraFerIni As String = ""
            Dim HoraFerFin As String = ""

            Dim dt As New DataSet
            dt = FrmFiscalGeracaoAlvara.GridConsulta.DataSource

            For Each dr As DataRow In dt.Tables(0).Rows
                If dr("Selecao") = True Then

                    wkCadastro = dr("cadastro")
                    ' Starts again from the caller's notes for every row, so one registration's
                    ' message text is never carried into the next.
                    Dim obsCadastro As String = observacoes

#Region " BUSCAR HORARIOS E MENSAGEM DO CADASTRO "

                    Dim ds As New DataSet
                    Dim da As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
                    da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wkCadastro
                    da.Fill(ds)
                    ' Assumes the registration still exists. If it was removed after the grid
                    ' loaded, Rows(0) throws and the catch returns that message.
                    Dim dr1 As DataRow = ds.Tables(0).Rows(0)

                    If IsDBNull(dr1("codigo_mensagem")) = False Then
                        mensagem = dr1("codigo_mensagem").ToString()                        
                    Else
                        mensagem = 0
                    End If

                    ' A message code of 0 means no message. With notes "Obs" and message text
                    ' "Taxa", the stored notes become "Obs - Taxa". A code with no matching
                    ' message still appends " - " followed by an empty string.
                    If Not mensagem = 0 Then
                        obsCadastro = obsCadastro & " - " & BuscaMensagem(mensagem)
                    End If
                    'fim
                    If IsDBNull(dr1("horario_func_ini")) = False Then
                        ' The hour variables are declared outside the loop. Each Else branch
                        ' resets its variable to "", which keeps one registration's hours from
                        ' leaking into the next and means Gravar never receives DBNull.
                        horario_Func_Ini = dr1("horario_func_ini")
                    Else
                        horario_Func_Ini = ""
                    End If
                    'fim
                    If IsDBNull(dr1("horario_func_Fin")) = False Then
                        horario_Func_Fin = dr1("horario_func_fin")
                    Else
                        horario_Func_Fin = ""
                    End If
                    'fim
                    If IsDBNull(dr1("HoraSabIni")) = False Then
                        HoraSabIni = dr1("HoraSabIni")
                    Else
                        HoraSabIni = ""
                    End If
                    'fim
                    If IsDBNull(dr1("HoraSabFin")) = False Then
                        HoraSabFin = dr1("HoraSabFin")
                    Else
                        HoraSabFin = ""
                    End If
                    'fim
                    If IsDBNull(dr1("HoraDomIni")) = False Then
                        HoraDomIni = dr1("HoraDomIni")
                    Else
                        HoraDomIni = ""
                    End If
                    'fim
                    If IsDBNull(dr1("HoraDomFin")) = False Then
                        HoraDomFin = dr1("HoraDomFin")
                    Else
                        HoraDomFin = ""
                    End If
                    'fim
                    If IsDBNull(dr1("HoraFerIni")) = False Then
                        HoraFerIni = dr1("HoraFerIni")
                    Else
                        HoraFerIni = ""
                    End If
                    'fim
                    If IsDBNull(dr1("HoraFerFin")) = False Then
                        HoraFerFin = dr1("HoraFerFin")
                    Else
                        HoraFerFin = ""
                    End If

#End Region
                    ' vencimento becomes the licence's validade and also serves as the cut-off
                    ' date in the document check. The tipo value is always 0 here.
                    msg = Gravar(exercicio, wkCadastro, vencimento, obsCadastro, 0, horario_Func_Ini, horario_Func_Fin, HoraSabIni, HoraSabFin, HoraDomIni, HoraDomFin, HoraFerIni, HoraFerFin)

                    ' Gravar returns "" both for a successful insert and for a registration
                    ' skipped over documents, so only these two outcomes are seen here.
                    If msg = "duplicado" Then
                        cduplicado = "S"
                    End If
                    If msg = "Erro" Then
                        cerro = "S"
                    End If
                End If
            Next
            
#Region " MSG "
            If cduplicado = "S" Then
                ' Shown once after the loop, however many registrations already had a licence.
                MsgBox("Foram encontrados alvará(s) emitido(s) anteriormente(s), os mesmos não foram gerados!")
            End If
#End Region
            If cerro = "S" Then
                ' Returned even when other ticked rows were inserted. A fully successful run, or
                ' one with only duplicates or skips, returns "".
                Return "Não foi possível gerar um ou mais alvarás."
            End If
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' The document check runs first, so a registration that fails it uses no number and no queries
    ''' beyond its own. After that come the number, the duplicate check and the insert. The function
    ''' returns "" on insert or skip, "duplicado" when a live licence exists for that year, and
    ''' "Erro" on failure.
    ''' </summary>
    Public Function Gravar(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal validade As Date, ByVal observacoes As String, ByVal tipo As Integer, ByVal horario_func_ini As String, ByVal horario_func_fin As String, HoraSabIni As String, HoraSabFin As String, HoraDomIni As String, HoraDomFin As String, HoraFerIni As String, HoraFerFin As String)
        Dim cmd As New SqlCommand("", conn)

        Try

            'verifica se todas as ativididades possuem documentação emitida caso não, retorna mensagem para essa atividade
            If VerificaCnaeAlvara(cadastro, validade) = "N" Then
                Return ""
            End If

#Region " GERAÇÃO DO CODIGO "

            Dim numero_alvara As String = ""
            If numero_alvara = "" Then
                ' numero_alvara starts as "", so the number always comes from codigoautomatico.
                ' Its Integer result is stored here as text.
                numero_alvara = codigoautomatico(exercicio)
            End If
            If numero_alvara = "0" Then
                Return "Erro"
            End If
#End Region

            Dim msg As String = ""

#Region " VERIFICA SE EXISTE "
            ' Only a live licence, with data_exclusao NULL, for the same year and registration
            ' blocks a new one. An excluded licence does not.
            cmd.CommandText = "Select count(*) from tb_fiscal_alvara WHERE exercicio = @exercicio and cadastro = @cadastro and data_exclusao is null"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim qtd As Integer
            qtd = cmd.ExecuteScalar
            conn.Close()

            If qtd = 0 Then

#End Region

                cmd.CommandText = "INSERT INTO tb_fiscal_alvara(exercicio,numero_alvara,cadastro,validade,observacoes,datageracao,usuario,tipo,horario_func_ini,horario_func_fin,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin) VALUES (@exercicio,@numero_alvara,@cadastro,@validade,@observacoes,@datageracao,@usuario,@tipo,@horario_func_ini,@horario_func_fin,@HoraSabIni,@HoraSabFin,@HoraDomIni,@HoraDomFin,@HoraFerIni,@HoraFerFin)"
                ' The command still holds @exercicio and @cadastro from the count query. Adding
                ' them again without clearing would give duplicate parameter names, and the insert
                ' would fail.
                cmd.Parameters.Clear()
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                ' The text number is converted to a bigint when the command runs.
                cmd.Parameters.Add("@numero_alvara", SqlDbType.BigInt).Value = numero_alvara
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                cmd.Parameters.Add("@validade", SqlDbType.Date).Value = validade
                cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
                ' datageracao records the client machine's local time, and usuario records the
                ' code in WkCodUsuario.
                cmd.Parameters.Add("@datageracao", SqlDbType.DateTime).Value = Now
                cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo
                cmd.Parameters.Add("@horario_func_ini", SqlDbType.VarChar, 50).Value = horario_func_ini
                cmd.Parameters.Add("@horario_func_fin", SqlDbType.VarChar, 50).Value = horario_func_fin
                cmd.Parameters.Add("@HoraSabIni", SqlDbType.VarChar, 10).Value = HoraSabIni
                cmd.Parameters.Add("@HoraSabFin", SqlDbType.VarChar, 10).Value = HoraSabFin
                cmd.Parameters.Add("@HoraDomIni", SqlDbType.VarChar, 10).Value = HoraDomIni
                cmd.Parameters.Add("@HoraDomFin", SqlDbType.VarChar, 10).Value = HoraDomFin
                cmd.Parameters.Add("@HoraFerIni", SqlDbType.VarChar, 10).Value = HoraFerIni
                cmd.Parameters.Add("@HoraFerFin", SqlDbType.VarChar, 10).Value = HoraFerFin

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmd.ExecuteNonQuery()
                conn.Close()
            Else
                msg = "duplicado"
            End If

            Return msg
        Catch ex As Exception
            ' Any failure in the steps above, including an exception from the insert, becomes
            ' "Erro", which makes GerarAlvaras report an error after the batch.
            Return "Erro"
        End Try
    End Function


End Class
