' Loads into one DataTable rows of tb_cadlig_agua joined with tb_contribuinte, address,
' delivery-address, category and billing columns. It first picks one base SQL Server query from
' CadSis.WkCodFirma, the ChLogradouro checkbox, verificaLeitura and rotaleitura. It then appends
' filters from form grids and the sequence bounds, plus an ORDER BY. Each filter adds its
' parameters to the adapter's command as the text grows, and the finished text is set on that same
' command just before Fill. If any step throws, a simpler fallback query with the same filters is
' built and run instead.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Imports LeituraVO


Imports Newtonsoft.Json
Imports System.Data.OleDb

Partial Public Class dbAgua_ArquivoTexto

    ''' <summary>
    ''' The return type is not declared, so callers receive the DataTable as Object. When
    ''' verificaLeitura is True, ano and mes choose the exercicio and mes whose tb_cadleitura_agua
    ''' rows exclude a cadastro. leiturista and rotaleitura are converted to numbers wherever the
    ''' chosen text needs them. sequenciaIni and sequenciaFin bound sequencia_entrega only when both
    ''' are non-empty. Besides its arguments, the method reads CadSis.WkCodFirma, CadSis.conn and
    ''' controls on frmAguaArquivoTexto. With WkCodFirma 13 and a non-empty gridRotaLeitura, it
    ''' stops to ask the user a question through MsgBox.
    ''' </summary>
    Public Function BuscarParametrosLigacao(ano As Integer, mes As Integer, mesAtual As Integer, razao As String, rota As String, leiturista As String, sequenciaIni As String, sequenciaFin As String, gridRotaLeitura As DataGridView, verificaLeitura As Boolean, rotaleitura As String)
        ' dt is the one table that both attempts fill and the only value returned, so it is
        ' declared outside the Try.
        Dim dt As New DataTable
        ' ja_add_ is "" until the first razao/rota row opens the group and "f" afterwards. The
        ' first row therefore writes " AND (", later rows write " OR ", and the closing
        ' parenthesis is written only once a group is open. It lives outside the Try because the
        ' fallback reuses it after resetting it.
        Dim ja_add_ As String = ""
        Try
            ' Each path through the If below assigns exactly one base query, so sql is never empty
            ' when the adapter is built.
            Dim sql As String = ""

            ' WkCodFirma 13 has its own four queries, chosen by ChLogradouro and verificaLeitura;
            ' every other value uses the later four, chosen by whether rotaleitura is empty. All
            ' eight drop rows whose situacao is '6 - Excluída', '1 - Lacrado' or '3 - Desligado'.
            ' All eight derive TipoServico the same way: esgoto '1 - Sim' with situacao '2 -
            ' Esgoto' gives '03 - Esgoto'; '2 - Não' with any other situacao gives '01 - Água';
            ' every other mix gives '02 - Água e Esgoto'.
            If CadSis.WkCodFirma = 13 Then

                ' Both ChLogradouro queries end with ordering on cod_logradouro and numero cast to
                ' int. That tail is split off after the base is chosen, so that filters can be
                ' inserted before it.
                If frmAguaArquivoTexto.ChLogradouro.Checked Then

                    If verificaLeitura = True Then
                        ' Drops every cadastro that already has a tb_cadleitura_agua row for
                        ' exercicio = ano and mes = mes; both integers are written straight into
                        ' the text. documento falls back to cnpj only when cpf is exactly '', so a
                        ' NULL cpf yields NULL. EnderecoEntrega is NULL for an empty
                        ' endereco_entrega; otherwise it is joined with ', nº ' and
                        ' numero_entrega. A numero that cannot be cast to int makes the server
                        ' raise an error during Fill, which moves control to the fallback.
                        sql = "SELECT distinct [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_cod, [dbo].[tb_agua_categoria].[descricao] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID LEFT JOIN [dbo].[tb_agua_categoria] ON [dbo].[tb_cadlig_agua].[categoria] = [dbo].[tb_agua_categoria].[codigo] WHERE tb_cadlig_agua.cadastro not in (SELECT cadastro from tb_cadleitura_agua where exercicio=" & ano & " and mes=" & mes & ") and [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado' order by tb_cadlig_agua.cod_logradouro , cast(tb_cadlig_agua.numero as int)"

                    Else
                        ' No reading exclusion here. tb_agua_rotaleitura is joined on
                        ' cod_logradouro but not filtered, so a logradouro listed in several of
                        ' its rows would repeat each tb_cadlig_agua row; the GROUP BY over every
                        ' selected expression folds those copies into one. Because SQL Server
                        ' requires every non-aggregated select expression in the GROUP BY, each
                        ' CASE is repeated there. A column added to the select list must also be
                        ' added to the grouping.
                        sql = "SELECT  tb_cadlig_agua.cod_logradouro, tb_cadlig_agua.numero, [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_cod, [dbo].[tb_agua_categoria].[descricao] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID LEFT JOIN [dbo].[tb_agua_categoria] ON [dbo].[tb_cadlig_agua].[categoria] = [dbo].[tb_agua_categoria].[codigo] LEFT JOIN [dbo].[tb_agua_rotaleitura] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_agua_rotaleitura].[logradouro] WHERE [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado' GROUP BY tb_cadlig_agua.cod_logradouro, tb_cadlig_agua.numero, [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor], [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria], [dbo].[tb_agua_categoria].[descricao], CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome], [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome], [dbo].[tb_estados].[EstadoSigla], [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome, estados2.EstadoSigla, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] order by tb_cadlig_agua.cod_logradouro , cast(tb_cadlig_agua.numero as int)"

                    End If
                Else
                    ' Without ChLogradouro, WkCodFirma 13 keeps only logradouros that
                    ' tb_agua_rotaleitura assigns to @leiturista. That parameter is added further
                    ' down for exactly this combination.
                    If verificaLeitura = True Then
                        ' "distinct[dbo]", with no space, is the exact text the Replace further
                        ' down searches for. Changing the spacing here would leave DISTINCT in
                        ' place when the GROUP BY and ORDER BY on the tb_agua_rotaleitura
                        ' sequencia are appended. The WHERE on tb_agua_rotaleitura.leiturista
                        ' makes its LEFT JOIN act as an inner match: rows whose logradouro has no
                        ' matching tb_agua_rotaleitura row are dropped.
                        sql = "SELECT distinct[dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_cod, [dbo].[tb_agua_categoria].[descricao] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID LEFT JOIN [dbo].[tb_agua_categoria] ON [dbo].[tb_cadlig_agua].[categoria] = [dbo].[tb_agua_categoria].[codigo] LEFT JOIN [dbo].[tb_agua_rotaleitura] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_agua_rotaleitura].[logradouro] WHERE [dbo].[tb_agua_rotaleitura].leiturista=@leiturista and tb_cadlig_agua.cadastro not in (SELECT cadastro from tb_cadleitura_agua where exercicio=" & ano & " and mes=" & mes & ") and [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado'"
                    Else
                        ' tb_agua_rotaleitura.sequencia is selected first so that the GROUP BY and
                        ' ORDER BY appended for a non-empty gridRotaLeitura can use it.
                        ' tb_cadlig_agua.sequencia is selected too, so two result columns share
                        ' that name. There is no GROUP BY in this text, so repeats from the join
                        ' remain unless that later GROUP BY is appended.
                        sql = "SELECT  [dbo].[tb_agua_rotaleitura].[sequencia],tb_cadlig_agua.cod_logradouro, tb_cadlig_agua.numero, [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_cod, [dbo].[tb_agua_categoria].[descricao] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID LEFT JOIN [dbo].[tb_agua_categoria] ON [dbo].[tb_cadlig_agua].[categoria] = [dbo].[tb_agua_categoria].[codigo] LEFT JOIN [dbo].[tb_agua_rotaleitura] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_agua_rotaleitura].[logradouro] WHERE [dbo].[tb_agua_rotaleitura].leiturista=@leiturista and [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado' "
                    End If
                End If
            Else

                ' For other WkCodFirma values, an empty rotaleitura means tb_agua_rotaleitura is
                ' not joined at all. In these four queries tb_agua_categoria is an INNER JOIN, so
                ' a row whose categoria has no match there is left out, unlike in the WkCodFirma
                ' 13 queries.
                If rotaleitura = "" Then
                    If verificaLeitura = True Then
                        ' Same exclusion of cadastros already read for ano and mes as the
                        ' WkCodFirma 13 variants. There is no DISTINCT or GROUP BY here.
                        sql = "SELECT [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_cod, [dbo].[tb_agua_categoria].[descricao] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID INNER JOIN [dbo].[tb_agua_categoria] ON [dbo].[tb_cadlig_agua].[categoria] = [dbo].[tb_agua_categoria].[codigo] WHERE  tb_cadlig_agua.cadastro not in (SELECT cadastro from tb_cadleitura_agua where exercicio=" & ano & " and mes=" & mes & ") and [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado'"

                    Else
                        sql = "SELECT [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_cod, [dbo].[tb_agua_categoria].[descricao] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID INNER JOIN [dbo].[tb_agua_categoria] ON [dbo].[tb_cadlig_agua].[categoria] = [dbo].[tb_agua_categoria].[codigo] WHERE  [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado'"
                    End If
                Else

                    ' With rotaleitura given, tb_agua_rotaleitura is joined and filtered on
                    ' leiturista, which goes through CLng and is written into the text. An empty
                    ' or non-numeric leiturista therefore throws an InvalidCastException while the
                    ' string is built, before any query runs, and control passes to the fallback.
                    If verificaLeitura = True Then
                        sql = "SELECT [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_cod, [dbo].[tb_agua_categoria].[descricao] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID INNER JOIN [dbo].[tb_agua_categoria] ON [dbo].[tb_cadlig_agua].[categoria] = [dbo].[tb_agua_categoria].[codigo] LEFT JOIN [dbo].[tb_agua_rotaleitura] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_agua_rotaleitura].[logradouro] WHERE  tb_cadlig_agua.cadastro not in (SELECT cadastro from tb_cadleitura_agua where exercicio=" & ano & " and mes=" & mes & ") and [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado' and [dbo].[tb_agua_rotaleitura].leiturista = " & CLng(leiturista)

                    Else

                        ' Same as the text above without the reading exclusion. rotaleitura itself
                        ' is not in this text; it is applied as tb_agua_rotaleitura.rota only when
                        ' gridRotaLeitura has rows.
                        sql = "SELECT [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_cod, [dbo].[tb_agua_categoria].[descricao] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID INNER JOIN [dbo].[tb_agua_categoria] ON [dbo].[tb_cadlig_agua].[categoria] = [dbo].[tb_agua_categoria].[codigo] LEFT JOIN [dbo].[tb_agua_rotaleitura] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_agua_rotaleitura].[logradouro] WHERE  [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado' and [dbo].[tb_agua_rotaleitura].leiturista = " & CLng(leiturista)
                    End If
                End If
            End If


            ' The adapter is created before the filters are appended so that each filter can add
            ' its parameter to da.SelectCommand as it goes. The text passed here is only the base
            ' query; it is replaced by the finished text just before Fill.
            Dim da As New SqlDataAdapter(sql, CadSis.conn)

            ' With ChLogradouro ticked, firm 13's grouping and street order are held apart and
            ' placed after the filter text below.
            Dim fimLogradouro As String = ""
            If CadSis.WkCodFirma = 13 And frmAguaArquivoTexto.ChLogradouro.Checked Then
                ' For the verificaLeitura query, the tail is " order by
                ' tb_cadlig_agua.cod_logradouro , cast(tb_cadlig_agua.numero as int)", found by an
                ' ordinal, case-sensitive search for lowercase " order by ". For the other query
                ' the tail starts at " GROUP BY " and also includes that order by. Both texts
                ' contain their marker, so IndexOf does not return -1 here.
                fimLogradouro = sql.Substring(sql.IndexOf(If(verificaLeitura, " order by ", " GROUP BY "), StringComparison.Ordinal))
                ' The base is cut to end just before the tail, for example right after "<> '3 -
                ' Desligado'", so appended filters continue the WHERE clause.
                sql = sql.Substring(0, sql.Length - fimLogradouro.Length)
            End If
            ' tamBase records where the base ends, after the tail is removed and before any filter
            ' is added; the splice at the end uses it to cut out exactly the appended filter text.
            ' The only later edit before that point is the Replace of "distinct[dbo]". The
            ' ChLogradouro texts do not contain that string, so tamBase stays valid whenever the
            ' splice runs.
            Dim tamBase As Integer = sql.Length

            ' When chkRazaoRota is checked, this attempt ignores the sequence bounds and
            ' gridRotaLeitura. Rows come ordered by razao, rota, sequencia, sequencia_entrega and
            ' cadastro.
            If frmAguaArquivoTexto.chkRazaoRota.Checked Then

                For Each row As DataGridViewRow In frmAguaArquivoTexto.GridRazaoRota.Rows
                    If ja_add_ = "" Then
                        sql += " AND ("
                        ja_add_ = "f"
                    Else
                        sql += " OR "
                    End If

                    ' Each GridRazaoRota row adds one pair, with both cells converted by CLng. For
                    ' example, rows (razao 1, rota 5) and (2, 7) give " AND (([razao] = 1 AND
                    ' [rota] = 5) OR ([razao] = 2 AND [rota] = 7))", with column prefixes
                    ' shortened. An empty grid adds nothing, so every row of the base query
                    ' remains.
                    sql += "([dbo].[tb_cadlig_agua].[razao] = " & CLng(row.Cells("razao").Value) & " AND [dbo].[tb_cadlig_agua].[rota] = " & CLng(row.Cells("rota").Value) & ")"
                Next
                ' The parenthesis is closed only when a row opened the group. An unconditional ")"
                ' would leave the text unbalanced for an empty grid.
                If ja_add_ <> "" Then sql += ")"
                ' In ChLogradouro mode, this ORDER BY is cut away again at the end and replaced by
                ' the saved tail.
                sql += " ORDER BY [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[cadastro]"
            Else
                ' Both bounds must be non-empty for the range to apply; one bound alone is
                ' ignored. The bounds are inclusive int parameters, so "10" and "20" select
                ' sequencia_entrega 10 through 20. A non-numeric bound makes Convert.ToInt32 throw
                ' a FormatException. The fallback retries with the same bounds, fails the same way
                ' and shows that message.
                If sequenciaIni <> "" And sequenciaFin <> "" Then
                    sql += " AND ([dbo].[tb_cadlig_agua].[sequencia_entrega] >= @sequenciaIni AND [dbo].[tb_cadlig_agua].[sequencia_entrega] <= @sequenciaFin)"

                    ' A parameter can be added before or after its name appears in the text,
                    ' because only the final text set before Fill is sent.
                    da.SelectCommand.Parameters.Add("@sequenciaIni", SqlDbType.Int).Value = Convert.ToInt32(sequenciaIni)
                    da.SelectCommand.Parameters.Add("@sequenciaFin", SqlDbType.Int).Value = Convert.ToInt32(sequenciaFin)

                    ' sequencia_entrega gives the order, with cadastro breaking ties;
                    ' gridRotaLeitura is not consulted when a range is set.
                    sql += " ORDER BY [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[cadastro]"

                Else

                    ' Only rows whose "check" cell is True contribute. i numbers the next
                    ' parameter from 1, so after the loop i - 1 equals the number of checked rows.
                    ' Example: with rows A, B and C and only A and C checked, the text gets " AND
                    ' ( [cod_logradouro] = @codigoLogradouro1 OR  [cod_logradouro] =
                    ' @codigoLogradouro2", plus two Int parameters holding A's and C's
                    ' codigoLogradouro. The group stays open here; each branch below begins its
                    ' suffix with the closing ")".
                    If gridRotaLeitura.Rows.Count > 0 Then
                        Dim i As Integer = 1
                        ' varName always names the parameter the next checked row will use. It is
                        ' kept in step with i by the assignment after each increment.
                        Dim varName As String = "@codigoLogradouro" & i

                        sql += " AND ("

                        For Each row As DataGridViewRow In gridRotaLeitura.Rows
                            If row.Cells("check").Value = True Then

                                If i <> 1 Then
                                    sql += " OR "
                                End If

                                sql += " [dbo].[tb_cadlig_agua].[cod_logradouro] = @codigoLogradouro" & i

                                ' The parameter gets the same name just written into the text. The
                                ' cell value is assigned as it is and is converted to int only
                                ' when the command runs.
                                da.SelectCommand.Parameters.Add(varName, SqlDbType.Int).Value = row.Cells("codigoLogradouro").Value

                                i += 1
                                varName = "@codigoLogradouro" & i
                            End If
                        Next
                        ' With no checked row the group would be empty, so " 1 = 0" keeps the SQL
                        ' valid and makes the group false; the query then returns no rows.
                        If i = 1 Then sql += " 1 = 0"



                        If CadSis.WkCodFirma = 13 Then

                            ' The GROUP BY below folds repeated rows; DISTINCT cannot be combined
                            ' with its ORDER BY on the route sequence.
                            sql = sql.Replace("SELECT distinct[dbo]", "SELECT [dbo]")

                            ' The question is asked while the query is still being built. Yes
                            ' orders rows within each tb_agua_rotaleitura sequencia by
                            ' tb_cadlig_agua.sequencia cast to int; No orders them by numero cast
                            ' to int. Both answers close the group and filter tb_agua_rotaleitura
                            ' by leiturista and by rota = rotaleitura, each through CLng written
                            ' into the text. An empty rotaleitura therefore throws and leads to
                            ' the fallback.
                            If MsgBox("Deseja ordenar por sequencia?", vbYesNo) = vbYes Then

                                ' The GROUP BY lists tb_agua_rotaleitura.sequencia plus every
                                ' expression selected by the WkCodFirma 13 queries, so it must
                                ' change whenever their column lists do. A column added there but
                                ' not here makes the server reject the query. Because the route
                                ' sequencia is also grouped on, a logradouro that sits at two
                                ' steps of the same rota still yields one row per step.
                                sql += ") and tb_agua_rotaleitura.leiturista=" & CLng(leiturista) & " and tb_agua_rotaleitura.rota = " & CLng(rotaleitura) & " GROUP BY [dbo].[tb_agua_rotaleitura].[sequencia],tb_cadlig_agua.cod_logradouro, tb_cadlig_agua.numero, [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor], [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria], [dbo].[tb_agua_categoria].[descricao], CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome], [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome], [dbo].[tb_estados].[EstadoSigla], [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome, estados2.EstadoSigla, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] ORDER BY [dbo].[tb_agua_rotaleitura].[sequencia], CAST([dbo].[tb_cadlig_agua].[sequencia] AS INT) "
                            Else
                                sql += ") and tb_agua_rotaleitura.leiturista=" & CLng(leiturista) & " and tb_agua_rotaleitura.rota = " & CLng(rotaleitura) & " GROUP BY [dbo].[tb_agua_rotaleitura].[sequencia],tb_cadlig_agua.cod_logradouro, tb_cadlig_agua.numero, [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor], [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria], [dbo].[tb_agua_categoria].[descricao], CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome], [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome], [dbo].[tb_estados].[EstadoSigla], [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome, estados2.EstadoSigla, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta], [dbo].[tb_cadlig_agua].[economias],[dbo].[tb_cadlig_agua].[vencimento_opc] ORDER BY [dbo].[tb_agua_rotaleitura].[sequencia], CAST([dbo].[tb_cadlig_agua].[numero] AS INT) "
                            End If

                        Else

                            ' For other WkCodFirma values this closes the group, filters on
                            ' leiturista and rota, and orders by the tb_agua_rotaleitura
                            ' sequencia, then numero as int. These conditions need
                            ' tb_agua_rotaleitura in the FROM clause, which the texts chosen with
                            ' a non-empty rotaleitura provide. There is no GROUP BY here, so a
                            ' logradouro listed more than once for that leiturista and rota
                            ' repeats its rows once per listing.
                            sql += ") and tb_agua_rotaleitura.leiturista=" & CLng(leiturista) & " and tb_agua_rotaleitura.rota = " & CLng(rotaleitura) & " ORDER BY [dbo].[tb_agua_rotaleitura].[sequencia], CAST([dbo].[tb_cadlig_agua].[numero] AS INT) "

                        End If

                    Else
                        ' Reached only when no filter applies. WkCodFirma 113 gets cod_logradouro
                        ' order, then numero as int. Other values get no ORDER BY here, apart from
                        ' the saved tail in ChLogradouro mode, so the row order is left to the
                        ' server.
                        If CadSis.WkCodFirma = 113 Then
                            sql += " ORDER BY [dbo].[tb_cadlig_agua].[cod_logradouro], CAST([dbo].[tb_cadlig_agua].[numero] AS INT)"
                        End If
                    End If
                End If
            End If
            ' @leiturista appears only in the two WkCodFirma 13 texts chosen without ChLogradouro,
            ' so the parameter is added exactly in that case. Convert.ToInt32 throws on a
            ' non-numeric or empty leiturista, which sends control to the fallback.
            If Not frmAguaArquivoTexto.ChLogradouro.Checked And CadSis.WkCodFirma = 13 Then
                da.SelectCommand.Parameters.Add("@leiturista", SqlDbType.Int).Value = Convert.ToInt32(leiturista)
            End If


            ' filtro is everything appended after the base. Any GROUP BY or ORDER BY a filter
            ' branch added is dropped, cutting at GROUP BY first because the WkCodFirma 13 suffix
            ' puts its GROUP BY before its ORDER BY; the saved tail then goes back on last.
            ' Example: " AND (([razao] = 1 AND [rota] = 5)) ORDER BY [razao], ..." becomes " AND
            ' (([razao] = 1 AND [rota] = 5))", and the final text is base, that filter, then "
            ' order by tb_cadlig_agua.cod_logradouro , cast(tb_cadlig_agua.numero as int)".
            If fimLogradouro <> "" Then
                Dim filtro As String = sql.Substring(tamBase)
                Dim corte As Integer = filtro.IndexOf(" GROUP BY ", StringComparison.Ordinal)
                If corte < 0 Then corte = filtro.IndexOf(" ORDER BY ", StringComparison.Ordinal)
                ' When no filter was applied, filtro is empty and neither marker is found. The
                ' result is then just the base followed by its own tail, the same text the branch
                ' chose at the start.
                If corte >= 0 Then filtro = filtro.Substring(0, corte)
                sql = sql.Substring(0, tamBase) & filtro & fimLogradouro
            End If

            ' Setting CommandText on the existing command keeps every parameter added above, which
            ' a newly built adapter would not have.
            da.SelectCommand.CommandText = sql

            ' Any exception raised by the CLng or Convert calls, the string handling or the server
            ' during this Fill lands in the Catch below, which rebuilds the query from scratch.
            da.Fill(dt)
        Catch ex As Exception
            ' The fallback ignores WkCodFirma and ChLogradouro and has one text for each
            ' verificaLeitura value. Both texts always LEFT JOIN tb_agua_rotaleitura and do not
            ' join tb_agua_categoria. In its result, categoria_desc holds the raw categoria value,
            ' and there is no categoria_cod or economias column. Code reading the returned table
            ' therefore sees a different set of columns on this path.
            Try
                Dim sql As String = ""

                ' Same exclusion of cadastros already read for exercicio ano and mes, written into
                ' the text as in the first attempt.
                If verificaLeitura = True Then
                    sql = "SELECT [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID LEFT JOIN [dbo].[tb_agua_rotaleitura] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_agua_rotaleitura].[logradouro] WHERE tb_cadlig_agua.cadastro not in (SELECT cadastro from tb_cadleitura_agua where exercicio=" & ano & " and mes=" & mes & ") and [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado'"

                Else
                    sql = "SELECT [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[contribuinte], [dbo].[tb_cadlig_agua].[cod_setor] AS setor, [dbo].[tb_cadlig_agua].[cadastro], [dbo].[tb_cadlig_agua].[numero_hidrometro], [dbo].[tb_cadlig_agua].[situacao], [dbo].[tb_cadlig_agua].[categoria] AS categoria_desc, CASE WHEN [dbo].[tb_cadlig_agua].[esgoto] = '1 - Sim' AND [dbo].[tb_cadlig_agua].[situacao] = '2 - Esgoto' THEN '03 - Esgoto' WHEN [dbo].[tb_cadlig_agua].[esgoto] = '2 - Não' AND [dbo].[tb_cadlig_agua].[situacao] <> '2 - Esgoto' THEN '01 - Água' ELSE '02 - Água e Esgoto' END AS TipoServico, [dbo].[tb_contribuinte].[nome], CASE [dbo].[tb_contribuinte].[cpf] WHEN '' THEN [dbo].[tb_contribuinte].[cnpj] ELSE [dbo].[tb_contribuinte].[cpf] END AS documento, [dbo].[tb_cadlig_agua].[compromissario], [dbo].[tb_logradouro].[nome] AS logradouro, [dbo].[tb_cadlig_agua].[numero], [dbo].[tb_cadlig_agua].[complemento], [dbo].[tb_cadlig_agua].[bairro], [dbo].[tb_cidades].[CidNome] AS Cidade, [dbo].[tb_estados].[EstadoSigla] AS UF, [dbo].[tb_cadlig_agua].[cep], CASE [dbo].[tb_cadlig_agua].[endereco_entrega] WHEN '' THEN NULL WHEN NULL THEN NULL ELSE [dbo].[tb_cadlig_agua].[endereco_entrega] + ', nº ' + CAST ( [dbo].[tb_cadlig_agua].[numero_entrega] AS VARCHAR ) END AS EnderecoEntrega, [dbo].[tb_cadlig_agua].[endereco_entrega], [dbo].[tb_cadlig_agua].[numero_entrega], [dbo].[tb_cadlig_agua].[complemento_entrega], [dbo].[tb_cadlig_agua].[bairro_entrega], cidades2.CidNome AS cidade_entrega, estados2.EstadoSigla AS uf_entrega, [dbo].[tb_cadlig_agua].[cep_entrega], [dbo].[tb_cadlig_agua].[data_instalacao_hidrometro], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_cadlig_agua].[data_cadastro], [dbo].[tb_cadlig_agua].[debito_automatico], [dbo].[tb_cadlig_agua].[banco], [dbo].[tb_cadlig_agua].[agencia_debito], [dbo].[tb_cadlig_agua].[numero_conta],[dbo].[tb_cadlig_agua].[vencimento_opc] FROM [dbo].[tb_cadlig_agua] LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_cadlig_agua].[contribuinte] = [dbo].[tb_contribuinte].[codigo] LEFT JOIN [dbo].[tb_logradouro] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_logradouro].[codigo] LEFT JOIN [dbo].[tb_cidades] ON [dbo].[tb_cadlig_agua].[cidade] = [dbo].[tb_cidades].[CidadeID] LEFT JOIN [dbo].[tb_cidades] cidades2 ON [dbo].[tb_cadlig_agua].[cidade_entrega] = cidades2.CidadeID LEFT JOIN [dbo].[tb_estados] ON [dbo].[tb_cadlig_agua].[uf] = [dbo].[tb_estados].[EstadoID] LEFT JOIN [dbo].[tb_estados] estados2 ON [dbo].[tb_cadlig_agua].[uf_entrega] = estados2.EstadoID LEFT JOIN [dbo].[tb_agua_rotaleitura] ON [dbo].[tb_cadlig_agua].[cod_logradouro] = [dbo].[tb_agua_rotaleitura].[logradouro] WHERE [dbo].[tb_cadlig_agua].[situacao] <> '6 - Excluída' AND [dbo].[tb_cadlig_agua].[situacao] <> '1 - Lacrado' AND [dbo].[tb_cadlig_agua].[situacao] <> '3 - Desligado'"
                End If


                ' A new adapter built from the fallback text; the first attempt's parameters are
                ' not carried over, so the same parameter names can be added again without
                ' clashing.
                Dim da As New SqlDataAdapter(sql, CadSis.conn)
                ' ordem holds the ORDER BY and is appended once, after every filter. Each
                ' applicable filter below overwrites it, so gridRotaLeitura wins over the sequence
                ' range, which wins over razao/rota. Example: with chkRazaoRota checked and both
                ' bounds filled, both filters are ANDed and the rows come in sequencia_entrega,
                ' cadastro order. With no filter, ordem stays "" and no ORDER BY is sent.
                Dim ordem As String = ""

                ' Unlike the first attempt, razao/rota here does not exclude the other filters;
                ' every filter that applies is combined with AND.
                If frmAguaArquivoTexto.chkRazaoRota.Checked Then
                    ' The reset is needed because the first attempt may already have set ja_add_
                    ' to "f" before failing. Without it the first pair would start with " OR " and
                    ' the " AND (" would never be written.
                    ja_add_ = ""

                    For Each row As DataGridViewRow In frmAguaArquivoTexto.GridRazaoRota.Rows
                        If ja_add_ = "" Then
                            sql += " AND ("
                            ja_add_ = "f"
                        Else
                            sql += " OR "
                        End If

                        sql += "([dbo].[tb_cadlig_agua].[razao] = " & CLng(row.Cells("razao").Value) & " AND [dbo].[tb_cadlig_agua].[rota] = " & CLng(row.Cells("rota").Value) & ")"
                    Next
                    If ja_add_ <> "" Then sql += ")"

                    ordem = " ORDER BY [dbo].[tb_cadlig_agua].[razao], [dbo].[tb_cadlig_agua].[rota], [dbo].[tb_cadlig_agua].[sequencia], [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[cadastro]"
                End If

                ' Same inclusive int range as in the first attempt, and the same FormatException
                ' for a non-numeric bound, which here ends at the message box.
                If sequenciaIni <> "" And sequenciaFin <> "" Then
                    sql += " AND ([dbo].[tb_cadlig_agua].[sequencia_entrega] >= @sequenciaIni AND [dbo].[tb_cadlig_agua].[sequencia_entrega] <= @sequenciaFin)"

                    ordem = " ORDER BY [dbo].[tb_cadlig_agua].[sequencia_entrega], [dbo].[tb_cadlig_agua].[cadastro]"

                    da.SelectCommand.Parameters.Add("@sequenciaIni", SqlDbType.Int).Value = Convert.ToInt32(sequenciaIni)
                    da.SelectCommand.Parameters.Add("@sequenciaFin", SqlDbType.Int).Value = Convert.ToInt32(sequenciaFin)
                End If

                'Trecho feito para trazer somento as contas das rotas de leitura selecionados na rota de leitura
                If gridRotaLeitura.Rows.Count > 0 Then
                    ' Checked rows are numbered as in the first attempt, but the parameter name is
                    ' built from i directly and the group is closed right after the loop. No
                    ' leiturista or rota condition is added, so every checked logradouro brings
                    ' all its rows, whichever tb_agua_rotaleitura rows they match.
                    Dim i As Integer = 1
                    sql += " AND ("

                    For Each row As DataGridViewRow In gridRotaLeitura.Rows
                        If row.Cells("check").Value = True Then

                            If i <> 1 Then
                                sql += " OR "
                            End If

                            sql += " [dbo].[tb_cadlig_agua].[cod_logradouro] = @codigoLogradouro" & i

                            da.SelectCommand.Parameters.Add("@codigoLogradouro" & i, SqlDbType.Int).Value = row.Cells("codigoLogradouro").Value

                            i += 1


                        End If
                    Next
                    ' As in the first attempt, with no checked row the group is false and the
                    ' result is empty.
                    If i = 1 Then sql += " 1 = 0"
                    sql += ")"
                    ' The LEFT JOIN keeps rows whose logradouro has no tb_agua_rotaleitura match.
                    ' Their sequencia is NULL, and SQL Server sorts NULLs first in ascending
                    ' order. A logradouro listed in several tb_agua_rotaleitura rows brings its
                    ' rows once per listing, each placed at that listing's sequencia.
                    ordem = " ORDER BY [dbo].[tb_agua_rotaleitura].[sequencia], CAST([dbo].[tb_cadlig_agua].[numero] AS INT) "
                End If

                ' Appending ordem last keeps the ORDER BY after every WHERE condition, whatever
                ' mix of filters was applied.
                sql += ordem
                da.SelectCommand.CommandText = sql

                ' Fills the same dt. A non-numeric numero in the CAST of the sequence order fails
                ' here just as it did in the first attempt.
                da.Fill(dt)
            Catch ex2 As Exception
                ' Only the fallback's error reaches the user; the first attempt's exception is not
                ' shown, so the message may describe a different problem from the one that started
                ' the fallback.
                MsgBox(ex2.Message)
            End Try


        End Try

        ' If the fallback also throws, its message is shown and the table is returned as it
        ' stands. An empty table with no message therefore means no matching connections.
        Return dt
    End Function

End Class
