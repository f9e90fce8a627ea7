' Loads the filter controls of FrmConsultaCertidaoDivida, looks up legal-basis text for an
' exercise year, and fills grids with execution batches and the debts in one batch. All queries
' share the connection conn. The loaders let SqlDataAdapter.Fill open and close it, while Consulta
' and DetalhamentoParcelamento open it when closed and close it in a Finally block. Errors mostly
' end in a message box or are swallowed, so callers get an empty string or an unchanged grid
' rather than an exception.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class dbConsultaCertidaoDivida
#Region "Métodos de  carregamento"


    ''' <summary>
    ''' Resets the filters that Consulta reads; each emptied text box makes Consulta leave its
    ''' condition out of the query.
    ''' </summary>
    Public Sub Limpar()
        With FrmConsultaCertidaoDivida
            .CmbSistema.SelectedValue = -1
            .TxtDataIni.Text = ""
            .TxtDataFin.Text = ""
            .TxtExercicioIni.Text = ""
            .TxtExercicioFin.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' The display text is "codigo - descricao", with the whole descricao through CAST to
    ''' varchar(max). Any error is shown and the combo stays unbound.
    ''' </summary>
    Public Sub AlimentaSistema()

        Try
            Dim sql As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)

            Dim ds12 As New DataSet
            sql.Fill(ds12)

            ' Binding DefaultView with ValueMember codigo makes SelectedValue return the system
            ' code, while the user sees the combined coluna12 text.
            With FrmConsultaCertidaoDivida.CmbSistema
                .DataSource = ds12.Tables(0).DefaultView
                .DisplayMember = "coluna12"
                .ValueMember = "codigo"
            End With


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub


    ''' <summary>
    ''' Returns leicobranca for the year from a non-deleted tb_indice row, or an empty string when
    ''' there is no row, the value is NULL, or the query fails. With no As clause, the return type
    ''' is Object.
    ''' </summary>
    Public Function BuscaFundamentoMulta(ByVal exercicio As Integer)
        Try
            Dim mensagem As String = ""
            Dim ds As New DataSet
            Dim sql12 As New SqlDataAdapter("Select leicobranca from tb_indice where exercicio = @exercicio and dt_exclusao is null", conn)
            ' The Integer year is sent as BigInt, which widens it without loss.
            sql12.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            sql12.Fill(ds)

            ' The query has no ORDER BY, so if several rows match, which one comes first is up to
            ' the server.
            If (ds.Tables(0).Rows.Count > 0) Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not (IsDBNull(dr("leicobranca"))) Then
                    mensagem = dr("leicobranca")
                End If

            End If
            Return mensagem

        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""

        End Try
    End Function


    ''' <summary>
    ''' Same lookup as BuscaFundamentoMulta, reading the interest column leicobranca_juros, with the
    ''' same empty-string results on no row, NULL or error.
    ''' </summary>
    Public Function BuscaFundamentoJuros(ByVal exercicio As Integer)
        Try
            Dim mensagem As String = ""
            Dim ds As New DataSet
            Dim sql12 As New SqlDataAdapter("Select leicobranca_juros from tb_indice where exercicio = @exercicio and dt_exclusao is null", conn)
            sql12.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            sql12.Fill(ds)

            If (ds.Tables(0).Rows.Count > 0) Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not (IsDBNull(dr("leicobranca_juros"))) Then
                    mensagem = dr("leicobranca_juros")
                End If

            End If
            Return mensagem

        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""

        End Try
    End Function


    ''' <summary>
    ''' Takes observacao from the row with the highest mes that has non-empty text. For example, if
    ''' months 3 and 7 both have text, month 7's is returned.
    ''' </summary>
    Public Function BuscaFundamentoCorre(ByVal exercicio As Integer)
        Try
            Dim mensagem As String = ""
            Dim ds As New DataSet
            Dim sql12 As New SqlDataAdapter("Select top 1 observacao from tb_referencia where exercicio = @exercicio and not observacao is null and observacao <> '' order by mes desc", conn)
            sql12.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            sql12.Fill(ds)

            If (ds.Tables(0).Rows.Count > 0) Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not (IsDBNull(dr("observacao"))) Then
                    mensagem = dr("observacao")
                End If

            End If
            Return mensagem

        Catch ex As Exception
            ' Unlike the other two lookups, a failure here shows no message and just returns an
            ' empty string.
            Return ""

        End Try
    End Function

#End Region
#Region "Métodos de Consulta"
    ''' <summary>
    ''' Builds the batch query from optional filters, where an empty string skips a filter. It binds
    ''' the result to the form's DtGrid and sets column widths and headers by position.
    ''' </summary>
    Public Sub Consulta(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal sistema As String, ByVal exercicio_ini As String, ByVal exercicio_fin As String)
        Try
            Dim ds As New DataSet
            Dim sql As String


            ' Qtd counts distinct non-deleted certificate numbers per batch, so one certificate
            ' with several debt rows counts once.
            sql = "SELECT tb_execucao.id, tb_execucao.data_geracao,(SELECT count(DISTINCT tb_execucao_debitos.certidao_numero) from tb_execucao_debitos where tb_execucao_debitos.data_exclusao is null and tb_execucao_debitos.id_execucao=tb_execucao.id) as Qtd, tb_execucao.usuario, tb_execucao.sistema, tb_execucao.exercicio_inicial, tb_execucao.exercicio_final, tb_execucao.executa_parcelamento, tb_execucao.divida, tb_execucao.valor_acima, tb_execucao.tipo_execucao FROM tb_execucao WHERE not tb_execucao.id is null "


            ' The date range applies only when both dates are given; a single date on its own is
            ' ignored.
            If datainicial <> "" And datafinal <> "" Then
                ' Style 23 renders data_geracao as yyyy-mm-dd without the time. The BETWEEN is
                ' then a string comparison in that format and includes the whole final day.
                sql = sql & " and CONVERT(CHAR(10),data_geracao,23) BETWEEN @datainicial and @datafinal"

            End If

            If sistema <> "" Then
                sql = sql & " and tb_execucao.sistema = @sistema"
            End If
            ' Both exercise filters are exact matches on their own column, not a range.
            If exercicio_ini <> "" Then
                sql = sql & " and tb_execucao.exercicio_inicial = @exercicio_ini"
            End If

            If exercicio_fin <> "" Then
                sql = sql & " and tb_execucao.exercicio_final = @exercicio_fin"
            End If


            sql = sql & " ORDER BY tb_execucao.id"

            'Ordenaçao

            Dim cmd As New SqlCommand(sql, conn)

            ' Parameters are added under the same conditions as their clauses, so every
            ' placeholder in the SQL gets a value.
            If datainicial <> "" And datafinal <> "" Then
                ' Expects dd/mm/yyyy input and rebuilds it as yyyy-mm-dd from characters 7–10, 4–5
                ' and 1–2, matching the CONVERT format above.
                cmd.Parameters.Add("@datainicial", SqlDbType.VarChar).Value = Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2)
                cmd.Parameters.Add("@datafinal", SqlDbType.VarChar).Value = Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2)
            End If
            If sistema <> "" Then
                cmd.Parameters.Add("@sistema", SqlDbType.VarChar).Value = sistema
            End If
            If exercicio_ini <> "" Then
                cmd.Parameters.Add("@exercicio_ini", SqlDbType.VarChar).Value = exercicio_ini
            End If
            If exercicio_fin <> "" Then
                cmd.Parameters.Add("@exercicio_fin", SqlDbType.VarChar).Value = exercicio_fin
            End If

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlDataAdapter(cmd)
                ' EnforceConstraints is off, so Fill does not check constraints on the loaded
                ' rows.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' After a failure here, the DataSet has no table. ds.Tables(0) below then throws,
                ' the outer empty Catch takes it, and the grid keeps its previous contents.
                MsgBox(ex.Message)
            Finally
                ' Closes conn even when it was already open before the call.
                conn.Close()
                cmd.Dispose()
            End Try


            With FrmConsultaCertidaoDivida.DtGrid
                .DataSource = ds
                .DataMember = ds.Tables(0).ToString
                .RowHeadersVisible = False
                ' Column indexes follow the SELECT order, so adding or moving a selected column
                ' shifts every width and header below.
                .Columns(0).Width = 100
                ' The id column stays in the bound data but is hidden from view.
                .Columns(0).Visible = False
                .Columns(1).Width = 120
                .Columns(2).Width = 120
                .Columns(3).Width = 80
                .Columns(4).Width = 80
                .Columns(5).Width = 120
                .Columns(6).Width = 120
                .Columns(7).Width = 170
                .Columns(8).Width = 170
                .Columns(9).Width = 120
                .Columns(10).Width = 120

                .Columns(0).HeaderText = "ID"
                .Columns(1).HeaderText = "Data Geração"
                .Columns(2).HeaderText = "Qtd. Certidão"
                .Columns(3).HeaderText = "Usuário"
                .Columns(4).HeaderText = "Sistema"
                .Columns(5).HeaderText = "Exercicio Inicial"
                .Columns(6).HeaderText = "Exercicio Final"
                .Columns(7).HeaderText = "Executa Parcelamento"
                .Columns(8).HeaderText = "Divida"
                .Columns(9).HeaderText = "Valor Acima"
                .Columns(10).HeaderText = "Tipo Execução"


            End With

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Lists the non-deleted debts of one batch, sorted by certificate year and number, into the
    ''' grid it is given.
    ''' </summary>
    Public Sub DetalhamentoParcelamento(ByVal grid As DataGridView, ByVal id_execucao As String)
        Try
            Dim ds As New DataSet
            Dim sql As String

            ' The inner join drops debts whose contributor has no tb_contribuinte row, and deleted
            ' debts are left out, as in the Qtd shown in the batch list, which counts distinct
            ' non-deleted certificate numbers.
            sql = "SELECT tb_execucao_debitos.id, tb_execucao_debitos.id_execucao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, convert(VARCHAR,tb_execucao_debitos.contribuinte) + '-' + convert(varchar, tb_contribuinte.nome), tb_execucao_debitos.sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.valor_corrigido FROM tb_execucao_debitos " & _
            "inner join tb_contribuinte on tb_execucao_debitos.contribuinte = tb_contribuinte.codigo " & _
            " WHERE tb_execucao_debitos.id_execucao= @id_execucao"


            sql = sql & " and tb_execucao_debitos.data_exclusao is null"
            sql = sql & " ORDER BY tb_execucao_debitos.certidao_exercicio,tb_execucao_debitos.certidao_numero"

            'Ordenaçao

            Dim cmd As New SqlCommand(sql, conn)
            ' A Nothing id becomes an empty string, so the parameter is always sent with a value.
            cmd.Parameters.Add("@id_execucao", SqlDbType.VarChar).Value = If(id_execucao, "")
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDbException
                ' Same error handling as Consulta: after a shown error, ds.Tables(0) fails, and
                ' the outer Catch leaves the grid untouched.
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            With grid
                .DataSource = ds
                .DataMember = ds.Tables(0).ToString
                .RowHeadersVisible = False
                .Columns(0).Visible = False
                .Columns(0).Width = 50
                .Columns(1).Width = 100
                .Columns(2).Width = 100
                .Columns(3).Width = 120
                ' Column 4 is the unnamed code-name expression, which gets the widest column
                ' because it holds the contributor's name.
                .Columns(4).Width = 300
                .Columns(5).Width = 120
                .Columns(6).Width = 120
                .Columns(7).Width = 160

                .Columns(0).HeaderText = "ID"
                .Columns(1).HeaderText = "ID Execução"
                .Columns(2).HeaderText = "Exercicio"
                .Columns(3).HeaderText = "Certidão Numero"
                .Columns(4).HeaderText = "Contribuinte"
                .Columns(5).HeaderText = "Sistema"
                .Columns(6).HeaderText = "Cadastro"
                .Columns(7).HeaderText = "Valor Corrigido"


            End With

        Catch ex As Exception
        End Try


    End Sub


#End Region

End Class
