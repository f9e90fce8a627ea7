Imports System.Data.SqlClient
''' <summary>
''' Data access for the proof-of-payment certificate screen. Every method shares the module-level
''' connection conn and reads or writes the controls of FrmCertidaoPagamento directly. Each method
''' opens conn only when it is closed and closes it again after its own command.
''' </summary>
Public Class dbCertidaoPagamento
    ''' <summary>
    ''' Returns the next certificate number for the given year. Numbering is per year: if rows for
    ''' that year hold numbers 1 to 7 it returns 8, and a year with no rows starts at 1.
    ''' </summary>
    Public Function GerarCodigoAutomatico(ByVal exercicio As Integer)
        Dim maxc As Integer = 0
        Dim regs As Integer = 0
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "SELECT count(*) FROM tb_certidao_pagamento where ano=" & exercicio
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            regs = cm.ExecuteScalar
            conn.Close()
            ' The count is checked first so that a year with no certificates never reaches the MAX
            ' query, which would return NULL for it.
            If regs > 0 Then
                cm.CommandText = "SELECT MAX(certidao) FROM tb_certidao_pagamento where ano= " & exercicio
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                maxc = cm.ExecuteScalar
                conn.Close()
                Return maxc + 1
            Else
                Return 1
            End If
        Catch ex As Exception
            Throw New Exception("Não foi possível carregar o código: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts the certificate header for the working year WkExercicio. The header gets the next
    ''' yearly number, the current time and the user WkCodUsuario. On success it returns the new
    ''' row's identity, which is the value GravaCertidaoPagamentoDet takes as id_certidao. It
    ''' returns 0 when no row was inserted, and "Erro" after showing the message when the insert
    ''' throws.
    ''' </summary>
    Public Function Gravar()
        ' The number is computed by the insert itself, from the rows present for the year while
        ' they are locked, so two saves at the same time cannot take the same number.
        Dim q As Double
        Dim cm As New SqlCommand("", conn)
        Dim i As Integer = 0
        Try

            cm.CommandText = "INSERT INTO tb_certidao_pagamento(ano,certidao,data_geracao,usuario) " &
                "SELECT @ano,ISNULL(MAX(certidao),0)+1,@data_geracao,@usuario " &
                "FROM tb_certidao_pagamento WITH (UPDLOCK, HOLDLOCK) WHERE ano=@ano"
            cm.Parameters.Add("@ano", SqlDbType.Int).Value = WkExercicio
            cm.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now()
            cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            q = cm.ExecuteNonQuery
            ' The identity is read only after a row was actually inserted, and while conn is still
            ' open from the INSERT, so the query runs in the same session before the Close below.
            If q > 0 Then
                q = fIdentity()
            End If
            conn.Close()
            Return q
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Writes one detail row in tb_certidao_pagamento_det for every grid row whose "seleciona"
    ''' checkbox is ticked, all linked to the header id from Gravar. Unticked rows are skipped, so
    ''' with nothing selected no rows are written. Each value is read from the grid cell of the
    ''' matching name and converted implicitly to the local variable's type.
    ''' </summary>
    Public Sub GravaCertidaoPagamentoDet(ByVal id As Integer)
        Dim contribuinte As Integer = 0
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim vencimento As Date
        Dim pagamento As Date
        Dim valor As Decimal = 0.0
        Dim valor_pago As Decimal = 0.0
        For Each dr As DataGridViewRow In FrmCertidaoPagamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                contribuinte = dr.Cells("contribuinte").Value
                sistema = dr.Cells("sistema").Value
                seqsistema = dr.Cells("cadastro").Value
                ano = dr.Cells("ano").Value
                mes = dr.Cells("mes").Value
                parcela = dr.Cells("parcela").Value
                cddivida = dr.Cells("cddivida").Value
                cdsubdivida = dr.Cells("cdsubdivida").Value
                vencimento = dr.Cells("vencimento").Value
                ' The pagamento date comes from the cell named "divida", and valor_pago below
                ' comes from the cell named "corrigido". Keep these names in step with the grid's
                ' column names.
                pagamento = dr.Cells("divida").Value
                valor = dr.Cells("valor").Value
                valor_pago = dr.Cells("corrigido").Value
                ' A new command is built for every selected row, so its parameter list starts
                ' empty on each pass. Reusing one command would keep adding parameters with
                ' duplicate names.
                Dim cm1 As New SqlCommand("", conn)
                cm1.CommandText = "insert into tb_certidao_pagamento_det(id_certidao,contribuinte,sistema,seqsistema,ano,mes,parcela," &
                    "cddivida,cdsubdivida,vencimento,pagamento,valor,valor_pago) values(@id_certidao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela," &
                    "@cddivida,@cdsubdivida,@vencimento,@pagamento,@valor,@valor_pago)"
                cm1.Parameters.Add("@id_certidao", SqlDbType.Int).Value = id
                cm1.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                cm1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cm1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cm1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cm1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cm1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cm1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cm1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cm1.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                cm1.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                cm1.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cm1.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
                cm1.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cm1.ExecuteNonQuery()
                conn.Close()
                cm1 = Nothing
            End If
        Next
    End Sub

    Public Function fIdentity() As Integer
        Try
            Dim data As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(data)
            Return Integer.Parse(data.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Clears every filter field and removes all grid rows, so any earlier selection is lost.
    ''' Errors are ignored.
    ''' </summary>
    Public Sub Limpar()
        Try
            FrmCertidaoPagamento.TxtContribuinte.Text = ""
            FrmCertidaoPagamento.CmbContribuinte.SelectedValue = -1
            FrmCertidaoPagamento.CmbSistema.SelectedValue = -1
            FrmCertidaoPagamento.TxtCadastro.Text = ""
            FrmCertidaoPagamento.TxtCadastroFinal.Text = ""
            FrmCertidaoPagamento.TxtAno.Text = ""
            FrmCertidaoPagamento.TxtAnoFinal.Text = ""
            FrmCertidaoPagamento.TxtMes.Text = ""
            FrmCertidaoPagamento.TxtParcela.Text = ""
            FrmCertidaoPagamento.TxtCodDivida.Text = ""
            FrmCertidaoPagamento.TxtCodSubDivida.Text = ""
            FrmCertidaoPagamento.GridItens.Rows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the taxpayer combo with taxpayers whose dt_exclusao is null, sorted by name. The combo
    ''' shows nome and returns codigo as SelectedValue.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da10 As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dt10 As New DataSet
            da10.Fill(dt10)
            FrmCertidaoPagamento.CmbContribuinte.DataSource = dt10.Tables(0).DefaultView
            FrmCertidaoPagamento.CmbContribuinte.DisplayMember = "nome"
            FrmCertidaoPagamento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the system combo, showing "codigo - descricao" and returning codigo. For example,
    ''' codigo 3 with a description D shows "3 - D".
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim wSql As String = ""
            ' When WkUsuarioAgua is "Sim" the list holds only systems 1 and 6. Otherwise it holds
            ' every system.
            If WkUsuarioAgua = "Sim" Then
                wSql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                wSql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If


            Dim da12 As New SqlDataAdapter(wSql, conn)
            Dim dt12 As New DataSet
            da12.Fill(dt12)
            FrmCertidaoPagamento.CmbSistema.DataSource = dt12.Tables(0).DefaultView
            FrmCertidaoPagamento.CmbSistema.DisplayMember = "coluna12"
            FrmCertidaoPagamento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tb_contribuinte row has this code, and an empty string when at least
    ''' one does. Callers test the string, not a Boolean.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cn1 As New SqlCommand("", conn)
        cn1.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cn1.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim verifica As Integer = cn1.ExecuteScalar
        conn.Close()
        If verifica = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Ticks or unticks the "seleciona" checkbox of every grid row to match opcao.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        Try
            For Each dr As DataGridViewRow In FrmCertidaoPagamento.GridItens.Rows
                If opcao = True Then
                    dr.Cells("seleciona").Value = True
                Else
                    dr.Cells("seleciona").Value = False
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Searches tb_cadastro_financeiro for paid instalments and rebuilds the grid with one row per
    ''' result. The filters arrive as text, and an empty string means that filter is left out. Every
    ''' filter that is used is appended to the WHERE clause and bound as a typed parameter. Any
    ''' error is swallowed.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal cadastrofinal As String,
                              ByVal ano As String, ByVal anofinal As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String,
                              ByVal codsubdivida As String)

        Dim cont As Integer = 0
        Dim observacao As String = ""
        Dim c As Integer = 0
        Dim valorpago As Decimal = 0.00
        Dim valorD As Decimal = 00.0
        Dim valorC As Decimal = 00.0
        Dim valorM As Decimal = 00.0
        Dim valorJ As Decimal = 00.0
        Dim valorA As Decimal = 00.0
        Dim valorO As Decimal = 00.0
        Dim data_baixa As String = ""
        Dim ValorPagoTotal As Decimal = 0.0
        Dim valor As Decimal = 0.0
        Dim valorCancelado As Decimal = 0.0

        Dim d As DataGridViewCheckBoxCell
        Dim tx1 As DataGridViewCell
        Dim tx2 As DataGridViewCell
        Dim tx3 As DataGridViewCell
        Dim tx4 As DataGridViewCell
        Dim tx5 As DataGridViewCell
        Dim tx6 As DataGridViewCell
        Dim tx7 As DataGridViewCell
        Dim tx8 As DataGridViewCell
        Dim tx9 As DataGridViewCell
        Dim tx10 As DataGridViewCell
        Dim tx11 As DataGridViewCell
        Dim tx12 As DataGridViewCell
        Dim tx13 As DataGridViewCell
        Dim tx14 As DataGridViewCell
        Dim tx15 As DataGridViewCell
        Dim tx16 As DataGridViewCell
        Dim tx17 As DataGridViewCell
        Dim tx18 As DataGridViewCell

        Dim data As New DataSet
        ' The base condition keeps only instalments that have a payment date and a paid amount
        ' above zero.
        Dim s = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento," &
            "pagamento,valor_pago,numero_certidao,ano_certidao,valor_desconto,valor_juros,valor_multa," &
            "valor_correcao,valor_outros,valor_cancelado " &
            "from tb_cadastro_financeiro where not pagamento is null and valor_pago > 0 "
        If contribuinte <> "" Then
            s &= " and contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            s &= " and sistema = @sistema"
        End If
        ' Registration range rules: only cadastro 100 gives seqsistema = 100; only cadastrofinal
        ' 200 gives seqsistema = 200; both give 100 to 200 inclusive.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                s &= " and seqsistema = @cadastro"
            Else
                s &= " and seqsistema >= @cadastro"
            End If
        End If
        If cadastrofinal <> "" Then
            If cadastro = "" Then
                s &= " and seqsistema = @cadastrofinal"
            Else
                s &= " and seqsistema <= @cadastrofinal"
            End If
        End If
        ' The year filters work as a range, not an equality. With only ano filled, the search
        ' returns that year and every later one.
        If ano <> "" Then
            s &= " and ano >= @ano"
        End If
        If anofinal <> "" Then
            s &= " and ano <= @anofinal"
        End If
        If mes <> "" Then
            s &= " and mes = @mes"
        End If
        If parcela <> "" Then
            s &= " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            s &= " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            s &= " and cdsubdivida = @codsubdivida"
        End If
        Try
            Dim da As New SqlDataAdapter(s, conn)
            ' Each parameter is added only when its placeholder was appended above, because the
            ' same conditions guard both blocks. The text values are converted to the declared SQL
            ' types when the command executes.
            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastrofinal <> "" Then
                da.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            End If
            If ano <> "" Then
                da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If anofinal <> "" Then
                da.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
            End If
            If mes <> "" Then
                da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            ' If a filter holds non-numeric text, the conversion fails here. The catch then leaves
            ' the grid with its previous rows, because Rows.Clear below has not run yet.
            da.Fill(data)

            FrmCertidaoPagamento.GridItens.Rows.Clear()

            ' Cells are added by position, not by column name. The grid's columns must therefore
            ' follow this exact order: checkbox, sistema, seqsistema, ano, mes, parcela, cddivida,
            ' cdsubdivida, net value, correcao, multa, juros, desconto, valor_pago, vencimento,
            ' pagamento, ano_certidao, numero_certidao, contribuinte.
            For Each dr As DataRow In data.Tables(0).Rows
                Dim dgvrow As New DataGridViewRow

                ' The displayed value is valor minus the cancelled part, with NULL counted as
                ' zero. For example, valor 150.00 with valor_cancelado 30.00 shows 120.00, and
                ' with valor_cancelado NULL it shows 150.00.
                If IsDBNull(dr("valor_cancelado")) = False Then
                    valorCancelado = dr("valor_cancelado").ToString
                Else
                    valorCancelado = 0
                End If

                valor = dr("valor").ToString
                valor -= valorCancelado

                valorD = 0
                valorA = 0
                valorO = 0
                valorpago = dr("valor_pago").ToString

                ' Every row starts unselected, so a new search always discards earlier ticks.
                d = New DataGridViewCheckBoxCell()
                d.Value = False
                dgvrow.Cells.Add(d)

                tx1 = New DataGridViewTextBoxCell()
                tx1.Value = dr("sistema").ToString
                dgvrow.Cells.Add(tx1)

                tx2 = New DataGridViewTextBoxCell()
                tx2.Value = dr("seqsistema").ToString
                dgvrow.Cells.Add(tx2)

                tx3 = New DataGridViewTextBoxCell()
                tx3.Value = dr("ano").ToString
                dgvrow.Cells.Add(tx3)

                tx4 = New DataGridViewTextBoxCell()
                tx4.Value = dr("mes").ToString
                dgvrow.Cells.Add(tx4)

                tx5 = New DataGridViewTextBoxCell()
                tx5.Value = dr("parcela").ToString
                dgvrow.Cells.Add(tx5)

                tx6 = New DataGridViewTextBoxCell()
                tx6.Value = dr("cddivida").ToString
                dgvrow.Cells.Add(tx6)

                tx7 = New DataGridViewTextBoxCell()
                tx7.Value = dr("cdsubdivida").ToString
                dgvrow.Cells.Add(tx7)

                tx8 = New DataGridViewTextBoxCell()
                tx8.Value = valor
                dgvrow.Cells.Add(tx8)

                tx9 = New DataGridViewTextBoxCell()
                tx9.Value = dr("valor_correcao").ToString
                dgvrow.Cells.Add(tx9)

                tx10 = New DataGridViewTextBoxCell()
                tx10.Value = dr("valor_multa").ToString
                dgvrow.Cells.Add(tx10)

                tx11 = New DataGridViewTextBoxCell()
                tx11.Value = dr("valor_juros").ToString
                dgvrow.Cells.Add(tx11)

                tx12 = New DataGridViewTextBoxCell()
                tx12.Value = dr("valor_desconto").ToString
                dgvrow.Cells.Add(tx12)

                tx13 = New DataGridViewTextBoxCell()
                tx13.Value = valorpago
                dgvrow.Cells.Add(tx13)

                tx14 = New DataGridViewTextBoxCell()
                tx14.Value = dr("vencimento").ToString
                dgvrow.Cells.Add(tx14)

                tx15 = New DataGridViewTextBoxCell()
                tx15.Value = dr("pagamento").ToString
                dgvrow.Cells.Add(tx15)

                tx16 = New DataGridViewTextBoxCell()
                tx16.Value = dr("ano_certidao").ToString
                dgvrow.Cells.Add(tx16)

                tx17 = New DataGridViewTextBoxCell()
                tx17.Value = dr("numero_certidao").ToString
                dgvrow.Cells.Add(tx17)

                tx18 = New DataGridViewTextBoxCell()
                tx18.Value = dr("contribuinte").ToString
                dgvrow.Cells.Add(tx18)

                FrmCertidaoPagamento.GridItens.Rows.Add(dgvrow)
                ' DoEvents lets the form repaint and respond to input while many rows are being
                ' added.
                My.Application.DoEvents()
                ' Only when searching by taxpayer are rows that already carry a certificate number
                ' painted gold. The counter c matches the grid row index because the grid was
                ' cleared before the loop and one row is added per pass.
                If contribuinte <> "" Then
                    If IsDBNull(dr("numero_certidao")) = False Then
                        FrmCertidaoPagamento.GridItens.Rows.Item(c).DefaultCellStyle.BackColor = Color.Gold
                    End If
                End If
                c += 1
                dgvrow = Nothing
            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns "S" when at least one grid row is ticked and an empty string otherwise, so it can be
    ''' checked before Gravar to avoid a header with no items.
    ''' </summary>
    Public Function VerificaSelecao()
        Dim salvar As String = ""
        For Each dr As DataGridViewRow In FrmCertidaoPagamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then
                salvar = "S"
            End If
        Next
        Return salvar
    End Function

End Class
