''' <summary>
''' Runs the queries behind the debit/credit lookup screen and writes the results straight into the
''' controls of the default FrmDebitoCredito instance. Every method shares the one connection conn,
''' and the ones that open it themselves close it again before returning.
''' </summary>
Public Class dbDebitoCreditoConsulta

    'Limpa campos BD
    Public Sub Limpar()
        ' Clears the taxpayer code box and unselects both pick lists by setting a value of -1,
        ' which no listed code is expected to carry.
        FrmDebitoCredito.TxtContribuinte.Text = ""
        FrmDebitoCredito.CmbContribuinte.SelectedValue = -1
        FrmDebitoCredito.pnParcelamento.SelectedValue = -1
    End Sub


    'Alimenta Grid BD
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal limpar As String, ByVal contribuinte As String, ByVal sistema As String, ByVal tipo As String, ByVal cadastro As String, ByVal pagamento As String)
        ' Any exception raised below, including one from indexing a grid column that does not
        ' exist, ends the method with no message and leaves the grid as it was.
        Try
            Dim ds As New DataSet()
            ' Both joins are LEFT JOINs, so a record whose taxpayer or system code has no match
            ' still appears, with nome or descricao null. The order of this column list fixes the
            ' grid column indexes 0 to 27 used further down.
            Dim sQuery As String = "SELECT dbo.tb_controle_debito_credito.id, dbo.tb_controle_debito_credito.id_header_importa, dbo.tb_controle_debito_credito.seq_arquivo, dbo.tb_controle_debito_credito.credito_debito, dbo.tb_controle_debito_credito.data_operacao, dbo.tb_controle_debito_credito.contribuinte, " & _
                    "dbo.tb_contribuinte.nome, dbo.tb_controle_debito_credito.sistema, dbo.tb_sistemas.descricao, dbo.tb_controle_debito_credito.seqsistema, dbo.tb_controle_debito_credito.ano, dbo.tb_controle_debito_credito.mes, dbo.tb_controle_debito_credito.parcela, " & _
                    "dbo.tb_controle_debito_credito.cddivida, dbo.tb_controle_debito_credito.cdsubdivida, dbo.tb_controle_debito_credito.nossonumero, dbo.tb_controle_debito_credito.vencimento_original, dbo.tb_controle_debito_credito.pagamento, " & _
                    "dbo.tb_controle_debito_credito.credito, dbo.tb_controle_debito_credito.valor_original, dbo.tb_controle_debito_credito.valor_pago, dbo.tb_controle_debito_credito.ano_lancado, dbo.tb_controle_debito_credito.mes_lancado, " & _
                    "dbo.tb_controle_debito_credito.parcela_lancado, dbo.tb_controle_debito_credito.cddivida_lancado, dbo.tb_controle_debito_credito.cdsubdivida_lancado, dbo.tb_controle_debito_credito.vencimento, dbo.tb_controle_debito_credito.observacao " & _
                    "FROM dbo.tb_controle_debito_credito LEFT JOIN dbo.tb_sistemas ON dbo.tb_controle_debito_credito.sistema = dbo.tb_sistemas.codigo LEFT JOIN dbo.tb_contribuinte ON dbo.tb_controle_debito_credito.contribuinte = dbo.tb_contribuinte.codigo"

            ' The base condition lets every later filter start with "and". A non-empty limpar
            ' gives "id < 0", which returns no rows but keeps the same columns, so the grid is
            ' emptied and still gets its captions and widths.
            If limpar = "" Then
                sQuery = sQuery + " where id > 0"
            Else
                sQuery = sQuery + " where id < 0"
            End If

            ' Each placeholder added here must be matched by the AddWithValue under the same test
            ' below; if the two tests drift apart, the command fails on an undeclared variable.
            If contribuinte <> "" Then
                sQuery = sQuery & " and contribuinte = @contribuinte"
            End If

            If sistema <> "" Then
                sQuery = sQuery & " and sistema = @sistema"
            End If

            ' Any non-empty tipo other than "D" selects credits. For example, "X" yields
            ' credito_debito = 'C'.
            If tipo <> "" Then
                If tipo = "D" Then
                    sQuery = sQuery & " and tb_controle_debito_credito.credito_debito = 'D'"
                Else
                    sQuery = sQuery & " and tb_controle_debito_credito.credito_debito = 'C'"
                End If
            End If

            ' The cadastro filter compares against seqsistema, the column captioned
            ' "Guia\Cadastro" in the grid.
            If cadastro <> "" Then
                sQuery = sQuery + " and dbo.tb_controle_debito_credito.seqsistema = @cadastro"
            End If

            ' This is an exact match on the payment date. It only finds rows whose pagamento value
            ' equals the given day.
            If pagamento <> "" Then
                sQuery = sQuery + " and dbo.tb_controle_debito_credito.pagamento = @pagamento"
            End If

            ' Ordering by id keeps the grid in import order between refreshes.
            sQuery = sQuery + " order by id"

            Dim Comando As New SqlClient.SqlCommand(sQuery, conn)

            Try

                ' The connection is opened only if it is closed. The Finally block below closes it
                ' in every case, so it never stays open after this query.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                ' The adapter wraps Comando, so the parameters added through da.SelectCommand go
                ' onto Comando itself.
                Dim da As New SqlClient.SqlDataAdapter(Comando)

                If contribuinte <> "" Then
                    da.SelectCommand.Parameters.AddWithValue("@contribuinte", contribuinte)
                End If

                If sistema <> "" Then
                    da.SelectCommand.Parameters.AddWithValue("@sistema", sistema)
                End If

                If cadastro <> "" Then
                    da.SelectCommand.Parameters.AddWithValue("@cadastro", cadastro)
                End If

                If pagamento <> "" Then
                    Dim param1 As SqlClient.SqlParameter = da.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date)
                    param1.Value = pagamento
                End If

                ' With constraint checking off, filling this untyped DataSet never stops on a key
                ' or constraint conflict in the returned rows.
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New System.Exception("Erro BD : " + ex.Message)
            Catch ex As System.Exception
                ' Non-database errors are shown to the user and execution carries on to the
                ' binding. If no table was filled, ds.Tables(0) then throws and the outer Catch
                ' ends the method.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                Comando.Dispose()
            End Try

            ' Binding by the name of the first table keeps the grid on the only result set the
            ' query returns.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' Clears any column filter left from an earlier search, because an old filter would
            ' hide rows of the new result.
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            ' Auto width is turned off so the fixed widths below take effect and the 28 columns
            ' scroll horizontally instead of being squeezed.
            grid1.OptionsView.ColumnAutoWidth = False

            ' The columns are addressed by position, so inserting or reordering a field in the
            ' SELECT shifts every caption below onto the wrong data.
            grid1.Columns(0).Caption = "ID"
            grid1.Columns(0).Width = 20
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "ID Header"
            grid1.Columns(1).Width = 50
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Seq."
            grid1.Columns(2).Width = 30
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Tipo"
            grid1.Columns(3).Width = 30
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Dt. Operação"
            grid1.Columns(4).Width = 80
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Contrib."
            grid1.Columns(5).Width = 50
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            ' The taxpayer name has no caption and sits right after the taxpayer code column.
            grid1.Columns(6).Caption = ""
            grid1.Columns(6).Width = 120
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Sistema"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            ' The system description likewise has no caption and follows the system code.
            grid1.Columns(8).Caption = ""
            grid1.Columns(8).Width = 100
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

            grid1.Columns(9).Caption = "Guia\Cadastro"
            grid1.Columns(9).Width = 80
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

            grid1.Columns(10).Caption = "Ano"
            grid1.Columns(10).Width = 40
            grid1.Columns(10).Visible = True
            grid1.Columns(10).OptionsColumn.AllowEdit = False

            grid1.Columns(11).Caption = "Mês"
            grid1.Columns(11).Width = 30
            grid1.Columns(11).Visible = True
            grid1.Columns(11).OptionsColumn.AllowEdit = False

            grid1.Columns(12).Caption = "Parc."
            grid1.Columns(12).Width = 40
            grid1.Columns(12).Visible = True
            grid1.Columns(12).OptionsColumn.AllowEdit = False

            ' D and SD show cddivida and cdsubdivida. Columns 24 and 25 show the same pair as
            ' launched.
            grid1.Columns(13).Caption = "D"
            grid1.Columns(13).Width = 10
            grid1.Columns(13).Visible = True
            grid1.Columns(13).OptionsColumn.AllowEdit = False

            grid1.Columns(14).Caption = "SD"
            grid1.Columns(14).Width = 30
            grid1.Columns(14).Visible = True
            grid1.Columns(14).OptionsColumn.AllowEdit = False

            grid1.Columns(15).Caption = "Nosso Número"
            grid1.Columns(15).Width = 70
            grid1.Columns(15).Visible = True
            grid1.Columns(15).OptionsColumn.AllowEdit = False

            grid1.Columns(16).Caption = "Vencto. Original"
            grid1.Columns(16).Width = 80
            grid1.Columns(16).Visible = True
            grid1.Columns(16).OptionsColumn.AllowEdit = False

            grid1.Columns(17).Caption = "Pagamento"
            grid1.Columns(17).Width = 80
            grid1.Columns(17).Visible = True
            grid1.Columns(17).OptionsColumn.AllowEdit = False

            grid1.Columns(18).Caption = "Crédito"
            grid1.Columns(18).Width = 80
            grid1.Columns(18).Visible = True
            grid1.Columns(18).OptionsColumn.AllowEdit = False

            grid1.Columns(19).Caption = "Vlr. Original"
            grid1.Columns(19).Width = 80
            grid1.Columns(19).Visible = True
            grid1.Columns(19).OptionsColumn.AllowEdit = False

            grid1.Columns(20).Caption = "Vlr. Pago"
            grid1.Columns(20).Width = 80
            grid1.Columns(20).Visible = True
            grid1.Columns(20).OptionsColumn.AllowEdit = False

            grid1.Columns(21).Caption = "Ano Lançado"
            grid1.Columns(21).Width = 80
            grid1.Columns(21).Visible = True
            grid1.Columns(21).OptionsColumn.AllowEdit = False

            grid1.Columns(22).Caption = "Mês Lanç."
            grid1.Columns(22).Width = 80
            grid1.Columns(22).Visible = True
            grid1.Columns(22).OptionsColumn.AllowEdit = False

            grid1.Columns(23).Caption = "Parc. Lanç."
            grid1.Columns(23).Width = 80
            grid1.Columns(23).Visible = True
            grid1.Columns(23).OptionsColumn.AllowEdit = False

            grid1.Columns(24).Caption = "D/Lanç."
            grid1.Columns(24).Width = 50
            grid1.Columns(24).Visible = True
            grid1.Columns(24).OptionsColumn.AllowEdit = False

            grid1.Columns(25).Caption = "SD/Lanç."
            grid1.Columns(25).Width = 50
            grid1.Columns(25).Visible = True
            grid1.Columns(25).OptionsColumn.AllowEdit = False

            grid1.Columns(26).Caption = "Vencto/Lanç."
            grid1.Columns(26).Width = 90
            grid1.Columns(26).Visible = True
            grid1.Columns(26).OptionsColumn.AllowEdit = False

            grid1.Columns(27).Caption = "Observação"
            grid1.Columns(27).Width = 200
            grid1.Columns(27).Visible = True
            grid1.Columns(27).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try

    End Sub


    'Alimenta Combo Contribuinte
    Public Sub AlimentaContribuinte()
        Try
            ' Only taxpayers with no dt_exclusao are listed, sorted by name. Fill opens and closes
            ' conn by itself when it is closed.
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            ' The combo shows nome and returns codigo as SelectedValue, which is what Limpar
            ' resets with -1.
            FrmDebitoCredito.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmDebitoCredito.CmbContribuinte.DisplayMember = "nome"
            FrmDebitoCredito.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub AlimentaSistema()
        Try
            Dim sQuery As String = ""
            ' When CadSis.wkUsuarioAgua is "Sim", the list is limited to system codes 1 and 6. Any
            ' other value lists every system.
            If CadSis.wkUsuarioAgua = "Sim" Then
                ' The display text joins code and description; a code of 6 shows as "6 - " followed
                ' by the description. CAST to varchar(max) keeps the whole description.
                sQuery = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                sQuery = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If


            Dim da As New SqlClient.SqlDataAdapter(sQuery, conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            ' The system pick list is bound to pnParcelamento, showing coluna12 and returning
            ' codigo.
            FrmDebitoCredito.pnParcelamento.DataSource = ds.Tables(0).DefaultView
            FrmDebitoCredito.pnParcelamento.DisplayMember = "coluna12"
            FrmDebitoCredito.pnParcelamento.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'Busca Contribuinte
    Public Function BuscaContribuinte(ByVal codigo As Double)

        ' Counts taxpayers with the given code, including those with a dt_exclusao, unlike the
        ' pick list. It returns "Erro" when the count is 0 and an empty string otherwise. The
        ' return type is undeclared, so callers receive an Object.
        Dim comando As New SqlClient.SqlCommand("", conn)
        ' The code is concatenated into the SQL text instead of being passed as a parameter. For
        ' example, 123 produces "where codigo = 123".
        comando.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo & ""
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' count(*) always returns one row, so ExecuteScalar never yields Nothing here and the
        ' conversion to Integer is direct.
        Dim resultado As Integer
        Try
            resultado = CType(comando.ExecuteScalar(), Integer)
        Finally
            ' The connection is closed before the result is examined, even after an error,
            ' matching the other methods, which leave conn closed.
            conn.Close()
            comando.Dispose()
        End Try

        If resultado = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function
End Class
