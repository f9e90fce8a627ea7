' Counts a register's unpaid debts in tb_cadastro_financeiro to decide which certificate may be
' issued, writes the certificate row, lists the agreement instalments not yet due under a positive
' one, and reloads or lists certificates issued before. Every count goes through Contar, which
' binds one fixed set of parameters and lets each caller supply only the WHERE filter, so a filter
' may name @seqsistema, @contribuinte and @vencimento freely. Sistemas widens systems 3 and 4 to
' 3, 4 and 8 in each register-based filter. GravaFuturas needs the id that Gravar returns, so the
' certificate row is written before its instalments.
Imports System.Data.SqlClient

''' <summary>
''' Data of FrmCertidaoNegativa: the negative debt certificate of one register (tb_certidao_negativa,
''' numbered per year). A register with overdue debts gets none; one whose only open debts are
''' instalments not yet due gets a positive certificate with negative effect (tipo "P"), whose
''' instalments are listed in tb_certidao_positiva. Overdue means unpaid and due up to the issue
''' date; debts of the working year count only when the screen asks to include it.
''' </summary>
Public Class dbCertidaoNegativa
    Inherits dbCertidaoComum

    ''' <summary>
    ''' The screen given to the common base; Carregar below also writes straight into
    ''' FrmCertidaoNegativa, so both must name the same form.
    ''' </summary>
    Protected Overrides ReadOnly Property Tela As Form
        Get
            Return FrmCertidaoNegativa
        End Get
    End Property

    ''' <summary>
    ''' The table name given to the base; Gravar, Carregar and AlimentaGrid here spell
    ''' tb_certidao_negativa out in their own SQL, so renaming the table means changing them too.
    ''' </summary>
    Protected Overrides ReadOnly Property Tabela As String
        Get
            Return "tb_certidao_negativa"
        End Get
    End Property

    ' Systems 3 and 4 (business) also keep debts under system 8.
    Private Shared Function Sistemas(ByVal sistema As Integer) As String
        ' Example: sistema 4 gives "3,4,8", so a filter reads sistema in (3,4,8); sistema 2 gives
        ' just "2". The result is pasted into the SQL text as an IN list.
        If sistema = 3 Or sistema = 4 Then Return "3,4,8"
        Return sistema.ToString
    End Function

    ''' <summary>
    ''' The counter behind every ConsultaDebito method: callers pass only their filter, and the
    ''' conditions added here apply to all of them.
    ''' </summary>
    Private Function Contar(ByVal filtro As String, ByVal datalimite As Date, ByVal exercicio As Boolean, Optional ByVal sistema As Integer = 0, Optional ByVal cadastro As Double = 0, Optional ByVal contribuinte As Double = 0) As Integer
        ' pagamento is null is what makes a row open; rows with parcela 0 never count, whatever
        ' their due date.
        Dim sql As String = "Select count(*) from tb_cadastro_financeiro where " & filtro & " and pagamento is null and parcela > 0"
        ' When the screen leaves the working year out, rows whose ano equals WkExercicio are
        ' dropped, while every other year still counts.
        If Not exercicio Then sql &= " and ano <> @ano"
        Dim cmd As New SqlCommand(sql)
        ' All four parameters are bound on every call, with 0 for the code the filter does not
        ' name; a parameter the filter never mentions is simply not read.
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        ' Bound as Date, so only the day of datalimite matters; in the overdue filters a debt due
        ' on that very day counts, since they test vencimento <= @vencimento.
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = WkExercicio
        ' count(*) always yields a number, even 0 when nothing matches, so CInt receives a whole
        ' number.
        Return CInt(Escalar(cmd))
    End Function

    ''' <summary>Overdue debts of the register.</summary>
    Public Function ConsultaDebito(ByVal sistema As Integer, ByVal cadastro As Double, ByVal datalimite As Date, ByVal exercicio As Boolean) As Integer
        ' Register side: open rows of this seqsistema in the widened system list, due up to
        ' datalimite. Example: sistema 3, cadastro 120 counts rows of seqsistema 120 in systems 3,
        ' 4 and 8.
        Return Contar("sistema in (" & Sistemas(sistema) & ") and seqsistema = @seqsistema and vencimento <= @vencimento", datalimite, exercicio, sistema, cadastro)
    End Function

    ''' <summary>Overdue debts of the taxpayer (system 6: the register is the taxpayer's code), in every system.</summary>
    Public Function ConsultaDebitoContribuinte(ByVal sistema As Integer, ByVal cadastro As Double, ByVal datalimite As Date, ByVal exercicio As Boolean) As Integer
        ' Taxpayer side: matches on the contribuinte column only, so no system condition applies;
        ' the code goes into @contribuinte and @seqsistema stays 0.
        Return Contar("contribuinte = @contribuinte and vencimento <= @vencimento", datalimite, exercicio, contribuinte:=cadastro)
    End Function

    ''' <summary>Overdue debts of the first register linked to this one (tb_vinculo_cadastros) that has any.</summary>
    Public Function ConsultaDebitoVinculado(ByVal sistema As Integer, ByVal cadastro As Double, ByVal datalimite As Date, ByVal exercicio As Boolean) As Integer
        ' Active links only (data_exclusao null), found from either end, so a link stored from A
        ' to B turns up when asked about A or about B.
        Dim cmd As New SqlCommand("Select * from tb_vinculo_cadastros where ((sistema_origem=@sistema and cadastro_origem=@cadastro) or (sistema_vinculado=@sistema and cadastro_vinculado=@cadastro)) and data_exclusao is null", conn)
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(ds)
        For Each row As DataRow In ds.Tables(0).Rows
            Dim outro As Integer, outroCadastro As Double
            ' Picks the far end of the link. Example: a row with origem (1, 500) and vinculado (3,
            ' 77), asked for sistema 3 and cadastro 77, fails the origem test and yields system 1,
            ' register 500.
            If CInt(row("sistema_origem")) = sistema And CDbl(row("cadastro_origem")) = cadastro Then
                outro = CInt(row("sistema_vinculado")) : outroCadastro = CDbl(row("cadastro_vinculado"))
            Else
                outro = CInt(row("sistema_origem")) : outroCadastro = CDbl(row("cadastro_origem"))
            End If
            ' Each linked register is checked with ConsultaDebito, so systems 3 and 4 widen here
            ' too and the same date and working-year choice apply; links of the linked register
            ' are not followed.
            Dim total As Integer = ConsultaDebito(outro, outroCadastro, datalimite, exercicio)
            ' Stops at the first linked register with debts, so the result is that register's
            ' count rather than a sum over the links; 0 when there are no links or none has debts.
            If total > 0 Then Return total
        Next
        Return 0
    End Function

    ''' <summary>Overdue instalments of agreements (cddivida &gt; 0) of the register.</summary>
    Public Function ConsultaDebitoParcelamento(ByVal sistema As Integer, ByVal cadastro As Double, ByVal datalimite As Date) As Integer
        ' exercicio is passed as True, so an overdue agreement instalment counts even in the
        ' working year; cddivida > 0 keeps only agreement rows.
        Return Contar("sistema in (" & Sistemas(sistema) & ") and seqsistema = @seqsistema and cddivida > 0 and vencimento <= @vencimento", datalimite, True, sistema, cadastro)
    End Function

    ''' <summary>Instalments of agreements of the register not yet due.</summary>
    Public Function ConsultaDebitoParcelamentoFut(ByVal sistema As Integer, ByVal cadastro As Double, ByVal datalimite As Date) As Integer
        ' The same rows as the overdue count but with vencimento > @vencimento, so the two split a
        ' register's open agreement instalments at datalimite: one due on that day is overdue, one
        ' due the next day is counted here.
        Return Contar("sistema in (" & Sistemas(sistema) & ") and seqsistema = @seqsistema and cddivida > 0 and vencimento > @vencimento", datalimite, True, sistema, cadastro)
    End Function

    ''' <summary>
    ''' Taxpayer counterpart of ConsultaDebitoParcelamento: the taxpayer's agreement instalments in
    ''' any system, overdue at datalimite, working year included.
    ''' </summary>
    Public Function ConsultaDebitoParcelamentoContribuinte(ByVal contribuinte As Double, ByVal datalimite As Date) As Integer
        Return Contar("contribuinte = @contribuinte and cddivida > 0 and vencimento <= @vencimento", datalimite, True, contribuinte:=contribuinte)
    End Function

    ''' <summary>
    ''' Taxpayer counterpart of ConsultaDebitoParcelamentoFut: the taxpayer's agreement instalments
    ''' due after datalimite.
    ''' </summary>
    Public Function ConsultaDebitoParcelamentoFutContribuinte(ByVal contribuinte As Double, ByVal datalimite As Date) As Integer
        Return Contar("contribuinte = @contribuinte and cddivida > 0 and vencimento > @vencimento", datalimite, True, contribuinte:=contribuinte)
    End Function

    ''' <summary>Lists the instalments not yet due under the positive certificate id_certidao.</summary>
    Private Sub GravaFuturas(ByVal id_certidao As Double, ByVal filtro As String, ByVal datalimite As Date, ByVal cadastro As Double, ByVal contribuinte As Double)
        ' One INSERT ... SELECT copies exactly the rows that ConsultaDebitoParcelamentoFut, or its
        ' taxpayer form, counts: same filter, cddivida > 0, unpaid, parcela > 0, due after the
        ' date. Each copy is stamped with @id_certidao, and nothing is written when none match. As
        ' in those counts, no working-year condition applies.
        Dim cmd As New SqlCommand("insert into tb_certidao_positiva(id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento) " &
                                  "Select @id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro where " & filtro &
                                  " and cddivida > 0 and pagamento is null and vencimento > @vencimento and parcela > 0")
        cmd.Parameters.Add("@id_certidao", SqlDbType.BigInt).Value = id_certidao
        ' Both codes are bound; the caller passes 0 for the one its filter does not name.
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
        ' Run through Escalar only to execute the insert; the result is not read.
        Escalar(cmd)
    End Sub

    Public Sub GravaDebitoParcelamentoFut(ByVal id_certidao As Double, ByVal sistema As Integer, ByVal cadastro As Double, ByVal datalimite As Date)
        ' Register form: systems widened by Sistemas, with 0 as the taxpayer code.
        GravaFuturas(id_certidao, "sistema in (" & Sistemas(sistema) & ") and seqsistema = @seqsistema", datalimite, cadastro, 0)
    End Sub

    Public Sub GravaDebitoParcelamentoFutContribuinte(ByVal id_certidao As Double, ByVal contribuinte As Double, ByVal datalimite As Date)
        ' Taxpayer form: the taxpayer's rows in any system, with 0 as the register code.
        GravaFuturas(id_certidao, "contribuinte = @contribuinte", datalimite, 0, contribuinte)
    End Sub

    ''' <summary>A business register that is a MEI pays no certificate fee.</summary>
    Public Function VerificaMEI(ByVal cadastro As Double) As Integer
        ' Hands the question to a new dbFiscalAlvara on each call and passes its integer back
        ' unchanged.
        Return New dbFiscalAlvara().VerificaMEI(cadastro)
    End Function

    ''' <summary>Writes the certificate and returns its id, "Erro" when it fails.</summary>
    Public Function Gravar(ByVal exercicio As Integer, ByVal nr_certidao As Double, ByVal cod_contrib_requerente As Integer, ByVal finalidade As String, ByVal dataemissao As Date, ByVal validade As Date, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal endereco_imovel As String, ByVal numero As String, ByVal bairro As String, ByVal cep As String, ByVal cidade As String, ByVal uf As String, ByVal localizacao As String, ByVal inscricao_municipal As String, ByVal data_abertura As String, ByVal dados_adicionais As String, ByVal numero_protocolo As String, ByVal valor_venal_predial As Decimal, ByVal valor_venal_territorial As Decimal, ByVal valor_venal_total As Decimal, ByVal registro_cartorio As String, ByVal quadra As String, ByVal lote_escritura As String, ByVal terreno As Decimal, ByVal edificacao As Decimal, ByVal testada_principal As Decimal, ByVal tipo As String, ByVal cnpj As String, ByVal compromissario As String, ByVal observacao As String, ByVal incluir_exercicio As String) As String
        Try
            ' The INSERT and SELECT SCOPE_IDENTITY() run as one batch, so the id read back belongs
            ' to the row this command inserted, not to one written by another session or a
            ' trigger.
            Dim cmd As New SqlCommand("INSERT INTO tb_certidao_negativa(exercicio,nr_certidao,cod_contrib_requerente,finalidade,dataemissao,validade,contribuinte,sistema,cadastro,endereco_imovel,numero,bairro,cep,cidade,uf,localizacao,inscricao_municipal,data_abertura,dados_adicionais,numero_protocolo,valor_venal_predial,valor_venal_territorial,valor_venal_total,emissao,codusuario,registro_cartorio,quadra,lote_escritura,terreno,edificacao,testada_principal,tipo,compromissario,observacao,cnpj,incluir_exercicio) " &
                                      "values (@exercicio,@nr_certidao,@cod_contrib_requerente,@finalidade,@dataemissao,@validade,@contribuinte,@sistema,@cadastro,@endereco_imovel,@numero,@bairro,@cep,@cidade,@uf,@localizacao,@inscricao_municipal,@data_abertura,@dados_adicionais,@numero_protocolo,@valor_venal_predial,@valor_venal_territorial,@valor_venal_total,GETDATE(),@codusuario,@registro_cartorio,@quadra,@lote_escritura,@terreno,@edificacao,@testada_principal,@tipo,@compromissario,@observacao,@cnpj,@incluir_exercicio); SELECT SCOPE_IDENTITY()")
            With cmd.Parameters
                .Add("@exercicio", SqlDbType.Int).Value = exercicio
                .Add("@nr_certidao", SqlDbType.BigInt).Value = nr_certidao
                .Add("@cod_contrib_requerente", SqlDbType.Int).Value = cod_contrib_requerente
                .Add("@finalidade", SqlDbType.VarChar, 200).Value = finalidade
                .Add("@dataemissao", SqlDbType.Date).Value = dataemissao
                .Add("@validade", SqlDbType.Date).Value = validade
                .Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                .Add("@sistema", SqlDbType.Int).Value = sistema
                .Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                .Add("@endereco_imovel", SqlDbType.VarChar, 200).Value = endereco_imovel
                .Add("@numero", SqlDbType.VarChar, 10).Value = numero
                .Add("@bairro", SqlDbType.VarChar, 100).Value = bairro
                .Add("@cep", SqlDbType.VarChar, 10).Value = cep
                .Add("@cidade", SqlDbType.VarChar, 150).Value = cidade
                .Add("@uf", SqlDbType.VarChar, 2).Value = uf
                .Add("@localizacao", SqlDbType.VarChar, 200).Value = localizacao
                .Add("@inscricao_municipal", SqlDbType.VarChar, 50).Value = inscricao_municipal
                .Add("@data_abertura", SqlDbType.VarChar, 10).Value = data_abertura
                .Add("@dados_adicionais", SqlDbType.VarChar, 255).Value = dados_adicionais
                .Add("@numero_protocolo", SqlDbType.VarChar, 50).Value = numero_protocolo
                .Add("@valor_venal_predial", SqlDbType.Decimal).Value = valor_venal_predial
                .Add("@valor_venal_territorial", SqlDbType.Decimal).Value = valor_venal_territorial
                .Add("@valor_venal_total", SqlDbType.Decimal).Value = valor_venal_total
                ' The user comes from WkCodUsuario rather than from the arguments, and emissao is
                ' set by GETDATE() on the server, so both record who wrote the row and when, apart
                ' from the dataemissao the screen chose.
                .Add("@codusuario", SqlDbType.Int).Value = WkCodUsuario
                .Add("@registro_cartorio", SqlDbType.VarChar, 50).Value = registro_cartorio
                .Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
                .Add("@lote_escritura", SqlDbType.VarChar, 10).Value = lote_escritura
                .Add("@terreno", SqlDbType.Decimal).Value = terreno
                .Add("@edificacao", SqlDbType.Decimal).Value = edificacao
                .Add("@testada_principal", SqlDbType.Decimal).Value = testada_principal
                .Add("@tipo", SqlDbType.VarChar, 1).Value = tipo
                .Add("@compromissario", SqlDbType.VarChar, 150).Value = compromissario
                .Add("@observacao", SqlDbType.VarChar).Value = observacao
                .Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
                ' Keeps the screen's working-year choice as one character; Carregar ticks
                ' ChExercicio only for "S".
                .Add("@incluir_exercicio", SqlDbType.VarChar, 1).Value = incluir_exercicio
            End With
            ' SCOPE_IDENTITY() comes back as a decimal, hence CLng before ToString; the caller
            ' gets the new id as text.
            Return CLng(Escalar(cmd)).ToString
        Catch ex As Exception
            ' Any failure, from the connection to a constraint, ends here and only the text "Erro"
            ' reaches the caller; the exception's message is dropped, so callers must test for
            ' that literal before using the result as an id.
            Return "Erro"
        End Try
    End Function

    ''' <summary>Shows a certificate issued before, by its id.</summary>
    Public Sub Carregar(ByVal id As Double)
        Limpar()
        Dim cmd As New SqlCommand("Select * from tb_certidao_negativa where id = @id")
        cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        Dim row As DataRow = Linha(cmd)
        ' An unknown id leaves the screen as Limpar left it.
        If row Is Nothing Then Exit Sub
        With FrmCertidaoNegativa
            .CmbSistema.SelectedValue = CInt(row("sistema"))
            ' Each "control=column" pair is split on ";" and then on "="; for example "TxtCep=cep"
            ' becomes Poe("TxtCep", row("cep")). Renaming a control or a column means editing this
            ' string, and a column name missing from the row throws.
            For Each par As String In ("TxtId=id;TxtTipo=tipo;TxtExercicio=exercicio;TxtNr_Certidao=nr_certidao;TxtFinalidade=finalidade;TxtContribuinte=contribuinte;" &
                                       "TxtCadastro=cadastro;TxtEnderecoImovel=endereco_imovel;TxtNumero=numero;TxtBairro=bairro;TxtCep=cep;TxtCidade=cidade;TxtUf=uf;" &
                                       "TxtLocalizacao=localizacao;TxtInscricao_Municipal=inscricao_municipal;TxtDataAbertura=data_abertura;TxtDadosAdicionais=dados_adicionais;" &
                                       "TxtNumero_Protocolo=numero_protocolo;TxtRegistro_Cartorio=registro_cartorio;TxtQuadra=quadra;TxtLote=lote_escritura;" &
                                       "TxtCompromissario=compromissario;txtObservacao=observacao;TxtCnpj=cnpj").Split(";"c)
                Poe(par.Split("="c)(0), row(par.Split("="c)(1)))
            Next
            ' The name is looked up from the stored contribuinte code, while the requester's code
            ' goes into both the text box and, as text, the combo.
            .TxtNomeContribuinte.Text = NomeContribuinte(row("contribuinte"))
            .TxtCod_Contrib_Requerente.Text = row("cod_contrib_requerente").ToString
            .CmbContribuinte.SelectedValue = row("cod_contrib_requerente").ToString
            .TxtDataEmissao.Value = CDate(row("dataemissao"))
            .TxtValidade.Value = CDate(row("validade"))
            ' Only "S" ticks the box; any other text, or a null column (whose ToString is ""),
            ' leaves it clear.
            .ChExercicio.Checked = (row("incluir_exercicio").ToString = "S")
            ' Money and measures go through PoeValor rather than Poe.
            PoeValor("TxtValorVPredial", row("valor_venal_predial"))
            PoeValor("TxtValorVTerritorial", row("valor_venal_territorial"))
            PoeValor("TxtValorVenalTotal", row("valor_venal_total"))
            PoeValor("TxtTerreno", row("terreno"))
            PoeValor("TxtEdificacao", row("edificacao"))
            PoeValor("TxtTestadaPrincipal", row("testada_principal"))
        End With
    End Sub

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)
        ' BETWEEN includes both end dates; when @contribuinte is 0 the requester condition drops
        ' out and every requester is listed. The inner join leaves out certificates whose
        ' requester code is not in tb_contribuinte, and rows come oldest issue first.
        Grade(grid, "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.dataemissao,tb1.cod_contrib_requerente,tb2.nome,tb1.sistema,tb1.cadastro FROM tb_certidao_negativa as tb1 inner join tb_contribuinte as tb2 on tb1.cod_contrib_requerente = tb2.codigo " &
              "where tb1.dataemissao BETWEEN @datainicial and @datafinal and (@contribuinte = 0 or tb1.cod_contrib_requerente = @contribuinte) order by tb1.dataemissao", datainicial, datafinal, contribuinte)
    End Sub

End Class
