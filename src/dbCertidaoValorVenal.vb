' Stores and reloads sale-value certificates in tb_certidao_valorvenal, and finds a taxpayer's
' property register for a year. Gravar inserts the row and returns its identity as text, or
' "Erro"; Carregar reads a row back by id into FrmCertidaoValorVenal, text fields through Poe and
' money and measures through PoeValor; AlimentaGrid lists certificates in a date range. The column
' names differ from the negative certificate's table (data_emissao, data_validade,
' contribuinte_requerente, usuario, geracao), so SQL cannot be copied between the two classes
' unchanged.
Imports System.Data.SqlClient

''' <summary>
''' Data of FrmCertidaoValorVenal: the sale-value certificate of one property (system 2), with the
''' values of the base year's register, kept in tb_certidao_valorvenal and numbered per year.
''' </summary>
Public Class dbCertidaoValorVenal
    Inherits dbCertidaoComum

    ''' <summary>
    ''' The screen given to the base; Carregar here also fills FrmCertidaoValorVenal directly, so
    ''' both must name the same form.
    ''' </summary>
    Protected Overrides ReadOnly Property Tela As Form
        Get
            Return FrmCertidaoValorVenal
        End Get
    End Property

    ''' <summary>
    ''' The table name given to the base; the SQL below also names tb_certidao_valorvenal literally,
    ''' so a rename must change both.
    ''' </summary>
    Protected Overrides ReadOnly Property Tabela As String
        Get
            Return "tb_certidao_valorvenal"
        End Get
    End Property

    ''' <summary>The taxpayer's first property registered in the year, 0 when there is none.</summary>
    Public Function BuscaCadastroIptu(ByVal exercicio As Integer, ByVal contribuinte As Double) As Double
        ' min picks the lowest register code among the taxpayer's rows for that exercicio; for
        ' example, registers 305 and 112 in the year give 112.
        Dim cmd As New SqlCommand("Select min(cadastro) from tb_cadastro_iptu where exercicio = @exercicio and contribuinte = @contribuinte")
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        Dim cadastro As Object = Escalar(cmd)
        Return If(cadastro Is Nothing, 0, CDbl(cadastro))
    End Function

    ''' <summary>Writes the certificate and returns its id, "Erro" when it fails.</summary>
    Public Function Gravar(ByVal exercicio As Integer, ByVal nr_certidao As Double, ByVal contribuinte_requerente As Integer, ByVal sistema As Integer, ByVal contribuinte As Integer, ByVal cadastro As Double, ByVal data_emissao As Date, ByVal data_validade As Date, ByVal protocolo As String, ByVal endereco_imovel As String, ByVal numero As String, ByVal bairro As String, ByVal cep As String, ByVal cidade As String, ByVal uf As String, ByVal localizacao As String, ByVal inscricao_municipal As String, ByVal data_abertura As String, ByVal dados_adicionais As String, ByVal valor_venal_territorial As Decimal, ByVal valor_venal_predial As Decimal, ByVal valor_venal_total As Decimal, ByVal registro_cartorio As String, ByVal quadra As String, ByVal lote_escritura As String, ByVal terreno As Decimal, ByVal edificacao As Decimal, ByVal testada_principal As Decimal, ByVal exercicio_base As Integer, ByVal compromissario As String) As String
        Try
            ' The INSERT and SELECT SCOPE_IDENTITY() run as one batch, so the id read back belongs
            ' to this insert. geracao is stamped by GETDATE() on the server and usuario comes from
            ' WkCodUsuario, not from the caller's arguments.
            Dim cmd As New SqlCommand("INSERT INTO tb_certidao_valorvenal(exercicio,nr_certidao,contribuinte_requerente,sistema,contribuinte,cadastro,data_emissao,data_validade,protocolo,endereco_imovel,numero,bairro,cep,cidade,uf,localizacao,inscricao_municipal,data_abertura,dados_adicionais,valor_venal_predial,valor_venal_territorial,valor_venal_total,registro_cartorio,quadra,lote_escritura,terreno,edificacao,testada_principal,geracao,usuario,exercicio_base,compromissario) " &
                                      "values (@exercicio,@nr_certidao,@contribuinte_requerente,@sistema,@contribuinte,@cadastro,@data_emissao,@data_validade,@protocolo,@endereco_imovel,@numero,@bairro,@cep,@cidade,@uf,@localizacao,@inscricao_municipal,@data_abertura,@dados_adicionais,@valor_venal_predial,@valor_venal_territorial,@valor_venal_total,@registro_cartorio,@quadra,@lote_escritura,@terreno,@edificacao,@testada_principal,GETDATE(),@usuario,@exercicio_base,@compromissario); SELECT SCOPE_IDENTITY()")
            With cmd.Parameters
                .Add("@exercicio", SqlDbType.Int).Value = exercicio
                .Add("@nr_certidao", SqlDbType.BigInt).Value = nr_certidao
                .Add("@contribuinte_requerente", SqlDbType.Int).Value = contribuinte_requerente
                .Add("@sistema", SqlDbType.Int).Value = sistema
                .Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                .Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                .Add("@data_emissao", SqlDbType.Date).Value = data_emissao
                .Add("@data_validade", SqlDbType.Date).Value = data_validade
                .Add("@protocolo", SqlDbType.VarChar, 50).Value = protocolo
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
                ' Parameters are bound by name, so their order needn't match the method's; the
                ' signature takes territorial before predial while the column list has predial
                ' first.
                .Add("@valor_venal_predial", SqlDbType.Decimal).Value = valor_venal_predial
                .Add("@valor_venal_territorial", SqlDbType.Decimal).Value = valor_venal_territorial
                .Add("@valor_venal_total", SqlDbType.Decimal).Value = valor_venal_total
                .Add("@registro_cartorio", SqlDbType.VarChar, 50).Value = registro_cartorio
                .Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
                .Add("@lote_escritura", SqlDbType.VarChar, 10).Value = lote_escritura
                .Add("@terreno", SqlDbType.Decimal).Value = terreno
                .Add("@edificacao", SqlDbType.Decimal).Value = edificacao
                .Add("@testada_principal", SqlDbType.Decimal).Value = testada_principal
                .Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                ' exercicio_base is the year whose register values are copied, kept apart from
                ' exercicio, the year that numbers the certificate.
                .Add("@exercicio_base", SqlDbType.Int).Value = exercicio_base
                .Add("@compromissario", SqlDbType.VarChar, 150).Value = compromissario
            End With
            ' SCOPE_IDENTITY() returns a decimal, so CLng and then ToString give the id as text.
            Return CLng(Escalar(cmd)).ToString
        Catch ex As Exception
            ' Every failure yields only the text "Erro" and the exception is dropped, so callers
            ' must test for that literal before using the result as an id.
            Return "Erro"
        End Try
    End Function

    ''' <summary>Shows a certificate issued before, by its id.</summary>
    Public Sub Carregar(ByVal id As Double)
        Limpar()
        Dim cmd As New SqlCommand("Select * from tb_certidao_valorvenal where id = @id")
        cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        Dim row As DataRow = Linha(cmd)
        ' An unknown id leaves the screen as Limpar left it.
        If row Is Nothing Then Exit Sub
        ' Text fields: each "control=column" pair is split on "="; for example
        ' "TxtExercicio_Base=exercicio_base" becomes Poe("TxtExercicio_Base",
        ' row("exercicio_base")). A column name absent from the row throws.
        For Each par As String In ("TxtId=id;TxtExercicio=exercicio;TxtNr_Certidao=nr_certidao;TxtContribuinte=contribuinte;TxtCadastro=cadastro;TxtProtocolo=protocolo;" &
                                   "TxtEnderecoImovel=endereco_imovel;TxtNumero=numero;TxtBairro=bairro;TxtCep=cep;TxtCidade=cidade;TxtUf=uf;TxtLocalizacao=localizacao;" &
                                   "TxtInscricao_Municipal=inscricao_municipal;TxtDataAbertura=data_abertura;TxtDadosAdicionais=dados_adicionais;TxtRegistro_Cartorio=registro_cartorio;" &
                                   "TxtQuadra=quadra;TxtLote=lote_escritura;TxtCompromissario=compromissario;TxtExercicio_Base=exercicio_base").Split(";"c)
            Poe(par.Split("="c)(0), row(par.Split("="c)(1)))
        Next
        ' Money and measure columns go through PoeValor in a list of their own, so a new decimal
        ' column belongs in this string, not the one above.
        For Each par As String In ("TxtValorVPredial=valor_venal_predial;TxtValorVTerritorial=valor_venal_territorial;TxtValorVenalTotal=valor_venal_total;" &
                                   "TxtTerreno=terreno;TxtEdificacao=edificacao;TxtTestadaPrincipal=testada_principal").Split(";"c)
            PoeValor(par.Split("="c)(0), row(par.Split("="c)(1)))
        Next
        With FrmCertidaoValorVenal
            ' The name comes from the stored contribuinte, and the requester's code fills both the
            ' text box and, as text, the combo. Dates are read from data_emissao and
            ' data_validade, which are not the negative table's column names.
            .TxtNomeContribuinte.Text = NomeContribuinte(row("contribuinte"))
            .TxtCod_Contrib_Requerente.Text = row("contribuinte_requerente").ToString
            .CmbContribuinte.SelectedValue = row("contribuinte_requerente").ToString
            .TxtDataEmissao.Value = CDate(row("data_emissao"))
            .TxtValidade.Value = CDate(row("data_validade"))
        End With
    End Sub

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)
        ' BETWEEN includes both end dates, and with @contribuinte 0 every requester is listed. The
        ' inner join leaves out certificates whose requester is not in tb_contribuinte, and rows
        ' are ordered by issue date.
        Grade(grid, "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.data_emissao,tb1.contribuinte_requerente,tb2.nome,tb1.sistema,tb1.cadastro FROM tb_certidao_valorvenal as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_requerente = tb2.codigo " &
              "where tb1.data_emissao BETWEEN @datainicial and @datafinal and (@contribuinte = 0 or tb1.contribuinte_requerente = @contribuinte) order by tb1.data_emissao", datainicial, datafinal, contribuinte)
    End Sub

End Class
