Imports MySql.Data.MySqlClient
Imports Arrecadacao.Util
Imports System.Data.SQLite
Imports System
Imports System.Data

Partial Public Class dbParcelamento

    ''' <summary>
    ''' Works on the selected rows of the installment form's item grid, which is the shared state
    ''' for every member here. Penalties are zeroed, and the selection is checked for mixed records
    ''' or systems. Attorney fees are spread over the rows, and the rows are then turned into an
    ''' installment agreement. The two writers open conn_temp and build the temp table before
    ''' looping the selected rows through AtualizaValoresSeq. They then read the debt and sub-debt
    ''' codes and write the sequence, ledger and agreement records, returning the agreement number
    ''' or "Erro". The writers read each row's honorario cell, which the fee routines fill.
    ''' </summary>
    Public Sub zerar_multas()

        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0

        Dim correcao_original As Decimal = 0
        Dim multa_original As Decimal = 0
        Dim juros_original As Decimal = 0

        ' Only rows ticked in "seleciona" are changed, and both the current and original
        ' correction, fine and interest columns are cleared so neither set keeps an amount.
        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True Then

                dr.Cells("correcao").Value = 0
                dr.Cells("multa").Value = 0
                dr.Cells("juros").Value = 0

                dr.Cells("correcao_original").Value = 0
                dr.Cells("multa_original").Value = 0
                dr.Cells("juros_original").Value = 0

            End If

        Next

        ' The summary boxes are set to zero directly rather than summed from the grid, so they
        ' read zero even when unselected rows still carry amounts.
        FrmParcelamento.TxtCorrecao.Text = FormatNumber(0, 2)
        FrmParcelamento.TxtMulta.Text = FormatNumber(0, 2)
        FrmParcelamento.TxtJuros.Text = FormatNumber(0, 2)

        FrmParcelamento.TxtCorrecao_Original.Text = FormatNumber(0, 2)
        FrmParcelamento.TxtMulta_Original.Text = FormatNumber(0, 2)
        FrmParcelamento.TxtJuros_Original.Text = FormatNumber(0, 2)

    End Sub

    ''' <summary>
    ''' Reads the last identity value on Arrecadacao.CadSis.conn from the first cell of the result;
    ''' any failure, including an empty result or a NULL whose text is empty and fails
    ''' Integer.Parse, gives -99.
    ''' </summary>
    Public Function fIdentity() As Integer

        Try
            Dim DtSet As DataSet = New DataSet()

            Dim SqlScope As SqlClient.SqlDataAdapter
            SqlScope = New SqlClient.SqlDataAdapter("Select @@IDENTITY", Arrecadacao.CadSis.conn)
            SqlScope.Fill(DtSet)

            fIdentity = Integer.Parse(DtSet.Tables(0).Rows(0)(0).ToString())

        Catch ex As Exception
            fIdentity = -99
        End Try

    End Function

    ''' <summary>
    ''' Returns "S" if any two consecutive grid rows differ in cadastro, else "N"; every row counts,
    ''' selected or not. A zero previous value is never compared: 10,10,12 gives "S" at the third
    ''' row, while 0,12 gives "N". Once "S" is set it is never reset.
    ''' </summary>
    Public Function VerificaCadastros()
        Dim valor As String = "N"
        Dim i As Double = 0

        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If i <> 0 Then
                If i <> dr.Cells("cadastro").Value Then
                    valor = "S"
                End If
            End If
            i = dr.Cells("cadastro").Value
        Next

        Return valor
    End Function

    ''' <summary>
    ''' Same scan as VerificaCadastros over the sistema column: for example systems 1,1,2 give "S",
    ''' and a row after a zero system is not compared.
    ''' </summary>
    Public Function VerificaSistemas()
        Dim valor As String = "N"
        Dim i As Integer = 0

        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If i <> 0 Then
                If i <> dr.Cells("sistema").Value Then
                    valor = "S"
                End If
            End If
            i = dr.Cells("sistema").Value
        Next

        Return valor
    End Function

    ''' <summary>
    ''' Sets each selected debt row's fee from CalculaClasseHonorario applied to that row's total
    ''' due (valor + correcao + multa + juros - desconto) and valor_honorario, then sums the fees
    ''' and moves the rounding gap onto one row so the fees add up to honorario.
    ''' </summary>
    Sub gera_honorario_grid(ByVal honorario As Decimal, ByVal soma_valor As Decimal, ByVal valor_honorario As Decimal)
        Dim tot_honorario As Decimal = 0
        Dim valor_desdobro As Decimal = 0
        Dim total_honorario As Decimal = 0
        Dim diferenca As Decimal = 0

        ' The And does not short-circuit, so both the seleciona and divida cells are read on every
        ' row.
        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True And dr.Cells("divida").Value <> "" Then
                valor_desdobro = 0
                tot_honorario = dr.Cells("valor").Value + dr.Cells("correcao").Value + dr.Cells("multa").Value + dr.Cells("juros").Value - dr.Cells("desconto").Value
                valor_desdobro = CalculaClasseHonorario(tot_honorario, valor_honorario)
                dr.Cells("honorario").Value = valor_desdobro
            End If
        Next

        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True And dr.Cells("divida").Value <> "" Then
                total_honorario = total_honorario + dr.Cells("honorario").Value
            End If
        Next

        ' A negative gap means the row fees fall short of honorario. For example, honorario 100
        ' with fees 33.33 ×3 gives 99.99 - 100 = -0.01, and the first row then becomes 33.34.
        diferenca = total_honorario - honorario

        ' The whole gap goes to the first selected row whose fee is at least the gap; this pass
        ' checks seleciona and a non-empty divida. With a gap of 0.02 and fees 0.01 and 50.00, the
        ' second row drops to 49.98.
        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True And dr.Cells("divida").Value <> "" Then
                If dr.Cells("honorario").Value >= diferenca Then
                    dr.Cells("honorario").Value = dr.Cells("honorario").Value - diferenca
                    Exit For
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Variant that bases each row's fee on principal valor alone, through CalculaClasse with
    ''' soma_valor and honorario, then corrects the rounding gap the same way as
    ''' gera_honorario_grid.
    ''' </summary>
    Sub gera_honorario_gridSEG(ByVal honorario As Decimal, ByVal soma_valor As Decimal)
        Dim tot_honorario As Decimal = 0
        Dim valor_desdobro As Decimal = 0
        Dim total_honorario As Decimal = 0
        Dim diferenca As Decimal = 0

        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True And dr.Cells("divida").Value <> "" Then
                valor_desdobro = 0
                tot_honorario = dr.Cells("valor").Value
                valor_desdobro = CalculaClasse(soma_valor, tot_honorario, honorario)
                dr.Cells("honorario").Value = valor_desdobro
            End If
        Next

        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True And dr.Cells("divida").Value <> "" Then
                total_honorario = total_honorario + dr.Cells("honorario").Value
            End If
        Next

        diferenca = total_honorario - honorario

        ' As in gera_honorario_grid, the gap row must also have a non-empty divida.
        For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If dr.Cells("seleciona").Value = True And dr.Cells("divida").Value <> "" Then
                If dr.Cells("honorario").Value >= diferenca Then
                    dr.Cells("honorario").Value = dr.Cells("honorario").Value - diferenca
                    Exit For
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a one-record agreement. After the loop, cdSist and cdCadastro hold the last selected
    ''' row's values, and every write below is keyed to them.
    ''' </summary>
    Public Function AtualizaValoresTributos(ByVal DtParcelamento As Date, ByVal Vencimento As Date, ByVal QtdParcela As Integer, ByVal contribuinte As Integer, ByVal ValorTotal As Decimal, ByVal desconto As Decimal, ByVal valor_desconto As Decimal, ByVal correcao_original As Decimal, ByVal multa_original As Decimal, ByVal juros_original As Decimal, ByVal vencimento_unico As Boolean)

        Dim cdDivi As Integer = 0
        Dim cdSubDivi As Integer = 0
        Dim cdParcelamento As String
        Dim cdSist As Integer = 0
        Dim cdCadastro As Double = 0
        Dim cdAno As Integer = 0
        Dim cdMes As Integer = 0
        Dim cdParcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim valor As Decimal = 0
        Dim corrigido As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim desconto_item As Decimal = 0
        Dim honorario As Decimal = 0

        Dim correcaoFalta As Decimal = 0
        Dim multaFalta As Decimal = 0
        Dim jurosFalta As Decimal = 0

        ' The connection is opened and the temp table created outside the Try, so a failure here
        ' reaches the caller instead of returning "Erro".
        If conn_temp.State = ConnectionState.Closed Then
            conn_temp.Open()
        End If
        CriarTempTributos()

        Try

            For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If dr.Cells("seleciona").Value = True Then
                    cdSist = dr.Cells("sistema").Value
                    cdCadastro = dr.Cells("cadastro").Value
                    cdAno = dr.Cells("ano").Value
                    cdMes = dr.Cells("mes").Value
                    cdParcela = dr.Cells("parcela").Value
                    cddivida = dr.Cells("cddivida").Value
                    cdsubdivida = dr.Cells("cdsubdivida").Value
                    valor = dr.Cells("valor").Value
                    corrigido = dr.Cells("corrigido").Value
                    correcao = dr.Cells("correcao").Value
                    multa = dr.Cells("multa").Value
                    juros = dr.Cells("juros").Value
                    desconto_item = dr.Cells("desconto").Value
                    honorario = dr.Cells("honorario").Value

                    ' Each selected row goes to AtualizaValoresSeq with 0 in the fourteenth slot
                    ' and the three Falta amounts, which stay zero here. An "Erro" stops the
                    ' agreement before anything is written.
                    cdParcelamento = AtualizaValoresSeq(cdSist, cdCadastro, cdAno, cdMes, cdParcela, cddivida, cdsubdivida, valor, corrigido, desconto_item, juros, multa, correcao, 0, honorario, correcaoFalta, multaFalta, jurosFalta)
                    If cdParcelamento = "Erro" Then
                        conn_temp.Close()
                        Return "Erro"
                    End If
                End If
            Next

            ' The debt and sub-debt codes are written to the form so later steps and the screen
            ' can use them.
            cdDivi = BuscaCdDivida()
            cdSubDivi = BuscaCdSubDivida(cdSist, cdCadastro, cdDivi)
            FrmParcelamento.TxtWcddivida.Text = cdDivi
            FrmParcelamento.TxtWcdsubdivida.Text = cdSubDivi

            cdParcelamento = GravaParcelamentoSeq(cdSist, cdCadastro, Vencimento, cdDivi, cdSubDivi, QtdParcela, vencimento_unico)

            If FrmParcelamento.TxtCadastro.Text = "" Then
                FrmParcelamento.TxtCadastro.Text = cdCadastro
            End If

            ' With ChCorrente unchecked, the ledger gets the agreement date as text; when checked,
            ' it gets an empty string.
            If FrmParcelamento.ChCorrente.Checked = False Then
                'Grava Financeiro
                GravaFinan(contribuinte, cdSist, cdCadastro, cdDivi, cdSubDivi, ValorTotal, CStr(DtParcelamento))
            Else
                GravaFinan(contribuinte, cdSist, cdCadastro, cdDivi, cdSubDivi, ValorTotal, "")
            End If

            ' Passes 0 as the last argument, where the several-records path passes the agreement
            ' number.
            AtualizaRegistrosFinan(DtParcelamento, cdDivi, cdSubDivi, 0)
            AtualizaRegistrosFinanSeq(DtParcelamento)

            conn_temp.Close()

            ' A zero discount argument is replaced by the form's discount box unless that box
            ' reads "0,00". Text that won't convert throws and ends in "Erro".
            If valor_desconto = 0 And FrmParcelamento.TxtVlDesc.Text <> "0,00" Then
                valor_desconto = FrmParcelamento.TxtVlDesc.Text
            End If

            'Grava Parcelamento
            cdParcelamento = GravaTbParcelamento(DtParcelamento, Vencimento, QtdParcela, contribuinte, cdSist, cdCadastro, FrmParcelamento.TxtValor.Text, FrmParcelamento.TxtCorrecao.Text, FrmParcelamento.TxtMulta.Text, FrmParcelamento.TxtJuros.Text, FrmParcelamento.TxtValorCorrigido.Text, cdDivi, cdSubDivi, desconto, valor_desconto, correcao_original, multa_original, juros_original, FrmParcelamento.TxtHonorario.Text)

            ' Only a numeric result counts as success. Any other value is returned unchanged and
            ' no detail rows are written.
            If (IsNumeric(cdParcelamento)) Then
                'Grava Detalhe do Parcelamento
                FrmParcelamento.TxtNrParcelamento.Text = cdParcelamento
                GravaParcelamentoDet(cdParcelamento)
            End If

            Return cdParcelamento

        Catch ex As Exception
            ' Any exception in the Try is shown to the user and reported as "Erro". No transaction
            ' is opened here, so writes already made stay in place.
            MsgBox(ex.Message)
            conn_temp.Close()
            Return "Erro"


        End Try

    End Function

    ''' <summary>
    ''' Builds one agreement over several records or systems under system code 100 and record 0. The
    ''' agreement is written first, because its number becomes the record key for the sequence and
    ''' ledger writes.
    ''' </summary>
    Public Function AtualizaValoresTributosVarios(ByVal DtParcelamento As Date, ByVal Vencimento As Date, ByVal QtdParcela As Integer, ByVal contribuinte As Integer, ByVal ValorTotal As Decimal, ByVal desconto As Decimal, ByVal valor_desconto As Decimal, ByVal correcao_original As Decimal, ByVal multa_original As Decimal, ByVal juros_original As Decimal, ByVal vencimento_unico As Boolean)

        Dim cdParcelamento As String = ""
        Dim cdDivi As Integer = 0
        Dim cdSubDivi As Integer = 0
        Dim retornoSeq As String
        Dim cdSist As Integer = 0
        Dim cdCadastro As Double = 0
        Dim cdAno As Integer = 0
        Dim cdMes As Integer = 0
        Dim cdParcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim valor As Decimal = 0
        Dim corrigido As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim desconto_item As Decimal = 0
        Dim honorario As Decimal = 0

        Dim correcaoFalta As Decimal = 0
        Dim multaFalta As Decimal = 0
        Dim jurosFalta As Decimal = 0

        If conn_temp.State = ConnectionState.Closed Then
            conn_temp.Open()
        End If
        CriarTempTributos()

        Try

            For Each dr As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If dr.Cells("seleciona").Value = True Then
                    cdSist = dr.Cells("sistema").Value
                    cdCadastro = dr.Cells("cadastro").Value
                    cdAno = dr.Cells("ano").Value
                    cdMes = dr.Cells("mes").Value
                    cdParcela = dr.Cells("parcela").Value
                    cddivida = dr.Cells("cddivida").Value
                    cdsubdivida = dr.Cells("cdsubdivida").Value
                    valor = dr.Cells("valor").Value
                    corrigido = dr.Cells("corrigido").Value
                    correcao = dr.Cells("correcao").Value
                    multa = dr.Cells("multa").Value
                    juros = dr.Cells("juros").Value
                    desconto_item = dr.Cells("desconto").Value
                    honorario = dr.Cells("honorario").Value

                    retornoSeq = AtualizaValoresSeq(cdSist, cdCadastro, cdAno, cdMes, cdParcela, cddivida, cdsubdivida, valor, corrigido, desconto_item, juros, multa, correcao, 0, honorario, correcaoFalta, multaFalta, jurosFalta)
                    If retornoSeq = "Erro" Then
                        conn_temp.Close()
                        Return "Erro"
                    End If
                End If
            Next

            cdDivi = BuscaCdDivida()
            ' The sub-debt code is looked up by system 100 and the taxpayer instead of by a
            ' record.
            cdSubDivi = BuscaCdSubDividaVarios(100, contribuinte, cdDivi)
            FrmParcelamento.TxtWcddivida.Text = cdDivi
            FrmParcelamento.TxtWcdsubdivida.Text = cdSubDivi

            ' This runs before GravaTbParcelamento, so the value set here is part of that call.
            If valor_desconto = 0 And FrmParcelamento.TxtVlDesc.Text <> "0,00" Then
                valor_desconto = FrmParcelamento.TxtVlDesc.Text
            End If

            ' System 100 and record 0 mark this agreement as covering several records.
            cdParcelamento = GravaTbParcelamento(DtParcelamento, Vencimento, QtdParcela, contribuinte, 100, 0, FrmParcelamento.TxtValor.Text, FrmParcelamento.TxtCorrecao.Text, FrmParcelamento.TxtMulta.Text, FrmParcelamento.TxtJuros.Text, FrmParcelamento.TxtValorCorrigido.Text, cdDivi, cdSubDivi, desconto, valor_desconto, correcao_original, multa_original, juros_original, FrmParcelamento.TxtHonorario.Text)

            If (IsNumeric(cdParcelamento)) Then
                ' Runs only after a numeric agreement number exists, and before the detail rows
                ' are written.
                AtualizaCadastroParc(cdParcelamento)
                'Grava Detalhe do Parcelamento
                FrmParcelamento.TxtNrParcelamento.Text = cdParcelamento
                GravaParcelamentoDet(cdParcelamento)
            Else
                ' Returns before the sequence and ledger writes, which need the agreement number
                ' as their key.
                conn_temp.Close()
                Return "Erro"
            End If

            FrmParcelamento.TxtWcddivida.Text = cdDivi
            FrmParcelamento.TxtWcdsubdivida.Text = cdSubDivi


            ' The agreement number takes the place of the record code in the sequence write.
            retornoSeq = GravaParcelamentoSeq(100, cdParcelamento, Vencimento, cdDivi, cdSubDivi, QtdParcela, vencimento_unico)

            If FrmParcelamento.TxtCadastro.Text = "" Then
                ' An empty record box is filled with the agreement number, since this agreement
                ' has no single record.
                FrmParcelamento.TxtCadastro.Text = cdParcelamento
            End If

            If FrmParcelamento.ChCorrente.Checked = False Then
                'Grava Financeiro
                GravaFinan(contribuinte, 100, cdParcelamento, cdDivi, cdSubDivi, ValorTotal, CStr(DtParcelamento))
            Else
                GravaFinan(contribuinte, 100, cdParcelamento, cdDivi, cdSubDivi, ValorTotal, "")
            End If

            ' Unlike the one-record path, the agreement number is passed so the ledger update can
            ' link entries to it.
            AtualizaRegistrosFinan(DtParcelamento, cdDivi, cdSubDivi, cdParcelamento)
            AtualizaRegistrosFinanSeq(DtParcelamento)

            conn_temp.Close()

            Return cdParcelamento

        Catch ex As Exception
            MsgBox(ex.Message)
            conn_temp.Close()
            Return "Erro"
        End Try

    End Function
End Class
