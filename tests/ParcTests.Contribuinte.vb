Imports Arrecadacao

''' <summary>
''' Part PARC, the jobs whose screens search or register taxpayers (FrmPesquisaContribuinte,
''' FrmContribuinte): a new agreement, its exclusion and its reversals. Out of the test build until
''' those screens come into the program.
''' </summary>
Partial Public Class ParcTests

    ''' <summary>
    ''' Parcelamento as the clerk makes it on FrmParcelamento: taxpayer, system and registration,
    ''' the debts looked up, the number of instalments chosen, confirmed and generated. Returns the
    ''' messages shown.
    ''' </summary>
    Private Shared Function Parcelar(qtd As Integer, Optional vencimento As Date = #2/10/2078#) As List(Of String)
        Dim f = Forms.FrmParcelamento
        Dim textos = Caixas(Sub()
                                f.Show()
                                f.TxtVencimento.Value = vencimento
                                f.TxtDataParcelamento.Value = vencimento.AddDays(-9)
                                f.CmbContribuinte.SelectedValue = 92201
                                f.CmbSistema.SelectedValue = 2
                                f.TxtCadastro.Text = "922001"
                                f.Button1.PerformClick()
                                f.TxtQtdParcela.Value = qtd
                                f.BtConfirma.PerformClick()
                                f.BtGerar.PerformClick()
                            End Sub)
        f.Close()
        Return textos
    End Function

    Private Shared Function Parcelas() As String
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("select parcela, valor, vencimento from tb_cadastro_financeiro where seqsistema = 922001 and cddivida > 0 order by parcela", CadSis.conn)
        da.Fill(ds)
        Return String.Join(" ", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("parcela") & ":" & CDec(r("valor")).ToString("0.00") & "@" & CDate(r("vencimento")).ToString("dd/MM/yyyy")))
    End Function

    ' Parcelamento: two inscribed debts with their fine (10%) and interest (1% a month) come to
    ' 403,70; three instalments a month apart, the cents on the last ones. The debts are settled
    ' by the agreement, which records them and has its own ledger.
    <Fact>
    Public Sub AgreementSettlesTheChosenDebtsInMonthlyInstalments()
        Debito(922001, 2076, 3, 100D)
        Debito(922001, 2076, 4, 200D)
        Dim textos = Parcelar(3)
        Assert.Contains("Parcelamento Gerado com Sucesso!", textos)
        Assert.Equal("1:134,56@10/02/2078 2:134,57@10/03/2078 3:134,57@10/04/2078", Parcelas())
        Dim id = CLng(Scalar("select max(id) from tb_parcelamento where contribuinte = 92201"))
        Assert.Equal(403.7D, CDec(Scalar("select valor_corrigido from tb_parcelamento where id = " & id)))
        Assert.Equal(30D, CDec(Scalar("select multa from tb_parcelamento where id = " & id)))
        Assert.Equal(2, CInt(Scalar("select count(*) from tb_parcelamento_det where id = " & id)))
        Assert.Equal(2, CInt(Scalar("select count(*) from tb_cadastro_financeiro where seqsistema = 922001 and cddivida = 0 and pagamento = '2078-02-01'")))
    End Sub

    ' Parâmetros: the year's rule (two instalments at most) grants its discount on fine and
    ' interest; more instalments than the rule allows lose it.
    <Fact>
    Public Sub RuleDiscountsFineAndInterestUpToItsInstalments()
        Debito(922001, 2076, 3, 100D)
        Exec("insert into tb_parcelamento_parametros(exercicio,lei,data_limite,max_parcela,desc_correcao,desc_multa,desc_juros,corrente,parcelamento,valor_limite,sistema,pessoa,parcela_final) values (2078,'LEI 1/2078','2078-12-31',1,0,100,50,'N','S',0,2,'T',2)")
        Dim textos = Parcelar(2)
        Assert.Contains("Deseja aplicar parametros de desconto no parcelamento?", textos)
        Assert.Equal("1:56,33@10/02/2078 2:56,32@10/03/2078", Parcelas())
        Assert.Equal(112.65D, CDec(Scalar("select valor_corrigido from tb_parcelamento where contribuinte = 92201")))
        Assert.Equal(22.65D, CDec(Scalar("select valor_desconto from tb_parcelamento where contribuinte = 92201")))
        Assert.Equal("LEI 1/2078", Scalar("select lei from tb_parcelamento where contribuinte = 92201"))
    End Sub

    ' Exclusão: an agreement with nothing paid is excluded; its instalments go and the debts are
    ' open again.
    <Fact>
    Public Sub ExcludedAgreementReopensItsDebts()
        Debito(922001, 2076, 3, 100D)
        Parcelar(2)
        Dim x = Forms.FrmExclusao_Parcelamento
        Dim textos = Caixas(Sub()
                                x.Show()
                                x.CmbContribuinte.SelectedValue = 92201
                                x.CmbSistema.SelectedValue = 2
                                x.TxtCadastro.Text = "922001"
                                x.Button1.PerformClick()
                                x.BtConfirma.PerformClick()
                            End Sub)
        x.Close()
        Assert.Contains("Exclusão Efetuada com Sucesso!", textos)
        Assert.Equal("", Parcelas())
        Assert.True(IsDBNull(Scalar("select pagamento from tb_cadastro_financeiro where seqsistema = 922001")))
        Assert.False(IsDBNull(Scalar("select data_exclusao from tb_parcelamento where contribuinte = 92201")))
    End Sub

    ' Estorno: an agreement with its first instalment paid is reversed; the unpaid instalments are
    ' cancelled and the debts come back less what was paid.
    <Fact>
    Public Sub ReversedAgreementBringsBackTheDebtsLessWhatWasPaid()
        Debito(922001, 2076, 3, 100D)
        Parcelar(2, New Date(2026, 10, 10))
        Exec("update tb_cadastro_financeiro set pagamento = '2026-10-10', valor_pago = valor where seqsistema = 922001 and cddivida > 0 and parcela = 1")
        Exec("update tb_cadastro_financeiro_seq set pagamento = '2026-10-10', valor_pago = valor where seqsistema = 922001 and cddivida > 0 and parcela = 1")
        Dim e = Forms.FrmParcelamentoEstorno
        Dim textos = Caixas(Sub()
                                e.Show()
                                e.TxtContribuinte.Text = "92201"
                                e.Button1.PerformClick()
                                e.Button5.PerformClick()
                            End Sub)
        e.Close()
        Assert.Contains("Operação Concluída com Sucesso!", textos)
        Assert.Equal("Sim", Scalar("select estorno from tb_parcelamento where contribuinte = 92201"))
        Assert.Equal(50D, CDec(Scalar("select valor from tb_cadastro_financeiro where seqsistema = 922001 and cddivida = 0 and pagamento is null")))
        Assert.Equal(Today, CDate(Scalar("select data_cancelamento from tb_cadastro_financeiro where seqsistema = 922001 and cddivida > 0 and parcela = 2")))
    End Sub
End Class
