Imports System.Data.SqlClient

''' <summary>
''' Drives the permit-generation form: it fills the business grid, lets the clerk mark rows, and for
''' each marked row checks the required documents, skips businesses that already hold a permit,
''' numbers the new permit and inserts it. It reads and writes the form's controls directly and
''' shares the connection `conn` for every query.
''' </summary>
Public Class dbFiscalGeracaoAlvara
    ''' <summary>
    ''' Resets the form for a new run. It clears the grid's columns along with its data source, so
    ''' the next ALIMENTA_GRID call rebuilds the columns from the query's own column list.
    ''' </summary>
    Public Sub Limpar()
        FrmFiscalGeracaoAlvara.TxtExercicio.Text = WkExercicio
        FrmFiscalGeracaoAlvara.TxtObservacoes.Text = ""

        FrmFiscalGeracaoAlvara.GridConsulta.DataSource = Nothing
        FrmFiscalGeracaoAlvara.GridConsulta.Refresh()
        FrmFiscalGeracaoAlvara.GridView1.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Loads every active business that is inside the municipality into the grid. The filter keeps
    ''' rows where `data_cancelamento` is null and `fora_municipio` is not 'S', sorted by company
    ''' name. The column setup below works by position, so its order must match the SELECT list.
    ''' </summary>
    Public Sub ALIMENTA_GRID(consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView)

        Try
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()

            Dim sql As String
            ' The first column is a BIT set to 0, so every row starts unmarked. Marcar,
            ' VerificaMarcacao and GerarAlvaras read and write it as "Selecao". The two `nome`
            ' columns are told apart only by the captions given below.
            sql = "SELECT CONVERT (BIT,'0') AS selecao, dbo.tb_cadastro_fiscal.cadastro, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_cadastro_fiscal.nomefantasia, dbo.tb_cadastro_fiscal.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.logradouro, dbo.tb_logradouro.nome, dbo.tb_cadastro_fiscal.numero, dbo.tb_cadastro_fiscal.bairro FROM dbo.tb_cadastro_fiscal INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo WHERE data_cancelamento IS NULL and fora_municipio <> 'S' ORDER BY razaosocial"
            Dim ad As New SqlDataAdapter(sql, CadSis.conn)
            Dim ds As New DataSet
            ad.Fill(ds)
            consultaGridControl.DataSource = ds
            consultaGridControl.DataMember = ds.Tables(0).ToString
            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsFilter.AllowFilterEditor = False

            ' The index starts at -1 and is incremented before each block, so the first block sets
            ' up column 0 (the selection column). Adding or removing a field in the SELECT shifts
            ' every caption after it.
            Dim i As Integer = -1

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "S"
            consultaGridView.Columns(i).Width = 10
            ' The selection checkbox is the only editable column. All other columns are read-only,
            ' so the clerk can change only the marks.
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = True
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Cadastro"
            consultaGridView.Columns(i).Width = 40
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Razao Social"
            consultaGridView.Columns(i).Width = 100
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Nome Fantasia"
            consultaGridView.Columns(i).Width = 100
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Contrib."
            consultaGridView.Columns(i).Width = 40
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Nome\Raz."
            consultaGridView.Columns(i).Width = 100
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "CPF\CNPJ."
            consultaGridView.Columns(i).Width = 60
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Logr."
            consultaGridView.Columns(i).Width = 20
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Endereço"
            consultaGridView.Columns(i).Width = 100
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Numero"
            consultaGridView.Columns(i).Width = 30
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i = i + 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Bairro"
            consultaGridView.Columns(i).Width = 60
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False


        Catch ex As Exception
            ' Any failure, in the query or in the column setup, ends in this one message. The grid
            ' may then be left half-configured.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Sets or clears the mark on every row of the grid's bound DataSet, not just the filtered or
    ''' visible rows.
    ''' </summary>
    Public Sub Marcar(ByVal marcar As Boolean)
        Dim ds As New DataSet
        ds = FrmFiscalGeracaoAlvara.GridConsulta.DataSource
        For Each row As DataRow In ds.Tables(0).Rows
            If marcar = True Then
                row.Item("Selecao") = True
            Else
                row.Item("Selecao") = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the `descricao` text of the message with the given code. It returns an empty string
    ''' when no row matches or when the description is null, so callers can always concatenate the
    ''' result.
    ''' </summary>
    Public Function BuscaMensagem(ByVal codigo As Integer)
        Dim mensagem As String = ""
        Dim ds As New DataSet
        Dim ad As New SqlDataAdapter("Select * from tb_mensagens where codigo = @codigo", conn)
        ad.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        ad.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim DR1 As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(DR1("descricao")) Then mensagem = DR1("descricao").ToString Else mensagem = ""
        End If
        Return mensagem
    End Function
    ''' <summary>
    ''' Loads the grid only when it has no rows. Calling it again after the clerk has marked rows
    ''' keeps those marks instead of reloading.
    ''' </summary>
    Public Sub Inicio()

        Dim ds As New DataSet
        ds = FrmFiscalGeracaoAlvara.GridConsulta.DataSource

        If FrmFiscalGeracaoAlvara.GridView1.RowCount = 0 Then ALIMENTA_GRID(FrmFiscalGeracaoAlvara.GridConsulta, FrmFiscalGeracaoAlvara.GridView1)

    End Sub
    ''' <summary>
    ''' Returns "S" if at least one row is marked and an empty string otherwise. The loop still
    ''' visits every row after finding a mark.
    ''' </summary>
    Public Function VerificaMarcacao()
        Dim algumMarcado As String = ""
        Dim ds As New DataSet
        ds = FrmFiscalGeracaoAlvara.GridConsulta.DataSource
        For Each row As DataRow In ds.Tables(0).Rows
            If row.Item("Selecao") = True Then
                algumMarcado = "S"
            End If
        Next
        Return algumMarcado
    End Function
    ''' <summary>
    ''' Returns "S" when the business holds every document type that its CNAE codes require, with
    ''' each document active and still valid on `validade`. It returns "N" otherwise, and also
    ''' returns "N" on any error.
    ''' </summary>
    Public Function VerificaCnaeAlvara(ByVal cadastro As Double, ByVal validade As Date)

        Try

            Dim retorno As String = "S"
            Dim dsQtd As New DataSet
            ' Produces one row per required CNAE and document-type pair. `qtd` counts that
            ' business's non-deleted documents of that type whose validity reaches at least the
            ' permit's date. If the business has no CNAE that requires documents, the query
            ' returns no rows and the result stays "S".
            Dim adQtd As New SqlDataAdapter("SELECT dbo.tb_cadastro_fiscal_cnae.cadastro, dbo.tb_cadastro_fiscal_cnae.cnae, dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento, ( SELECT COUNT (*) FROM tb_fiscal_documentos_alvara WHERE dbo.tb_cadastro_fiscal_cnae.cadastro = dbo.tb_fiscal_documentos_alvara.cadastro AND dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento = dbo.tb_fiscal_documentos_alvara.codigo_tipodocumento and tb_fiscal_documentos_alvara.data_exclusao is null AND tb_fiscal_documentos_alvara.validade >= @validade ) AS qtd FROM dbo.tb_cadastro_fiscal_cnae INNER JOIN dbo.tb_cnae_fiscal_documentos ON dbo.tb_cadastro_fiscal_cnae.cnae = dbo.tb_cnae_fiscal_documentos.cnae WHERE tb_cadastro_fiscal_cnae.cadastro = @cadastro GROUP BY dbo.tb_cadastro_fiscal_cnae.cadastro, dbo.tb_cadastro_fiscal_cnae.cnae, dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento", conn)
            adQtd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adQtd.SelectCommand.Parameters.Add("@validade", SqlDbType.Date).Value = validade
            adQtd.Fill(dsQtd)
            For Each row As DataRow In dsQtd.Tables(0).Rows
                ' One missing or expired document type is enough to refuse. For example, if
                ' document types 3 and 7 are required and only type 3 is still valid, type 7 has
                ' `qtd` 0 and the result is "N".
                If row.Item("qtd") = 0 Then
                    retorno = "N"
                End If
            Next
            Return retorno
        Catch ex As Exception
            Return "N"
        End Try

    End Function
    ''' <summary>
    ''' Returns the next permit number for `exercicio`, the year passed to Gravar. It returns 1
    ''' when the year has no permits and 0 on any error.
    ''' </summary>
    Public Function codigoautomatico(ByVal exercicio As Integer)

        Try
            Dim cmdConta As New SqlCommand("", conn)
            Dim codigoQuant As Integer
            Dim maiorcodigo As Integer

            ' The count includes deleted permits, while the MAX below excludes them. The first
            ' query only decides whether to look for a maximum at all.
            cmdConta.CommandText = "Select count(*) from tb_fiscal_alvara where exercicio = @exercicio"
            cmdConta.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmdConta.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            codigoQuant = cmdConta.ExecuteScalar()
            conn.Close()

            If codigoQuant > 0 Then
                cmdConta.CommandText = "Select isnull(max(numero_alvara),0) from tb_fiscal_alvara where exercicio = @exercicio and data_exclusao is null"
                cmdConta.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' The next number is the highest non-deleted number plus one. For example, if the
                ' largest number is 41, the new permit gets 42.
                maiorcodigo = cmdConta.ExecuteScalar() + 1
                conn.Close()
                Return maiorcodigo
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Generates one permit per marked grid row, using the year, validity date and observations
    ''' typed by the clerk. It returns an empty string when the loop finishes without a failed
    ''' write, a message when a write failed, and the exception message if anything throws.
    ''' </summary>
    Public Function GerarAlvaras(ByVal exercicio As Integer, ByVal vencimento As Date, ByVal observacoes As String)

        Try
            Dim retornoGravar As String = ""
            Dim cadastro As Double = 0
            Dim MensagemAlvara As Integer = 0
            Dim duplicado As String = ""
            Dim erroGravacao As String = ""
            ' The hour variables and `MensagemAlvara` are declared once outside the loop. Every
            ' field is reassigned on each marked row, including the empty or zero defaults, so no
            ' value from one business carries into the next.
            Dim HoraFuncIni, HoraFuncFin, HoraSabIni, HoraSabFin, HoraDomIni, HoraDomFin, HoraFerIni, HoraFerFin As String
            Dim dr As New DataSet
            HoraFuncIni = ""
            HoraFuncFin = ""
            HoraSabIni = ""
            HoraSabFin = ""
            HoraDomIni = ""
            HoraDomFin = ""
            HoraFerIni = ""
            HoraFerFin = ""

            dr = FrmFiscalGeracaoAlvara.GridConsulta.DataSource
            For Each row As DataRow In dr.Tables(0).Rows
                If row.Item("Selecao") = True Then

                    cadastro = row.Item("cadastro")
                    ' Each business starts from the clerk's own text, so a warning added for one
                    ' business does not build up on later ones.
                    Dim observacoesAlvara As String = observacoes

                    'Caso exista mensagem de advertencia para o Cnpj ou Cfp selecionado
                    Dim dsMensagem As New DataSet
                    Dim adMensagem As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
                    adMensagem.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                    adMensagem.Fill(dsMensagem)

                    ' Reads the first row for the business. If the business no longer exists, this
                    ' line throws and the whole run stops in the Catch, leaving the permits
                    ' already inserted in place.
                    Dim DR1 As DataRow = dsMensagem.Tables(0).Rows(0)
                    If Not IsDBNull(DR1("codigo_mensagem")) Then MensagemAlvara = DR1("codigo_mensagem").ToString Else MensagemAlvara = 0
                    If MensagemAlvara <> 0 Then
                        ' The business's warning message is appended after a " - ". For example,
                        ' "Renovação" combined with message text "Pendência" is stored as
                        ' "Renovação - Pendência". An empty observation gives " - Pendência".
                        observacoesAlvara = observacoesAlvara & " - " & BuscaMensagem(MensagemAlvara)
                    End If

                    If Not IsDBNull(DR1("horario_func_ini")) Then HoraFuncIni = DR1("horario_func_ini") Else HoraFuncIni = ""
                    If Not IsDBNull(DR1("horario_func_Fin")) Then HoraFuncFin = DR1("horario_func_fin") Else HoraFuncFin = ""
                    If Not IsDBNull(DR1("HoraSabIni")) Then HoraSabIni = DR1("HoraSabIni") Else HoraSabIni = ""
                    If Not IsDBNull(DR1("HoraSabFin")) Then HoraSabFin = DR1("HoraSabFin") Else HoraSabFin = ""
                    If Not IsDBNull(DR1("HoraDomIni")) Then HoraDomIni = DR1("HoraDomIni") Else HoraDomIni = ""
                    If Not IsDBNull(DR1("HoraDomFin")) Then HoraDomFin = DR1("HoraDomFin") Else HoraDomFin = ""
                    If Not IsDBNull(DR1("HoraFerIni")) Then HoraFerIni = DR1("HoraFerIni") Else HoraFerIni = ""
                    If Not IsDBNull(DR1("HoraFerFin")) Then HoraFerFin = DR1("HoraFerFin") Else HoraFerFin = ""

                    ' Passes 0 as the permit type. The vencimento date becomes the validity date
                    ' that Gravar also uses for the document check.
                    retornoGravar = Gravar(exercicio, cadastro, vencimento, observacoesAlvara, 0, HoraFuncIni, HoraFuncFin, HoraSabIni, HoraSabFin, HoraDomIni, HoraDomFin, HoraFerIni, HoraFerFin)
                    ' Only the "duplicado" and "Erro" results are recorded, each for one message
                    ' after the loop. A business skipped for missing documents moves on to the
                    ' next row without a message.
                    If retornoGravar = "duplicado" Then duplicado = "S"
                    If retornoGravar = "Erro" Then erroGravacao = "S"

                End If
            Next

            If duplicado = "S" Then
                ' One message covers every duplicate in the run. It does not name which businesses
                ' were skipped.
                MsgBox("Foram encontrados alvará(s) emitido(s) anteriormente(s), os mesmos não foram gerados!")
            End If
            If erroGravacao = "S" Then Return "Não foi possível gerar um ou mais alvarás."
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function
    ''' <summary>
    ''' Inserts one permit for a business and year after the checks pass. It returns an empty string
    ''' when the permit is inserted or skipped for documents, "duplicado" when a non-deleted permit
    ''' already exists for that year, and "Erro" on any exception or failed numbering. Each command
    ''' opens the shared connection if it is closed and closes it afterwards.
    ''' </summary>
    Public Function Gravar(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal validade As Date, ByVal observacoes As String, ByVal tipo As Integer, ByVal horario_func_ini As String, ByVal horario_func_fin As String, ByVal HoraSabIni As String, ByVal HoraSabFin As String, ByVal HoraDomIni As String, ByVal HoraDomFin As String, ByVal HoraFerIni As String, ByVal HoraFerFin As String)

        Dim cmd As New SqlCommand("", conn)
        Dim quantidade As Integer
        Dim numeroAlvara As String = ""
        Dim retorno As String = ""

        Try

            'Caso o cnae do cliente nao possua documento de alvara cadastrado ou com validade em dia.
            If VerificaCnaeAlvara(cadastro, validade) = "N" Then
                Return ""
            End If

            ' `numeroAlvara` is always empty here, so a number is fetched on every call. It is
            ' fetched before the duplicate check but is stored only if the insert happens.
            If numeroAlvara = "" Then numeroAlvara = codigoautomatico(exercicio)
            If numeroAlvara = "0" Then Return "Erro"
            ' Deleted permits (those with `data_exclusao` set) are not counted, so a business
            ' whose permit for the year was deleted can be issued a new one.
            cmd.CommandText = "Select count(*) from tb_fiscal_alvara WHERE exercicio = @exercicio and cadastro = @cadastro and data_exclusao is null"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            quantidade = cmd.ExecuteScalar()
            conn.Close()

            If quantidade = 0 Then

                ' The same command object is reused. Without clearing, `@exercicio` and
                ' `@cadastro` would be added a second time and the INSERT would fail on the
                ' duplicate parameter names.
                cmd.Parameters.Clear()
                cmd.CommandText = "INSERT INTO tb_fiscal_alvara(exercicio,numero_alvara,cadastro,validade,observacoes,datageracao,usuario,tipo,horario_func_ini,horario_func_fin,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin) VALUES (@exercicio,@numero_alvara,@cadastro,@validade,@observacoes,@datageracao,@usuario,@tipo,@horario_func_ini,@horario_func_fin,@HoraSabIni,@HoraSabFin,@HoraDomIni,@HoraDomFin,@HoraFerIni,@HoraFerFin)"
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                ' The number arrives as a string from codigoautomatico and is sent as a BigInt. If
                ' numbering failed, Gravar has already returned "Erro".
                cmd.Parameters.Add("@numero_alvara", SqlDbType.BigInt).Value = numeroAlvara
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                cmd.Parameters.Add("@validade", SqlDbType.Date).Value = validade
                cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
                ' The generation timestamp is the client machine's clock, and the user is the
                ' session's `WkCodUsuario`.
                cmd.Parameters.Add("@datageracao", SqlDbType.DateTime).Value = Now
                cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo
                ' The weekday hours are limited to 50 characters. The Saturday, Sunday and holiday
                ' hours are limited to 10.
                cmd.Parameters.Add("@horario_func_ini", SqlDbType.VarChar, 50).Value = horario_func_ini
                cmd.Parameters.Add("@horario_func_fin", SqlDbType.VarChar, 50).Value = horario_func_fin
                cmd.Parameters.Add("@HoraSabIni", SqlDbType.VarChar, 10).Value = HoraSabIni
                cmd.Parameters.Add("@HoraSabFin", SqlDbType.VarChar, 10).Value = HoraSabFin
                cmd.Parameters.Add("@HoraDomIni", SqlDbType.VarChar, 10).Value = HoraDomIni
                cmd.Parameters.Add("@HoraDomFin", SqlDbType.VarChar, 10).Value = HoraDomFin
                cmd.Parameters.Add("@HoraFerIni", SqlDbType.VarChar, 10).Value = HoraFerIni
                cmd.Parameters.Add("@HoraFerFin", SqlDbType.VarChar, 10).Value = HoraFerFin
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()

            Else

                ' Nothing is written in this case. The caller uses this value to show its single
                ' duplicate warning.
                retorno = "duplicado"

            End If

            Return retorno

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

End Class
