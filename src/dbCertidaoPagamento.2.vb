' Handles payment certificates for a Windows Forms screen. It fills the screen's combo boxes,
' loads paid installments into the grid, and saves a certificate header plus one detail row for
' each ticked grid row. A save runs Gravar first, which inserts the header and returns its
' identity, and then GravaCertidaoPagamentoDet with that id. Every method shares the module-level
' connection conn, opening it only when closed and closing it after its commands. Most methods
' read or write controls of FrmCertidaoPagamento directly, and the "seleciona" grid column is the
' selection flag used by MarcarTodos, VerificaSelecao and the detail insert.
Imports System.Data.SqlClient

Public Class dbCertidaoPagamento

    ''' <summary>
    ''' Predicts the next certificate number for a year as MAX(certidao)+1, or 1 when the year has
    ''' no rows. For example, a year holding numbers 1 to 7 gives 8. Gravar does not use this value
    ''' and works out its own number inside its INSERT, so the two can differ if another save
    ''' happens in between.
    ''' </summary>
    Public Function GerarCodigoAutomatico(exercicio As Integer)
        Dim codigo As Integer = 0
        Dim resultado As Integer = 0
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "SELECT count(*) FROM tb_certidao_pagamento where ano=" & exercicio
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            resultado = cmd.ExecuteScalar
            conn.Close()

            ' The count comes first because MAX over no rows returns NULL, which cannot be
            ' assigned to the Integer codigo; an empty year skips the MAX query and returns 1.
            If resultado > 0 Then
                cmd.CommandText = "SELECT MAX(certidao) FROM tb_certidao_pagamento where ano= " & exercicio
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                codigo = cmd.ExecuteScalar
                conn.Close()

                Return codigo + 1
            Else
                Return 1
            End If
        Catch ex As Exception
            ' A return of 0 means the lookup failed, because the other branches always return 1 or
            ' more.
            MsgBox("Não foi possível carregar o código: " & ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Inserts one header row for year WkExercicio and user WkCodUsuario, stamped with the current
    ''' time, and returns the new row's identity. MAX with no GROUP BY always yields one row, even
    ''' when the year has no rows yet, so exactly one row is inserted and ISNULL turns the empty
    ''' case into number 1. If the year's highest number is 12, the new row gets 13. On failure it
    ''' shows the message and returns the string "Erro" rather than a number, so callers must check
    ''' the result before using it as an id.
    ''' </summary>
    Public Function Gravar()
        Dim resultado As Double
        Dim cmd As New SqlCommand("", conn)
        Dim contador As Integer = 0
        Try
            ' The number is taken by the insert itself while the year's rows are locked, so two
            ' saves at the same time cannot take the same number.
            cmd.CommandText = "INSERT INTO tb_certidao_pagamento(ano,certidao,data_geracao,usuario) SELECT @ano,ISNULL(MAX(certidao),0)+1,@data_geracao,@usuario FROM tb_certidao_pagamento WITH (UPDLOCK, HOLDLOCK) WHERE ano=@ano"
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = WkExercicio
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then conn.Open()
            resultado = cmd.ExecuteNonQuery
            ' fIdentity runs before conn.Close so that SELECT @@IDENTITY executes in the same
            ' session as the insert. If resultado is 0, the value 0 is returned unchanged.
            If resultado > 0 Then resultado = fIdentity()
            conn.Close()
            Return resultado
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Writes one tb_certidao_pagamento_det row per ticked grid row, each linked to header id. Each
    ''' row uses its own command and open/close cycle with no transaction or error handling here. An
    ''' exception therefore reaches the caller after the earlier rows are already stored.
    ''' </summary>
    Public Sub GravaCertidaoPagamentoDet(id As Integer)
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

        ' Cells are read by column name, so the grid must define these names. The payment date
        ' comes from the "divida" column and the paid value from "corrigido". seqsistema is held
        ' as a Double and sent as BigInt.
        For Each dt As DataGridViewRow In FrmCertidaoPagamento.GridItens.Rows
            If dt.Cells("seleciona").Value = True Then
                contribuinte = dt.Cells("contribuinte").Value
                sistema = dt.Cells("sistema").Value
                seqsistema = dt.Cells("cadastro").Value
                ano = dt.Cells("ano").Value
                mes = dt.Cells("mes").Value
                parcela = dt.Cells("parcela").Value
                cddivida = dt.Cells("cddivida").Value
                cdsubdivida = dt.Cells("cdsubdivida").Value
                vencimento = dt.Cells("vencimento").Value
                pagamento = dt.Cells("divida").Value
                valor = dt.Cells("valor").Value
                valor_pago = dt.Cells("corrigido").Value

                Dim cmd As New SqlCommand("", conn)
                cmd.CommandText = "insert into tb_certidao_pagamento_det(id_certidao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,pagamento,valor,valor_pago) values(@id_certidao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@pagamento,@valor,@valor_pago)"
                cmd.Parameters.Add("@id_certidao", SqlDbType.Int).Value = id
                cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
                cmd = Nothing
            End If
        Next
    End Sub
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Clears every filter field and empties the grid. Any exception is swallowed, so the controls
    ''' set before the error stay cleared and the later ones keep their values.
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
    ''' Binds only contributors whose dt_exclusao is null, ordered by name, showing nome and keeping
    ''' codigo as the selected value. On error the combo box is left as it was, with no message.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim ada As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dst As New DataSet
            ada.Fill(dst)

            FrmCertidaoPagamento.CmbContribuinte.DataSource = dst.Tables(0).DefaultView
            FrmCertidaoPagamento.CmbContribuinte.DisplayMember = "nome"
            FrmCertidaoPagamento.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' When wkUsuarioAgua is exactly "Sim", the list holds only systems 1 and 6; otherwise it holds
    ''' every system. Each entry is shown as "code - description", so code 6 with description X
    ''' appears as "6 - X".
    ''' </summary>
    Public Sub AlimentaSistema()
        Dim sql As String = ""
        Try
            If wkUsuarioAgua = "Sim" Then
                sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If
            Dim ada As New SqlDataAdapter(sql, conn)
            Dim dst As New DataSet
            ada.Fill(dst)

            FrmCertidaoPagamento.CmbSistema.DataSource = dst.Tables(0).DefaultView
            FrmCertidaoPagamento.CmbSistema.DisplayMember = "coluna12"
            FrmCertidaoPagamento.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no contributor has this code and an empty string otherwise. Because it
    ''' counts rows, duplicate codes still return an empty string.
    ''' </summary>
    Public Function BuscaContribuinte(codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim valor As Integer = cmd.ExecuteScalar
        conn.Close()

        If valor = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Sets the selection checkbox on every row to opcao, ticking or clearing the whole grid.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each dt As DataGridViewRow In FrmCertidaoPagamento.GridItens.Rows
            If opcao = True Then
                dt.Cells("seleciona").Value = True
            Else
                dt.Cells("seleciona").Value = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads paid installments, meaning pagamento is set and valor_pago is above 0, into the grid.
    ''' Each non-empty filter adds a clause to the SQL and a parameter of the same name further
    ''' down, so the two blocks must stay in step. Filter values arrive as strings and are converted
    ''' to Int or BigInt when the query runs. Non-numeric text makes Fill throw, the exception is
    ''' swallowed, and the grid keeps its previous rows.
    ''' </summary>
    Public Sub ConsultaDivida(contribuinte As String, sistema As String, cadastro As String, cadastrofinal As String, ano As String, anofinal As String, mes As String, parcela As String, coddivida As String, codsubdivida As String)
        Dim cont As Integer = 0
        Dim valor As String = ""
        Dim cont2 As Integer = 0
        Dim vlr_correcao As Decimal = 0.0
        Dim vlr_original As Decimal = 0.0
        Dim vlr_multa As Decimal = 0.0
        Dim vlr_juros As Decimal = 0.0
        Dim vlr_desconto As Decimal = 0.0
        Dim vlr_outros As Decimal = 0.0
        Dim vlr_corrigido As Decimal = 0.0
        Dim nm_contribuinte As String = ""
        Dim nm_advogado As Decimal = 0.0
        Dim desconto_multa As Decimal = 0.0
        Dim desconto_juros As Decimal = 0.0
        Dim desconto_correcao As Decimal = 0.0
        Dim vlr_pago As Decimal = 0.0
        Try

            Dim chkcol As DataGridViewCheckBoxCell
            Dim col1 As DataGridViewCell
            Dim col2 As DataGridViewCell
            Dim col3 As DataGridViewCell
            Dim col4 As DataGridViewCell
            Dim col5 As DataGridViewCell
            Dim col6 As DataGridViewCell
            Dim col7 As DataGridViewCell
            Dim col8 As DataGridViewCell
            Dim col9 As DataGridViewCell
            Dim col10 As DataGridViewCell
            Dim col11 As DataGridViewCell
            Dim col12 As DataGridViewCell
            Dim col13 As DataGridViewCell
            Dim col14 As DataGridViewCell
            Dim col15 As DataGridViewCell
            Dim col16 As DataGridViewCell
            Dim col17 As DataGridViewCell

            Dim cont_div As Integer = 0
            Dim cont_sub As Integer = 0
            Dim dst As New DataSet

            Dim sql As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,pagamento,valor_pago,numero_certidao,ano_certidao,valor_desconto,valor_juros,valor_multa,valor_correcao,valor_outros,valor_cancelado from tb_cadastro_financeiro" _
                       & " where not pagamento is null and valor_pago > 0 "
            If contribuinte <> "" Then sql = sql & " and contribuinte = @contribuinte"
            If sistema <> "" Then sql = sql & " and sistema = @sistema"
            ' Register range rules: a start value alone matches that exact seqsistema, and both
            ' values give an inclusive range. For example, "10" with an empty final value gives
            ' seqsistema = 10, while "10" and "20" give 10 to 20.
            If cadastro <> "" Then
                If cadastrofinal = "" Then
                    sql = sql & " and seqsistema = @cadastro"
                Else
                    sql = sql & " and seqsistema >= @cadastro"
                End If
            End If
            ' A final value alone also becomes an exact match, not an upper bound.
            If cadastrofinal <> "" Then
                If cadastro = "" Then
                    sql = sql & " and seqsistema = @cadastrofinal"
                Else
                    sql = sql & " and seqsistema <= @cadastrofinal"
                End If
            End If
            ' Unlike the register range, a starting year alone is open-ended, giving ano >= @ano,
            ' and a final year alone gives only an upper bound.
            If ano <> "" Then sql = sql & " and ano >= @ano"
            If anofinal <> "" Then sql = sql & " and ano <= @anofinal"
            If mes <> "" Then sql = sql & " and mes = @mes"
            If parcela <> "" Then sql = sql & " and parcela = @parcela"
            If coddivida <> "" Then sql = sql & " and cddivida = @coddivida"
            If codsubdivida <> "" Then sql = sql & " and cdsubdivida = @codsubdivida"

            Dim ada As New SqlDataAdapter(sql, conn)

            If contribuinte <> "" Then ada.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            If sistema <> "" Then ada.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            If cadastro <> "" Then ada.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If cadastrofinal <> "" Then ada.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            If ano <> "" Then ada.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            If anofinal <> "" Then ada.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
            If mes <> "" Then ada.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            If parcela <> "" Then ada.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            If coddivida <> "" Then ada.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            If codsubdivida <> "" Then ada.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida

            ada.Fill(dst)

            ' The grid is cleared only after Fill succeeds, so cont below always matches the index
            ' of the row just added.
            FrmCertidaoPagamento.GridItens.Rows.Clear()
            For Each dr As DataRow In dst.Tables(0).Rows

                Dim wk As New DataGridViewRow
                ' The displayed original value is valor minus valor_cancelado, and a NULL
                ' cancellation counts as 0. For example, 100 with 30 cancelled shows 70. Values
                ' pass through ToString and back to Decimal, so the conversion follows the current
                ' culture.
                If Not IsDBNull(dr("valor_cancelado")) Then vlr_desconto = dr("valor_cancelado").ToString Else vlr_desconto = 0.0
                vlr_original = dr("valor").ToString
                vlr_original = vlr_original - vlr_desconto
                vlr_correcao = 0.0
                vlr_multa = 0.0
                vlr_juros = 0.0
                vlr_pago = dr("valor_pago").ToString

                ' Cells are added by position, so the grid columns must be in this order:
                ' checkbox, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, net
                ' value, correction, fine, interest, discount, paid value, due date, payment date,
                ' certificate year, certificate number and contributor, which makes 19 cells.
                chkcol = New DataGridViewCheckBoxCell
                chkcol.Value = False
                wk.Cells.Add(chkcol)
                col1 = New DataGridViewTextBoxCell
                col1.Value = dr("sistema").ToString
                wk.Cells.Add(col1)
                col2 = New DataGridViewTextBoxCell
                col2.Value = dr("seqsistema").ToString
                wk.Cells.Add(col2)
                col3 = New DataGridViewTextBoxCell
                col3.Value = dr("ano").ToString
                wk.Cells.Add(col3)
                col4 = New DataGridViewTextBoxCell
                col4.Value = dr("mes").ToString
                wk.Cells.Add(col4)
                col5 = New DataGridViewTextBoxCell
                col5.Value = dr("parcela").ToString
                wk.Cells.Add(col5)
                col6 = New DataGridViewTextBoxCell
                col6.Value = dr("cddivida").ToString
                wk.Cells.Add(col6)
                col7 = New DataGridViewTextBoxCell
                col7.Value = dr("cdsubdivida").ToString
                wk.Cells.Add(col7)
                col8 = New DataGridViewTextBoxCell
                col8.Value = vlr_original
                wk.Cells.Add(col8)
                col9 = New DataGridViewTextBoxCell
                col9.Value = dr("valor_correcao").ToString
                wk.Cells.Add(col9)
                col10 = New DataGridViewTextBoxCell
                col10.Value = dr("valor_multa").ToString
                wk.Cells.Add(col10)
                col11 = New DataGridViewTextBoxCell
                col11.Value = dr("valor_juros").ToString
                wk.Cells.Add(col11)
                col12 = New DataGridViewTextBoxCell
                col12.Value = dr("valor_desconto").ToString
                wk.Cells.Add(col12)
                col13 = New DataGridViewTextBoxCell
                col13.Value = vlr_pago
                wk.Cells.Add(col13)
                col14 = New DataGridViewTextBoxCell
                col14.Value = dr("vencimento").ToString
                wk.Cells.Add(col14)
                col15 = New DataGridViewTextBoxCell
                col15.Value = dr("pagamento").ToString
                wk.Cells.Add(col15)
                col16 = New DataGridViewTextBoxCell
                col16.Value = dr("ano_certidao").ToString
                wk.Cells.Add(col16)
                col17 = New DataGridViewTextBoxCell
                col17.Value = dr("numero_certidao").ToString
                wk.Cells.Add(col17)
                ' col17 is assigned a new cell object, so the certificate number cell above and
                ' this contributor cell are separate cells, both added to the row.
                col17 = New DataGridViewTextBoxCell
                col17.Value = dr("contribuinte").ToString
                wk.Cells.Add(col17)

                FrmCertidaoPagamento.GridItens.Rows.Add(wk)
                ' Lets the form repaint and handle input while a long result set is being added
                ' row by row.
                My.Application.DoEvents()
                ' Rows that already carry a certificate number are painted gold, but only when a
                ' contributor filter is set.
                If contribuinte <> "" Then
                    If Not IsDBNull(dr("numero_certidao")) Then FrmCertidaoPagamento.GridItens.Rows(cont).DefaultCellStyle.BackColor = Color.Gold
                End If
                cont = cont + 1
                wk = Nothing
            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Returns "S" if at least one row is ticked and an empty string otherwise, including when the
    ''' grid is empty. The loop keeps scanning after the first match without changing the result.
    ''' </summary>
    Public Function VerificaSelecao()
        Dim Valor As String = ""
        For Each dt As DataGridViewRow In FrmCertidaoPagamento.GridItens.Rows
            If dt.Cells("seleciona").Value = True Then
                Valor = "S"
            End If
        Next
        Return Valor
    End Function

End Class
