' Keeps the tb_certidao records behind FrmCertidao. Gravar inserts a certificate from the values
' the screen collected and returns the new identity. Carregar reads one row back into the screen's
' boxes by name. AlimentaGrid lists certificates in a date range. Form access, the connection
' helpers, clearing and per-year numbering come from dbCertidaoComum, which reads Tela and Tabela
' below to know which form and table to use.
Imports System.Data.SqlClient

''' <summary>
''' Data of FrmCertidao: the address-update certificate of one register (tb_certidao, numbered per
''' year), whose body text is typed on the screen or taken from a standard message.
''' </summary>
Public Class dbCertidao
    Inherits dbCertidaoComum

    ''' <summary>
    ''' Every control lookup in the base class searches this form, so boxes named in Carregar must
    ''' exist on FrmCertidao or they are skipped.
    ''' </summary>
    Protected Overrides ReadOnly Property Tela As Form
        Get
            Return FrmCertidao
        End Get
    End Property

    ''' <summary>
    ''' The base class puts this table name into its next-number query, so the numbering counts only
    ''' this table's certificates.
    ''' </summary>
    Protected Overrides ReadOnly Property Tabela As String
        Get
            Return "tb_certidao"
        End Get
    End Property

    ''' <summary>Puts the text of the standard message with this code in the certificate's body.</summary>
    Public Sub BuscaMensagem(ByVal codigo As Integer)
        Dim texto As String = New dbFiscalGeracaoAlvara().BuscaMensagem(codigo)
        ' An empty text leaves whatever body the user already typed.
        If texto <> "" Then FrmCertidao.txtCorpoTexto.Text = texto
    End Sub

    ''' <summary>Writes the certificate and returns its id, "Erro" when it fails.</summary>
    Public Function Gravar(ByVal exercicio As Integer, ByVal nr_certidao As Double, ByVal cod_contrib_requerente As Integer, ByVal finalidade As String, ByVal dataemissao As Date, ByVal validade As Date, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal endereco_imovel As String, ByVal numero As String, ByVal bairro As String, ByVal cep As String, ByVal cidade As String, ByVal uf As String, ByVal localizacao As String, ByVal inscricao_municipal As String, ByVal data_abertura As String, ByVal dados_adicionais As String, ByVal numero_protocolo As String, ByVal registro_cartorio As String, ByVal quadra As String, ByVal lote_escritura As String, ByVal tipo As String, ByVal corpotexto As String) As String
        Try
            ' SCOPE_IDENTITY returns the id made by this insert, which Gravar hands back as text.
            ' The emissao column takes the server's clock through GETDATE(), apart from the issue
            ' date the user picked. codusuario comes from the WkCodUsuario global and not from a
            ' parameter.
            Dim cmd As New SqlCommand("INSERT INTO tb_certidao(exercicio,nr_certidao,cod_contrib_requerente,finalidade,dataemissao,validade,contribuinte,sistema,cadastro,endereco_imovel,numero,bairro,cep,cidade,uf,localizacao,inscricao_municipal,data_abertura,dados_adicionais,numero_protocolo,registro_cartorio,quadra,lote_escritura,tipo,corpotexto,emissao,codusuario) " &
                                      "values (@exercicio,@nr_certidao,@cod_contrib_requerente,@finalidade,@dataemissao,@validade,@contribuinte,@sistema,@cadastro,@endereco_imovel,@numero,@bairro,@cep,@cidade,@uf,@localizacao,@inscricao_municipal,@data_abertura,@dados_adicionais,@numero_protocolo,@registro_cartorio,@quadra,@lote_escritura,@tipo,@corpotexto,GETDATE(),@codusuario); SELECT SCOPE_IDENTITY()")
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
                .Add("@registro_cartorio", SqlDbType.VarChar, 50).Value = registro_cartorio
                .Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
                .Add("@lote_escritura", SqlDbType.VarChar, 10).Value = lote_escritura
                .Add("@tipo", SqlDbType.VarChar, 1).Value = tipo
                ' The varchar has no size, so SqlClient sizes it from the text and a long body is
                ' not cut at a fixed length.
                .Add("@corpotexto", SqlDbType.VarChar).Value = corpotexto
                .Add("@codusuario", SqlDbType.Int).Value = WkCodUsuario
            End With
            ' CLng turns the numeric identity into a whole number before it becomes text. Any
            ' exception returns "Erro" instead, so callers must test for that text before reading
            ' the id.
            Return CLng(Escalar(cmd)).ToString
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>Shows a certificate issued before, by its id.</summary>
    Public Sub Carregar(ByVal id As Integer)
        ' Clearing first means boxes this row does not fill, such as the register's values, start
        ' blank instead of keeping the last certificate's data.
        Limpar()
        Dim cmd As New SqlCommand("Select * from tb_certidao where id = @id")
        cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        Dim row As DataRow = Linha(cmd)
        If row Is Nothing Then Exit Sub
        ' The system list is set apart from the loop because it takes a value, not a Text.
        FrmCertidao.CmbSistema.SelectedValue = CInt(row("sistema"))
        ' Each pair is "box=column". Poe skips a box the form lacks and writes "" for a null
        ' column, so a new pair needs only a matching box name.
        For Each par As String In ("TxtId=id;TxtTipo=tipo;TxtExercicio=exercicio;TxtNr_Certidao=nr_certidao;TxtFinalidade=finalidade;TxtContribuinte=contribuinte;" &
                                   "TxtCadastro=cadastro;TxtEnderecoImovel=endereco_imovel;TxtNumero=numero;TxtBairro=bairro;TxtCep=cep;TxtCidade=cidade;TxtUf=uf;" &
                                   "TxtLocalizacao=localizacao;TxtInscricao_Municipal=inscricao_municipal;TxtDataAbertura=data_abertura;TxtDadosAdicionais=dados_adicionais;" &
                                   "TxtNumero_Protocolo=numero_protocolo;TxtRegistro_Cartorio=registro_cartorio;TxtQuadra=quadra;TxtLote=lote_escritura;txtCorpoTexto=corpotexto").Split(";"c)
            Poe(par.Split("="c)(0), row(par.Split("="c)(1)))
        Next
        With FrmCertidao
            ' The name shown is that of the register's taxpayer (contribuinte), found with its own
            ' query. The requester, set next, is a different code.
            .TxtNomeContribuinte.Text = NomeContribuinte(row("contribuinte"))
            .TxtCod_Contrib_Requerente.Text = row("cod_contrib_requerente").ToString
            ' The value goes in as text because the base class lists taxpayer codes as varchar. An
            ' Integer would not match the list's values.
            .CmbContribuinte.SelectedValue = row("cod_contrib_requerente").ToString
            .TxtDataEmissao.Value = CDate(row("dataemissao"))
            .TxtValidade.Value = CDate(row("validade"))
        End With
    End Sub

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)
        ' Passing "" for the taxpayer reaches the query as 0, which lists every requester. The
        ' inner join drops certificates whose requester is not in tb_contribuinte. The column
        ' order must stay as Grade's titles expect, with id first.
        Grade(grid, "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.dataemissao,tb1.cod_contrib_requerente,tb2.nome,tb1.sistema,tb1.cadastro FROM tb_certidao as tb1 inner join tb_contribuinte as tb2 on tb1.cod_contrib_requerente = tb2.codigo " &
              "where tb1.dataemissao BETWEEN @datainicial and @datafinal and (@contribuinte = 0 or tb1.cod_contrib_requerente = @contribuinte) order by tb1.dataemissao", datainicial, datafinal, contribuinte)
    End Sub

End Class
