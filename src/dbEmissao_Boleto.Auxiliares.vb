Imports System.Data.SqlClient
Imports Newtonsoft.Json

''' <summary>
''' The members of the slip printer that FrmEmissaoBoleto, dbRemessaCNAB240 and GeraImpressao call:
''' the user's work rows in tb_codigo_de_barras, the collection
''' types, the IPTU print order, the DAM of a water bill, the notice's slip, the Sicredi number
''' table and the Sicredi registration.
''' </summary>
Partial Public Class dbEmissao_Boleto

    ''' <summary>
    ''' Binds FrmEmissaoBoleto.CmbArrecadacao to the active collection types: the id as value and
    ''' "bank - description - type" as text.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim da As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where tb_tipo_arrecadacao.inativo is null or tb_tipo_arrecadacao.inativo = 'N' order by tb_cadbanc.descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmEmissaoBoleto.CmbArrecadacao.DataSource = ds.Tables(0).DefaultView
            FrmEmissaoBoleto.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmEmissaoBoleto.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The account type (tb_tipo_arrecadacao.tipo) of a collection type, "" when there is none.
    ''' </summary>
    Public Function buscatipo(ByVal id_tipo_arrecadacao As Integer) As String
        Dim cmd As New SqlCommand("select tipo from tb_tipo_arrecadacao where id = @id", conn)
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id_tipo_arrecadacao
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim tipo As Object = cmd.ExecuteScalar()
        conn.Close()
        If tipo Is Nothing OrElse IsDBNull(tipo) Then Return ""
        Return tipo.ToString()
    End Function

    ''' <summary>
    ''' Empties the user's slip rows in tb_codigo_de_barras before a new print fills them.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Executar("delete from tb_codigo_de_barras where id_usuario = @usuario", id_usuario)
    End Sub

    ''' <summary>
    ''' The collection type is marked with its bar code inactive: the user's slips just generated
    ''' keep their data but lose the bar code and the typed line.
    ''' </summary>
    Public Sub InativarCodBar()
        Executar("update tb_codigo_de_barras set codigo_de_barras = '', linha_digitavel = '' where id_usuario = @usuario", WkCodUsuario)
    End Sub

    ''' <summary>
    ''' Water bills of connections paid by direct debit print without bar code and typed line.
    ''' </summary>
    Public Sub DeletaBarraDebitoAutomatico()
        Executar("update tb_codigo_de_barras set codigo_de_barras = '', linha_digitavel = '' where id_usuario = @usuario and sistema = 1 and seqsistema in (select cadastro from tb_cadlig_agua where debito_automatico = 'Sim')", WkCodUsuario)
    End Sub

    Private Sub Executar(ByVal sql As String, ByVal id_usuario As Integer)
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Numbers ordem_impressao of the user's IPTU booklet rows (already limited to the cadastro or
    ''' street range asked for) in the order the booklets are delivered: QUADRA by block and lot,
    ''' RUA by street code and number, LOGRADOURO by street name and number, NOME by taxpayer name,
    ''' otherwise by cadastro. Every row of one cadastro gets the same number.
    ''' </summary>
    Public Sub GerarOrdemIptu(ByVal ano As String, ByVal ordem As String, ByVal seqsistema As String, ByVal seqsistemafinal As String, ByVal logr_ini As String, ByVal logr_fin As String)
        Dim ordenacao As String
        Select Case ordem
            Case "QUADRA" : ordenacao = "quadra, lote, cadastro"
            Case "RUA" : ordenacao = "codigo_logradouro, numero, cadastro"
            Case "LOGRADOURO" : ordenacao = "logradouro, numero, cadastro"
            Case "NOME" : ordenacao = "contribuinte, cadastro"
            Case Else : ordenacao = "cadastro"
        End Select
        Dim da As New SqlDataAdapter("select distinct iptu.cadastro, iptu.quadra, iptu.lote_escritura as lote, iptu.codigo_logradouro, iptu.numero, logr.nome as logradouro, contr.nome as contribuinte " &
            "from tb_codigo_de_barras barras inner join tb_cadastro_iptu iptu on barras.seqsistema = iptu.cadastro and iptu.exercicio = @exercicio " &
            "left join tb_logradouro logr on iptu.codigo_logradouro = logr.codigo left join tb_contribuinte contr on iptu.contribuinte = contr.codigo " &
            "where barras.id_usuario = @usuario and barras.sistema = 2 order by " & ordenacao, conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = If(IsNumeric(ano), CInt(ano), WkExercicio)
        da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Dim ds As New DataSet
        da.Fill(ds)
        Dim cmd As New SqlCommand("update tb_codigo_de_barras set ordem_impressao = @ordem where id_usuario = @usuario and sistema = 2 and seqsistema = @cadastro", conn)
        cmd.Parameters.Add("@ordem", SqlDbType.Int)
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt)
        Dim seq As Integer = 0
        If conn.State = ConnectionState.Closed Then conn.Open()
        For Each dr As DataRow In ds.Tables(0).Rows
            cmd.Parameters("@ordem").Value = seq
            cmd.Parameters("@cadastro").Value = dr("cadastro")
            cmd.ExecuteNonQuery()
            seq += 1
        Next
        conn.Close()
    End Sub

    ''' <summary>
    ''' A notice printed with a slip: tb_notificacao keeps that a slip was made and under which
    ''' collection type, so the CNAB remittance of the day finds it (dbRemessaCNAB240.GerarNotificacao).
    ''' </summary>
    Public Sub AtualizaNotificacaoBoleto(ByVal id_notificacao As Double, ByVal id_tipo_arrecadacao As Integer)
        Dim cmd As New SqlCommand("update tb_notificacao set geracao_guia = 'S', tipo_arrecadacao = @tipo_arrecadacao where id = @id", conn)
        cmd.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id_notificacao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' The address printed on a collection-agreement slip for a registration: the property for IPTU
    ''' (of the exercise), the connection for water, the business for ISS and fees; "" otherwise.
    ''' </summary>
    Public Function BuscaDados(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal cadastro As Double) As String
        Try
            Dim da As SqlDataAdapter
            If sistema = 2 Then
                da = New SqlDataAdapter("select codigo_logradouro as logradouro, numero, bairro from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            ElseIf sistema = 1 Then
                da = New SqlDataAdapter("select cod_logradouro as logradouro, numero, bairro from tb_cadlig_agua where cadastro = @cadastro", conn)
            ElseIf sistema = 3 Or sistema = 4 Then
                da = New SqlDataAdapter("select logradouro, numero, bairro from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            Else
                Return ""
            End If
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Dim ds As New DataSet
            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then Return ""
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            Dim endereco As String = ""
            If Not IsDBNull(dr("logradouro")) Then endereco = BuscaLogradouro(dr("logradouro"))
            If endereco = "Erro" Then endereco = ""
            If dr("numero").ToString() <> "" Then endereco = endereco & ", " & dr("numero").ToString()
            If dr("bairro").ToString() <> "" Then endereco = endereco & " - " & dr("bairro").ToString()
            Return endereco
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The DAM that joins a water bill with the installments of its agreement: tb_dam's header,
    ''' returning its id, or 0 when nothing was written.
    ''' </summary>
    Public Function GravarDAM(ByVal contribuinte As Integer, ByVal vencimento_dam As Date, ByVal valor_original As Decimal, ByVal valor_correcao As Decimal, ByVal valor_multa As Decimal, ByVal valor_juros As Decimal, ByVal valor_sugerido As Decimal, ByVal usuario As Integer, ByVal valor_desconto As Decimal) As Double
        Dim cmd As New SqlCommand("INSERT INTO tb_dam(contribuinte,vencimento_dam,valor_original,valor_correcao,valor_multa,valor_juros,valor_sugerido,data_geracao,hora_geracao,usuario,valor_desconto) VALUES (@contribuinte,@vencimento_dam,@valor_original,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@data_geracao,@hora_geracao,@usuario,@valor_desconto); SELECT SCOPE_IDENTITY()", conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@vencimento_dam", SqlDbType.Date).Value = vencimento_dam
        cmd.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
        cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
        cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
        cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
        cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
        cmd.Parameters.Add("@data_geracao", SqlDbType.Date).Value = Now
        cmd.Parameters.Add("@hora_geracao", SqlDbType.VarChar, 20).Value = TimeString
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
        cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim id As Object = cmd.ExecuteScalar()
        conn.Close()
        If id Is Nothing OrElse IsDBNull(id) Then Return 0
        Return CDbl(id)
    End Function

    ''' <summary>
    ''' One debt of a DAM (tb_dam_detalhes), at its plain value: a water DAM carries no charges.
    ''' </summary>
    Public Sub GravaDamDet(ByVal id As Double, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date)
        Dim cmd As New SqlCommand("INSERT INTO tb_dam_detalhes(id,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_correcao,valor_multa,valor_juros,valor_sugerido,valor_desconto) VALUES (@id,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,0,0,0,@valor,0)", conn)
        cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' The six-digit sequence that a Sicredi slip carries for one of our numbers (DAM or debt):
    ''' the one already given to the same number, due date and value in tb_nossonumero_depara,
    ''' else the bank's and exercise's highest sequence plus one. The stored formatted number is
    ''' year (2), sequence (6) and check digit (1).
    ''' </summary>
    Public Function BuscaSequenciaNossoDepara(ByVal banco As String, ByVal exercicio As Integer, ByVal vencimento As Date, ByVal valor As Decimal, ByVal nossonumero_bw As Double, ByVal tipo As String) As String
        Dim cmd As New SqlCommand("select (nossonumero_formatado / 10) % 1000000 from tb_nossonumero_depara where banco = @banco and exercicio = @exercicio and nossonumero_bw = @nossonumero_bw and vencimento = @vencimento and valor_guia = @valor", conn)
        cmd.Parameters.Add("@banco", SqlDbType.Int).Value = banco
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@nossonumero_bw", SqlDbType.BigInt).Value = nossonumero_bw
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim seq As Object = cmd.ExecuteScalar()
        If seq Is Nothing OrElse IsDBNull(seq) Then
            cmd.CommandText = "select isnull(max((nossonumero_formatado / 10) % 1000000), 0) + 1 from tb_nossonumero_depara where banco = @banco and exercicio = @exercicio"
            seq = cmd.ExecuteScalar()
        End If
        conn.Close()
        Return CStr(seq)
    End Function

    ''' <summary>
    ''' Keeps which Sicredi number (formatado, as the bank returns it) stands for our number, so the
    ''' return file can be settled against it (dbImportaBaixas) and the remittance find it again.
    ''' </summary>
    Public Sub AtualizaNossoNumeroDepara(ByVal banco As Integer, ByVal exercicio As Integer, ByVal sequencia As Double, ByVal nossonumero_bw As Double, ByVal vencimento As Date, ByVal valor As Decimal, ByVal nossonumero_formatado As String)
        Dim cmd As New SqlCommand("delete from tb_nossonumero_depara where banco = @banco and exercicio = @exercicio and nossonumero_bw = @nossonumero_bw and vencimento = @vencimento and valor_guia = @valor; " &
            "insert into tb_nossonumero_depara(banco,exercicio,nossonumero_bw,nossonumero_formatado,valor_guia,vencimento) values (@banco,@exercicio,@nossonumero_bw,@nossonumero_formatado,@valor,@vencimento)", conn)
        cmd.Parameters.Add("@banco", SqlDbType.Int).Value = banco
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@nossonumero_bw", SqlDbType.BigInt).Value = nossonumero_bw
        cmd.Parameters.Add("@nossonumero_formatado", SqlDbType.BigInt).Value = CDbl(nossonumero_formatado)
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Registers a slip at Sicredi's collection API (token, then the slip with its payer from
    ''' tb_contribuinte) and returns the Pix code of the answer: Nothing when the answer has none,
    ''' "Erro" when the bank refuses or cannot be reached.
    ''' </summary>
    Public Function GerarBoletoSicred(ByVal codigoBeneficiario As String, ByVal contribuinte As String, ByVal nossonumero As String, ByVal vencimento As Date, ByVal valor As Decimal, ByVal appKey As String, ByVal usuario As String, ByVal codigoAcesso As String, ByVal tokenEndpoint As String, ByVal cooperativa As String, ByVal posto As String, ByVal urlApi As String) As String
        Try
            Dim token As TokenSicredGet = objPixBB.GetAccessTokenSicred(appKey, usuario, codigoAcesso, tokenEndpoint)
            If token Is Nothing OrElse String.IsNullOrEmpty(token.access_token) Then Return "Erro"

            Dim boleto As New BoletoSicred
            boleto.tipoCobranca = "HIBRIDO"
            boleto.codigoBeneficiario = codigoBeneficiario
            boleto.especieDocumento = "DUPLICATA_MERCANTIL_INDICACAO"
            boleto.seuNumero = nossonumero
            boleto.nossoNumero = nossonumero
            boleto.dataVencimento = vencimento.ToString("yyyy-MM-dd")
            boleto.valor = valor
            Dim da As New SqlDataAdapter("select nome, cpf, cnpj, cidade, uf, cep from tb_contribuinte where codigo = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = contribuinte
            Dim ds As New DataSet
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                Dim documento As String = dr("cnpj").ToString()
                boleto.pagador.tipoPessoa = "PESSOA_JURIDICA"
                If documento = "" Then
                    documento = dr("cpf").ToString()
                    boleto.pagador.tipoPessoa = "PESSOA_FISICA"
                End If
                boleto.pagador.documento = documento
                boleto.pagador.nome = dr("nome").ToString()
                If Not IsDBNull(dr("cidade")) Then boleto.pagador.cidade = BuscaCidade(dr("cidade"))
                If Not IsDBNull(dr("uf")) Then boleto.pagador.uf = BuscaEstado(dr("uf"))
                boleto.pagador.cep = Replace(dr("cep").ToString(), "-", "")
            End If

            Dim resposta = objPixBB.RegistrarDadosBoletoSicredAPI(token.access_token, JsonConvert.SerializeObject(boleto), appKey, cooperativa, posto, urlApi)
            If Not resposta.IsSuccessful Then Return "Erro"
            Return JsonConvert.DeserializeObject(Of SicredBoletoGet)(resposta.Content).qrCode
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
