Imports System.Data.SqlClient

''' <summary>
''' Settlement of a DAM (tb_dam, its debts in tb_dam_detalhes) at the treasury (FrmBaixaDam), at
''' the cashier (FrmCaixa) and from a bank return file (dbImportaBaixas): each debt of the DAM is
''' paid at the value the DAM charged for it, and the DAM's own payment goes to tb_dam_baixa.
''' </summary>
Public Class dbBaixaDam

    Protected objGeral As New dbGeral

    Public Sub Limpar()
        FrmBaixaDam.CmbBanco.SelectedValue = -1
        FrmBaixaDam.TxtDam.Text = ""
        FrmBaixaDam.TxtContribuinte.Text = ""
        FrmBaixaDam.TxtVencimento.Text = ""
        FrmBaixaDam.TxtValorPago.Text = "0,00"
        FrmBaixaDam.TxtPagamento.Value = Now
        FrmBaixaDam.TxtDataCredito.Value = Now
    End Sub

    Public Sub AlimentaBanco()
        Try
            Dim da As New SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmBaixaDam.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmBaixaDam.CmbBanco.DisplayMember = "nomeadd"
            FrmBaixaDam.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The DAM with its taxpayer's name, Nothing when there is none.
    ''' </summary>
    Private Function LerDam(ByVal dam As Double) As DataRow
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("select tb_dam.*, tb_contribuinte.nome from tb_dam left join tb_contribuinte on tb_dam.contribuinte = tb_contribuinte.codigo where tb_dam.id = @dam", conn)
        da.SelectCommand.Parameters.Add("@dam", SqlDbType.BigInt).Value = dam
        da.Fill(ds)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)
    End Function

    ''' <summary>
    ''' Shows the DAM's due date, value and taxpayer on FrmBaixaDam; "Erro" when it does not exist.
    ''' </summary>
    Public Function BuscaDam(ByVal dam As Double) As String
        Try
            Dim row As DataRow = LerDam(dam)
            If row Is Nothing Then Return "Erro"
            FrmBaixaDam.TxtVencimento.Text = Format(row("vencimento_dam"), "dd/MM/yyyy")
            FrmBaixaDam.TxtValorPago.Text = FormatNumber(row("valor_sugerido"), 2)
            FrmBaixaDam.TxtContribuinte.Text = row("contribuinte").ToString & " - " & row("nome").ToString
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' How many debts of the DAM are already paid.
    ''' </summary>
    Public Function VerificaPagamento(ByVal dam As Double) As Integer
        Dim cmd As New SqlCommand("select count(*) from tb_dam_detalhes d inner join tb_cadastro_financeiro f on f.sistema = d.sistema and f.seqsistema = d.seqsistema and f.ano = d.ano and f.mes = d.mes and f.parcela = d.parcela and f.cddivida = d.cddivida and f.cdsubdivida = d.cdsubdivida where d.id = @dam and not f.pagamento is null", conn)
        cmd.Parameters.Add("@dam", SqlDbType.BigInt).Value = dam
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qtd As Integer = cmd.ExecuteScalar()
        conn.Close()
        Return qtd
    End Function

    ''' <summary>
    ''' Pays each debt of the DAM with the correction, fine, interest, fees and discount the DAM
    ''' charged for it (tipo_baixa: 2 at the treasury or cashier, 3 from a bank file). A debt that
    ''' can't be paid (gone, or already paid) stops the settlement with a message; from a bank file
    ''' (id_header given) it is recorded as not imported instead. "" when all were paid.
    ''' </summary>
    Public Function BaixaDam(ByVal id_header As Double, ByVal id_detalhes As Double, ByVal dam As Double, ByVal banco As Integer, ByVal pagamento As Date, ByVal credito As Date,
                             ByVal tipo_baixa As Integer, Optional ByVal sobrescrever As String = "") As String
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("select * from tb_dam_detalhes where id = @dam order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@dam", SqlDbType.BigInt).Value = dam
            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then Return "Erro - DAM sem débitos: " & dam
            For Each r As DataRow In ds.Tables(0).Rows
                Dim valor_pago As Decimal = Valor(r("valor_sugerido"))
                Dim msg As String = objGeral.GravarPagamentoFinanceiro(r("sistema"), r("seqsistema"), r("ano"), r("mes"), r("parcela"), r("cddivida"), r("cdsubdivida"),
                                                                       valor_pago, Valor(r("valor_desconto")), Valor(r("valor_juros")), Valor(r("valor_multa")), Valor(r("valor_correcao")), 0D,
                                                                       pagamento, banco, WkCodUsuario, credito, valor_pago, tipo_baixa, r("vencimento"), dam, r("contribuinte"), "DAM", Valor(r("valor_honorarios")))
                If msg = "" Then
                    msg = objGeral.GravaPagamentoSeq(r("sistema"), r("seqsistema"), r("ano"), r("mes"), r("parcela"), r("cddivida"), r("cdsubdivida"), Valor(r("valor")), valor_pago,
                                                     Valor(r("valor_desconto")), Valor(r("valor_juros")), Valor(r("valor_multa")), Valor(r("valor_correcao")), 0D, pagamento, Valor(r("valor_honorarios")))
                    If msg <> "" Then Return "Erro na baixa dos tributos da DAM " & dam
                ElseIf id_header > 0 Then
                    NaoImportado(id_header, id_detalhes, r, valor_pago, pagamento)
                Else
                    Return "Erro - Débito da DAM não encontrado ou já baixado, cadastro: " & r("seqsistema").ToString & " ano: " & r("ano").ToString & " parcela: " & r("parcela").ToString
                End If
            Next
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro - " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Records the DAM's payment (tb_dam_baixa), once its debts are paid.
    ''' </summary>
    Public Sub DamBaixa(ByVal dam As Double, ByVal pagamento As Date, ByVal credito As Date, ByVal valor_pago As Decimal)
        Dim cmd As New SqlCommand("INSERT INTO tb_dam_baixa (id_dam, data_pagamento, data_credito, valor_pago) VALUES (@dam, @pagamento, @credito, @valor_pago)", conn)
        cmd.Parameters.Add("@dam", SqlDbType.BigInt).Value = dam
        cmd.Parameters.Add("@pagamento", SqlDbType.DateTime).Value = pagamento
        cmd.Parameters.Add("@credito", SqlDbType.DateTime).Value = credito
        cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' A DAM line of a bank return file: the DAM must exist, be paid at its value and not be paid
    ''' already (unless the import overwrites). "" when it was settled, else the reason.
    ''' </summary>
    Public Function Importar(ByVal id_header As Double, ByVal id_detalhes As Double, ByVal dam As Double, ByVal pagamento As Date, ByVal credito As Date, ByVal valor_pago As Decimal,
                             ByVal banco As String, ByVal sobrescrever As String) As String
        Try
            Dim row As DataRow = LerDam(dam)
            If row Is Nothing Then Return "Erro - DAM não encontrada: " & dam
            If Valor(row("valor_sugerido")) <> valor_pago Then Return "Erro - Valor Pago Diferente da DAM Gerada"
            If sobrescrever = "" And VerificaPagamento(dam) > 0 Then Return "Erro - DAM já baixada: " & dam
            Dim msg As String = BaixaDam(id_header, id_detalhes, dam, CInt(banco), pagamento, credito, 3, sobrescrever)
            If msg = "" Then DamBaixa(dam, pagamento, credito, valor_pago)
            Return msg
        Catch ex As Exception
            conn.Close()
            Return "Erro - " & ex.Message
        End Try
    End Function

    Private Sub NaoImportado(ByVal id_header As Double, ByVal id_detalhes As Double, ByVal r As DataRow, ByVal valor_pago As Decimal, ByVal pagamento As Date)
        Dim cmd As New SqlCommand("INSERT INTO tb_importa_naoimportado (id_header,id_detalhes,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,pagamento,valor_naoimportado) VALUES (@id_header,@id_detalhes,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@pagamento,@valor_pago)", conn)
        cmd.Parameters.Add("@id_header", SqlDbType.BigInt).Value = id_header
        cmd.Parameters.Add("@id_detalhes", SqlDbType.BigInt).Value = id_detalhes
        For Each campo As String In {"sistema", "seqsistema", "ano", "mes", "parcela", "cddivida", "cdsubdivida"}
            cmd.Parameters.Add("@" & campo, SqlDbType.BigInt).Value = r(campo)
        Next
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = Valor(r("valor"))
        cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Private Function Valor(ByVal v As Object) As Decimal
        If IsDBNull(v) Then Return 0
        Return CDec(v)
    End Function

End Class
