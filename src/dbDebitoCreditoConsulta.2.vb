' Backs a debit/credit query form by filling its taxpayer and system combo boxes, resetting its
' filters, loading matching rows of tb_controle_debito_credito into a DevExpress grid and checking
' whether a taxpayer code exists. Every query runs on the shared connection conn, declared outside
' this class. AlimentaGrid and BuscaContribuinte open it when it is closed and close it when they
' finish. The two combo loaders leave opening to SqlDataAdapter.Fill, which opens a closed
' connection and closes it again.
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid

Public Class dbDebitoCreditoConsulta

    ''' <summary>
    ''' Puts -1 as the selected value of both combo boxes and empties the taxpayer text box,
    ''' dropping the choices made for a previous query.
    ''' </summary>
    Sub Limpar()

        FrmDebitoCredito.TxtContribuinte.Text = ""
        FrmDebitoCredito.CmbContribuinte.SelectedValue = -1


        ' pnParcelamento is the combo that AlimentaSistema binds to tb_sistemas, so this resets
        ' the system filter.
        FrmDebitoCredito.pnParcelamento.SelectedValue = -1

    End Sub

    ''' <summary>
    ''' Builds one SELECT that joins the taxpayer name and the system description, appends a filter
    ''' for each non-empty argument, fills a DataSet and binds it to the grid. It then styles the
    ''' grid columns by position. An empty string always means no filter on that field.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As GridControl, ByVal grid1 As GridView, ByVal limpar As String, ByVal contribuinte As String, ByVal sistema As String, ByVal tipo As String, ByVal cadastro As String, ByVal pagamento As String)

        Try

            Dim ds As New DataSet

            Dim cmd As String = "SELECT dbo.tb_controle_debito_credito.id, dbo.tb_controle_debito_credito.id_header_importa, dbo.tb_controle_debito_credito.seq_arquivo, dbo.tb_controle_debito_credito.credito_debito, dbo.tb_controle_debito_credito.data_operacao, dbo.tb_controle_debito_credito.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_controle_debito_credito.sistema, dbo.tb_sistemas.descricao, dbo.tb_controle_debito_credito.seqsistema, dbo.tb_controle_debito_credito.ano, dbo.tb_controle_debito_credito.mes, dbo.tb_controle_debito_credito.parcela, dbo.tb_controle_debito_credito.cddivida, dbo.tb_controle_debito_credito.cdsubdivida, dbo.tb_controle_debito_credito.nossonumero, dbo.tb_controle_debito_credito.vencimento_original, dbo.tb_controle_debito_credito.pagamento, dbo.tb_controle_debito_credito.credito, dbo.tb_controle_debito_credito.valor_original, dbo.tb_controle_debito_credito.valor_pago, dbo.tb_controle_debito_credito.ano_lancado, dbo.tb_controle_debito_credito.mes_lancado, dbo.tb_controle_debito_credito.parcela_lancado, dbo.tb_controle_debito_credito.cddivida_lancado, dbo.tb_controle_debito_credito.cdsubdivida_lancado, dbo.tb_controle_debito_credito.vencimento, dbo.tb_controle_debito_credito.observacao FROM dbo.tb_controle_debito_credito LEFT JOIN dbo.tb_sistemas ON dbo.tb_controle_debito_credito.sistema = dbo.tb_sistemas.codigo LEFT JOIN dbo.tb_contribuinte ON dbo.tb_controle_debito_credito.contribuinte = dbo.tb_contribuinte.codigo"
            ' The base condition lets every later filter be appended with "and". A non-empty
            ' limpar switches it to id < 0, which shows the grid with its columns but, where ids
            ' are positive, with no rows.
            If limpar = "" Then
                cmd = cmd & " where id > 0"
            Else
                cmd = cmd & " where id < 0"
            End If

            If contribuinte <> "" Then
                cmd = cmd & " and contribuinte = @contribuinte"
            End If

            If sistema <> "" Then
                cmd = cmd & " and sistema = @sistema"
            End If

            ' "D" selects debits, and any other non-empty value, for example "X", selects credits.
            ' The values are fixed literals, so they need no parameter.
            If tipo <> "" Then
                If tipo = "D" Then
                    cmd = cmd & " and tb_controle_debito_credito.credito_debito = 'D'"
                Else
                    cmd = cmd & " and tb_controle_debito_credito.credito_debito = 'C'"
                End If
            End If

            If cadastro <> "" Then
                cmd = cmd & " and dbo.tb_controle_debito_credito.seqsistema = @cadastro"
            End If

            ' The date comparison gets its value from a parameter typed SqlDbType.Date. A text
            ' that cannot be read as a date fails when the query runs and is reported by the
            ' general handler.
            If pagamento <> "" Then
                cmd = cmd & " and dbo.tb_controle_debito_credito.pagamento = @pagamento"
            End If

            cmd = cmd & " order by id"

            ' The adapter's SelectCommand is this same command. Each parameter is added only under
            ' the same test that put its placeholder into the text, which keeps the text and the
            ' parameters in step.
            Dim sConsulta As New SqlCommand(cmd, conn)

            Try
                ' Opens the connection only when it is closed. The Finally block closes it in
                ' every case.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim adp As New SqlDataAdapter(sConsulta)
                If contribuinte <> "" Then
                    adp.SelectCommand.Parameters.AddWithValue("@contribuinte", contribuinte)
                End If
                If sistema <> "" Then
                    adp.SelectCommand.Parameters.AddWithValue("@sistema", sistema)
                End If
                If cadastro <> "" Then
                    adp.SelectCommand.Parameters.AddWithValue("@cadastro", cadastro)
                End If
                If pagamento <> "" Then
                    adp.SelectCommand.Parameters.Add("@pagamento", SqlDbType.[Date]).Value = pagamento
                End If
                ' Turns off constraint checking on the DataSet while it is filled.
                ds.EnforceConstraints = False
                adp.Fill(ds)
            Catch Err As OleDb.OleDbException
                Throw New Exception("Erro BD : " & Err.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                sConsulta.Dispose()
            End Try

            ' DataMember takes the name of the first filled table, so the grid shows that table.
            ' If the fill failed there is no table, and the outer handler ends the method before
            ' the columns are styled.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' Clears column filters left from a previous query, focuses whole rows and empties the
            ' find box when it closes. Auto width is off so the fixed widths below apply and the
            ' grid scrolls sideways.
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False


            ' Column indexes follow the SELECT list from 0 to 27, so reordering that list changes
            ' which column gets each caption. Every column is made visible and read-only.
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

            ' Index 6 is tb_contribuinte.nome, shown without a caption beside the taxpayer code at
            ' index 5. Index 8 is the system description beside the code at index 7, also shown
            ' without a caption.
            grid1.Columns(6).Caption = ""
            grid1.Columns(6).Width = 120
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Sistema"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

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

            ' Indexes 13 and 14 are cddivida and cdsubdivida.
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

            ' Indexes 21 to 26 are the *_lancado fields and vencimento, kept beside the original
            ' year, month, installment and codes.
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

            ' Index 27, observacao, is the widest column.
            grid1.Columns(27).Caption = "Observação"
            grid1.Columns(27).Width = 200
            grid1.Columns(27).Visible = True
            grid1.Columns(27).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Loads the taxpayers whose dt_exclusao is null, sorted by nome. The combo displays the name,
    ''' and its SelectedValue gives the codigo.
    ''' </summary>
    Sub AlimentaContribuinte()

        Try

            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmDebitoCredito.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmDebitoCredito.CmbContribuinte.DisplayMember = "nome"
            FrmDebitoCredito.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the system combo. Each label joins the code and the description, so code 6 is shown as
    ''' "6 - " followed by its description.
    ''' </summary>
    Sub AlimentaSistema()

        Try

            Dim cmd As String = ""
            ' When wkUsuarioAgua is "Sim", only systems 1 and 6 are listed. Any other value lists
            ' every system.
            If wkUsuarioAgua = "Sim" Then
                ' CAST to varchar(max) keeps the whole description in the label.
                cmd = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                cmd = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If

            Dim da As New SqlDataAdapter(cmd, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmDebitoCredito.pnParcelamento.DataSource = ds.Tables(0).DefaultView
            FrmDebitoCredito.pnParcelamento.DisplayMember = "coluna12"
            FrmDebitoCredito.pnParcelamento.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Counts the taxpayers with the given code. It returns "Erro" when there are none and an empty
    ''' string otherwise. With no declared type, the result is an Object. The Double is concatenated
    ''' into the SQL text, so 123 gives "codigo = 123".
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Double)

        Dim myCmd As SqlCommand = New SqlCommand("", conn)
        Dim retorno As Integer = 0

        myCmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        myCmd.Connection = conn
        ' Opens the connection only when it is closed, so the scalar query can run on it.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            ' ExecuteScalar returns the count as an Object, which VB converts to Integer on
            ' assignment.
            retorno = myCmd.ExecuteScalar()
        Finally
            ' The connection is closed here, after an error too, even if it was open before.
            conn.Close()
        End Try

        ' A count of 0 gives "Erro". Any positive count, including duplicate codes, gives an empty
        ' string.
        If retorno = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

End Class
