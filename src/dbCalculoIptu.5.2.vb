' Reads per-exercise valuation factors for the IPTU calculation from lookup tables and drives the
' generation of financial records. Each lookup method builds a parameterized query on the shared
' conn, fills a DataSet and reads the first row. Any failure, including a missing row, goes to
' objGeral.GravarInconsistencia with code 2 and the cadastro, and the method returns 0 or "".
' Several lookups multiply their result by WUfmCalc when ufm is "S". GerarFinanceiro checks the
' tb_vencimento setup and calls GravaTributosSeq for each cadastro; atualiza_gerafinan sets
' financeiro = 'S' on tb_calculo_iptu rows, using the same cadastro filters on its own connection.
Imports System.Data.SqlClient


Partial Public Class dbCalculoIptu
    ''' <summary>
    ''' Returns the building-type value for codigo in the exercise, as an Object holding a Decimal.
    ''' With pontos, it takes the row with the smallest ponto at or above the given one. For
    ''' example, with rows at ponto 50, 100 and 150 and pontos "120", the ascending order puts 150
    ''' first. Without pontos there is no ORDER BY, so Rows(0) is whichever matching row the server
    ''' returns first.
    ''' </summary>
    Public Function BuscaTipoConstrucaoPontos(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal pontos As String)
        Dim Resultado As New DataSet
        Dim ValorPontos As Decimal = 0
        Dim Sql As String = ""
        Sql = "Select valor_predial from tb_tipoconstrucao_iptu where exercicio = @exercicio and codigo=@codigo"
        If pontos <> "" Then
            Sql = Sql & " and ponto>=@ponto order by ponto"
        End If
        Dim comando As New SqlDataAdapter(Sql, conn)
        comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comando.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If pontos <> "" Then
            ' The string is assigned to an Int parameter and is converted when the command runs,
            ' so a non-numeric pontos fails inside Fill and ends in the catch.
            comando.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = pontos
        End If
        Try
            comando.Fill(Resultado)
            ' An empty result makes Rows(0) throw, so "not found" is handled by the catch block
            ' rather than by a row-count check.
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If Not IsDBNull(linha("valor_predial")) Then
                ' A NULL valor_predial leaves the result at 0, with no inconsistency logged,
                ' unlike a missing row.
                ValorPontos = linha("valor_predial")
            End If
            Return ValorPontos
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Exercicio: " & exercicio & " Tipo Construção: " & codigo & " Pontos: " & pontos & " não encontrado para o Exercício!")
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Looks up valor_predial by exercise and an exact ponto match across all building types, with
    ''' no codigo filter. If several types share that ponto, the first returned row wins.
    ''' </summary>
    Public Function BuscaTipoConstrucaoExercPonto(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal pontos As String)
        Dim Resultado As New DataSet
        Dim ValorPontos As Decimal = 0
        Dim Sql As String = ""
        Sql = "Select valor_predial from tb_tipoconstrucao_iptu where exercicio = @exercicio and ponto=@ponto"
        Dim comando As New SqlDataAdapter(Sql, conn)
        comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        ' The query always names @ponto. With an empty pontos the parameter is never added, so
        ' Fill raises, the catch logs the inconsistency and the method returns 0.
        If pontos <> "" Then
            comando.SelectCommand.Parameters.Add("@ponto", SqlDbType.Decimal).Value = pontos
        End If
        Try
            comando.Fill(Resultado)
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If Not IsDBNull(linha("valor_predial")) Then
                ValorPontos = linha("valor_predial")
            End If
            Return ValorPontos
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Exercicio: " & exercicio & "  Pontos: " & pontos & " não encontrado para o Exercício!")
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Like BuscaTipoConstrucaoPontos, but uses TOP 1 and can derive the ponto from the built area.
    ''' The result is optionally scaled by WUfmCalc. For example, edificacao 85.6 becomes ponto 86,
    ''' which selects the first row with ponto 86 or higher; a valor_predial of 10 with WUfmCalc 4
    ''' and ufm "S" then yields 40.
    ''' </summary>
    Public Function BuscaTipoConstrucaoMetragem(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal pontos As String, ByVal edificacao As Decimal, ByVal ufm As String)

        Dim Resultado As New DataSet
        Dim Sql As String = ""
        Dim WValorPonto As Decimal = 0
        Sql = "Select top 1 valor_predial from tb_tipoconstrucao_iptu where exercicio = @exercicio and codigo=@codigo"
        ' Unless WkCodFirma is 20 or 100, the caller's pontos is replaced by edificacao rounded to
        ' an integer, so the ponto filter then always applies. Convert.ToInt32 uses banker's
        ' rounding (120.5 becomes 120, 121.5 becomes 122). Because this runs before the Try, an
        ' edificacao outside the Int32 range throws an OverflowException straight to the caller.
        If WkCodFirma <> 20 And WkCodFirma <> 100 Then
            pontos = Convert.ToInt32(edificacao)
        End If
        If pontos <> "" Then
            ' The ORDER BY combined with TOP 1 keeps only the lowest qualifying ponto. Exercicio
            ' and codigo are fixed by the WHERE clause, so ordering by them changes nothing.
            Sql = Sql & " and ponto>=@ponto order by exercicio,codigo,ponto"
        End If
        Dim Comando As New SqlDataAdapter(Sql, conn)
        Comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Comando.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If pontos <> "" Then
            Comando.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = pontos
        End If

        Try
            Comando.Fill(Resultado)
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If Not IsDBNull(linha("valor_predial")) Then
                WValorPonto = linha("valor_predial")
            End If
            ' Scaling happens after the NULL check, so a NULL value stays 0 whatever WUfmCalc is.
            If ufm = "S" Then
                WValorPonto = WValorPonto * WUfmCalc
            End If
            Return WValorPonto
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Exercicio: " & exercicio & " Tipo Construção: " & codigo & " Pontos: " & pontos & " não encontrado para o Exercício!")
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Returns the sector value for codigo: the predial column when tipo is "P", the territorial
    ''' column when tipo is "T", and 0 for any other tipo, even when the row exists. For example, a
    ''' valor_territorial of 12.5 with tipo "T", ufm "S" and WUfmCalc 3 gives 37.5.
    ''' </summary>
    Public Function BuscaSetor(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal tipo As String, ByVal ufm As String)
        Dim Resultado As New DataSet
        Dim Valor As Decimal = 0
        Dim Comando As New SqlDataAdapter("Select valor_territorial,valor_predial from tb_setor_iptu where exercicio = @exercicio and codigo=@codigo", conn)
        Comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Comando.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Try
            Comando.Fill(Resultado)
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If tipo = "P" Then
                If Not IsDBNull(linha("valor_predial")) Then
                    Valor = linha("valor_predial")
                End If
            End If
            ' The two tipo checks are independent Ifs. Only "P" or "T" can set Valor, so there is
            ' no ambiguity between them.
            If tipo = "T" Then
                If Not IsDBNull(linha("valor_territorial")) Then
                    Valor = linha("valor_territorial")
                End If
            End If
            If ufm = "S" Then
                Valor = Valor * WUfmCalc
            End If
            Return Valor
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Setor: " & codigo & " não cadastrado para o Exercício!")
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Looks up the block value by quadra and the codigo_logradouro column, optionally scaled by
    ''' WUfmCalc. BuscaValorQuadra reads the same table but filters on a column named logradouro and
    ''' never scales.
    ''' </summary>
    Public Function BuscaQuadraLogradouro(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal Quadra As String, ByVal codigo_logradouro As Integer, ByVal ufm As String)
        Dim Resultado As New DataSet
        Dim Valor As Decimal = 0

        Dim Comando As New SqlDataAdapter("Select valor from tb_quadra_iptu where exercicio = @exercicio and quadra=@quadra and codigo_logradouro=@codigo_logradouro", conn)
        Comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Comando.SelectCommand.Parameters.Add("@quadra", SqlDbType.VarChar).Value = Quadra
        Comando.SelectCommand.Parameters.Add("@codigo_logradouro", SqlDbType.Int).Value = codigo_logradouro
        Try
            Comando.Fill(Resultado)
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If Not IsDBNull(linha("valor")) Then
                Valor = linha("valor")
            End If
            If ufm = "S" Then
                Valor = Valor * WUfmCalc
            End If
            Return Valor
        Catch ex As Exception
            ' The logged text joins quadra and street code with a backslash, so the inconsistency
            ' record shows both keys.
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Quadra\Logradouro: " & Quadra & "\" & codigo_logradouro & " não cadastrado para o Exercício!")
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Finds the section/face/street row and returns only its valor_territorial. valor_predial is
    ''' selected, but this method never reads it.
    ''' </summary>
    Public Function BuscaSecaoFace(ByVal cadastro As Double, ByVal exercicio As Integer, secao As String, face As String, logradouro As Integer)
        Dim Resultado As New DataSet
        Dim Valor As Decimal = 0
        Dim Comando As New SqlDataAdapter("Select valor_territorial,valor_predial from tb_iptu_secao where exercicio = @exercicio and secao=@secao and face=@face and logradouro=@logradouro", conn)
        Comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        ' The sizes 10 and 50 fix the declared length of the varchar parameters sent for secao and
        ' face.
        Comando.SelectCommand.Parameters.Add("@secao", SqlDbType.VarChar, 10).Value = secao
        Comando.SelectCommand.Parameters.Add("@face", SqlDbType.VarChar, 50).Value = face
        Comando.SelectCommand.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
        Try
            Comando.Fill(Resultado)
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If Not IsDBNull(linha("valor_territorial")) Then
                Valor = linha("valor_territorial")
            End If
            Return Valor
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "secao\face\logradouro: " & logradouro & " face: " & face & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the factor for conservation state codigo in the exercise, or 0 when the row is
    ''' missing or NULL. There is no WUfmCalc scaling.
    ''' </summary>
    Public Function BuscaEstConser(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer)
        Dim Resultado As New DataSet
        Dim Valor As Decimal = 0
        Dim Comando As New SqlDataAdapter("Select valor from tb_estadoconservacao_iptu where exercicio = @exercicio and codigo=@codigo", conn)
        Comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Comando.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Try
            Comando.Fill(Resultado)
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If Not IsDBNull(linha("valor")) Then
                Valor = linha("valor")
            End If
            Return Valor
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Estado Conservacao: " & codigo & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads tb_quadra_iptu by quadra and the logradouro column, without WUfmCalc scaling. Note
    ''' that cadastro comes last in this signature, unlike the other lookups.
    ''' </summary>
    Public Function BuscaValorQuadra(ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer, ByVal cadastro As Double)
        Dim Resultado As New DataSet
        Dim Valor As Decimal = 0
        Dim Comando As New SqlDataAdapter("Select valor from tb_quadra_iptu where exercicio = @exercicio and quadra=@quadra and logradouro=@logradouro", conn)
        Comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Comando.SelectCommand.Parameters.Add("@quadra", SqlDbType.VarChar).Value = quadra
        Comando.SelectCommand.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro
        Try
            Comando.Fill(Resultado)
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If Not IsDBNull(linha("valor")) Then
                Valor = linha("valor")
            End If
            Return Valor
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Quadra\Logradouro: " & quadra & "\" & logradouro & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the inscription string of an active property record for the exercise, or "" when
    ''' none is found or the value is NULL.
    ''' </summary>
    Public Function BuscaInscricaoIPTU(exercicio As Integer, Cadastro As Double)
        Dim Resultado As New DataSet
        Dim Inscricao As String = ""
        ' The "or inativo is null" branch is needed because NULL <> 'S' is not true in SQL.
        ' Without it, rows with no inactive flag would be excluded.
        Dim Comando As New SqlDataAdapter("Select inscricao from tb_cadastro_iptu where exercicio = @exercicio and cadastro=@cadastro and (inativo <> 'S' or inativo is null)", conn)
        Comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        ' Cadastro arrives as a Double and is sent as a BigInt parameter.
        Comando.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro

        Try
            Comando.Fill(Resultado)
            Dim linha As DataRow = Resultado.Tables(0).Rows(0)
            If Not IsDBNull(linha("inscricao")) Then
                Inscricao = linha("inscricao")
            End If
            Return Inscricao
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, Cadastro, "Inscricao do imóvel Inválida!")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Marks calculation rows of the exercise as passed to finance by setting financeiro = 'S' on
    ''' rows that are not deleted. It returns "" on success and "Erro" on any exception. Unlike the
    ''' lookups, it opens a dedicated connection from StringConexao, and the Using block disposes of
    ''' it even when an error occurs.
    ''' </summary>
    Public Function atualiza_gerafinan(ByVal exercicio As Integer, cod_sistema As Integer, cadastro As String, cadastro1 As String)
        Try

            Using conexao As New SqlConnection(StringConexao)
            Dim Comando As New SqlCommand("", conexao)

            'Editando o registro - atualizando o financeiro
            Dim Sql As String
            Sql = "update tb_calculo_iptu set financeiro = 'S' where exercicio=@exerc and data_exclusao is null "
            ' Scope rules, shared with GerarFinanceiro: both keys empty updates every row of the
            ' exercise, cadastro alone updates that single record, and both keys give an inclusive
            ' range. With only cadastro1 filled, the SQL gets no cadastro filter and all rows of
            ' the exercise are updated.
            If cadastro <> "" And cadastro1 = "" Then
                Sql = Sql & " and cadastro=@cadastro"
            End If
            If cadastro <> "" And cadastro1 <> "" Then
                Sql = Sql & " and cadastro>=@cadastro and cadastro<=@cadastro1"
            End If

            Comando.CommandText = Sql
            Comando.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
            If cadastro <> "" Then
                ' The string keys are converted to BigInt when the command executes, so
                ' non-numeric text fails there and returns "Erro".
                Comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastro1 <> "" Then
                Comando.Parameters.Add("@cadastro1", SqlDbType.BigInt).Value = cadastro1
            End If

            conexao.Open()
            Comando.ExecuteNonQuery()
            conexao.Close()

            Return ""
            End Using
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Generates finance entries for each calculated cadastro of the exercise. First it loads the
    ''' due-date setup for exercicio and cod_sistema and requires it to be consistent. Then it calls
    ''' GravaTributosSeq once per distinct cadastro with a positive, non-deleted calculation. The
    ''' return value is the message from the last GravaTributosSeq call, "" when no cadastro
    ''' qualifies, or an error text.
    ''' </summary>
    Public Function GerarFinanceiro(ByVal exercicio As Integer, cod_sistema As Integer, cadastro As String, cadastro1 As String)
        Dim msg As String
        Try

            msg = ""
            Dim Sql As String = ""
            Dim vencto_unica As String = ""
            Dim desconto_unica As Decimal = 0
            Dim qtd_parcela As Integer = 0
            Dim vencimentos As New ArrayList
            Dim vlr_expediente As Decimal = 0
            Dim vlr_minimo As Decimal = 0

            'Buscando dados para geracao de financeiro
            Dim ResultadoSql As New DataSet
            ' Only the first tb_vencimento row for the exercise and system is used.
            Dim comandoSql As New SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            comandoSql.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comandoSql.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            comandoSql.Fill(ResultadoSql)
            Dim linhaSql As DataRow
            If ResultadoSql.Tables(0).Rows.Count > 0 Then
                linhaSql = ResultadoSql.Tables(0).Rows(0)
                'vencimento cadastro
                qtd_parcela = linhaSql("qtd_parcela")
                If Not IsDBNull(linhaSql("vencto_unica")) Then
                    vencto_unica = linhaSql("vencto_unica")
                End If
                desconto_unica = linhaSql("desconto_unica")
                If Not IsDBNull(linhaSql("vlr_expediente_finan")) Then
                    vlr_expediente = linhaSql("vlr_expediente_finan")
                Else
                    vlr_expediente = 0
                End If
                If Not IsDBNull(linhaSql("valor_minimo")) Then
                    vlr_minimo = linhaSql("valor_minimo")
                Else
                    vlr_minimo = 0
                End If
                ' Non-NULL vencto1 to vencto12 columns are collected in column order. A NULL gap
                ' shifts later dates forward: with vencto3 NULL, vencto4 becomes the third entry
                ' in the list.
                If Not IsDBNull(linhaSql("vencto1")) Then
                    vencimentos.Add(linhaSql("vencto1"))
                End If
                If Not IsDBNull(linhaSql("vencto2")) Then
                    vencimentos.Add(linhaSql("vencto2"))
                End If
                If Not IsDBNull(linhaSql("vencto3")) Then
                    vencimentos.Add(linhaSql("vencto3"))
                End If
                If Not IsDBNull(linhaSql("vencto4")) Then
                    vencimentos.Add(linhaSql("vencto4"))
                End If
                If Not IsDBNull(linhaSql("vencto5")) Then
                    vencimentos.Add(linhaSql("vencto5"))
                End If
                If Not IsDBNull(linhaSql("vencto6")) Then
                    vencimentos.Add(linhaSql("vencto6"))
                End If
                If Not IsDBNull(linhaSql("vencto7")) Then
                    vencimentos.Add(linhaSql("vencto7"))
                End If
                If Not IsDBNull(linhaSql("vencto8")) Then
                    vencimentos.Add(linhaSql("vencto8"))
                End If
                If Not IsDBNull(linhaSql("vencto9")) Then
                    vencimentos.Add(linhaSql("vencto9"))
                End If
                If Not IsDBNull(linhaSql("vencto10")) Then
                    vencimentos.Add(linhaSql("vencto10"))
                End If
                If Not IsDBNull(linhaSql("vencto11")) Then
                    vencimentos.Add(linhaSql("vencto11"))
                End If
                If Not IsDBNull(linhaSql("vencto12")) Then
                    vencimentos.Add(linhaSql("vencto12"))
                End If
            Else
                ' This path shows a message box and returns "Erro", which blocks the loop below.
                ' The count checks that follow return descriptive texts instead.
                MsgBox("Erro na Geração do Financeiro - Falta Cadastrar Vencimento(s)")
                Return "Erro"
            End If
            If vencimentos.Count = 0 Then
                Return "Vencimento Não Cadastrado!"
            ElseIf vencimentos.Count <> qtd_parcela Then
                Return "Vencimentos Não Conferem com a quantidade de Parcelas!"
            End If

            ' Calculations with valor of 0 or below are skipped. DISTINCT gives one call per
            ' cadastro even when it has several calculation rows.
            Sql = "Select distinct exercicio,cadastro from tb_calculo_iptu where exercicio=@exerc and data_exclusao is null and valor > 0"
            If cadastro <> "" And cadastro1 = "" Then
                Sql = Sql & " and cadastro=@cadastro"
            End If
            If cadastro <> "" And cadastro1 <> "" Then
                Sql = Sql & " and cadastro>=@cadastro and cadastro<=@cadastro1"
            End If
            ' Ordering by cadastro makes the records come out in ascending cadastro order,
            ' matching the progress label.
            Sql = Sql & " order by exercicio,cadastro"
            Dim Result As New DataSet
            Dim comando As New SqlDataAdapter(Sql, conn)
            comando.SelectCommand.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
            If cadastro <> "" Then
                comando.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastro1 <> "" Then
                comando.SelectCommand.Parameters.Add("@cadastro1", SqlDbType.BigInt).Value = cadastro1
            End If

            comando.Fill(Result)
            For Each linha As DataRow In Result.Tables(0).Rows
                ' Each call overwrites msg, so messages from earlier cadastros are not kept.
                msg = GravaTributosSeq(exercicio, cod_sistema, linha("cadastro"), vencimentos, qtd_parcela, vencto_unica, vlr_expediente, vlr_minimo)
                FrmCalculoIptu.lblcalculo.Text = "Gerando Cadastro: " & linha("cadastro")
                ' Refresh forces the label to repaint inside the loop, so the current cadastro is
                ' visible while the loop keeps running.
                FrmCalculoIptu.lblcalculo.Refresh()

            Next
            Return msg
        Catch EX As Exception
            ' Any failure in the setup read, the count checks or the per-cadastro loop stops the
            ' whole run here. Cadastros handled before the error keep whatever GravaTributosSeq
            ' did for them.
            MsgBox(EX.Message)
            Return "Erro"
        End Try

    End Function
End Class
