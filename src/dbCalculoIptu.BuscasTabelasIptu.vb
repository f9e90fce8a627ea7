Partial Public Class dbCalculoIptu

#Region "Buscas nas Tabelas - TB_IPTU"
    ''' <summary>
    ''' Returns valor_predial for a building type in a year. When pontos is given, only rows with
    ''' ponto at or above it match, and the lowest of them is used. If no row matches, Rows(0)
    ''' throws; the catch logs an inconsistency and returns 0. A matching row with a null value also
    ''' yields 0, but without a log entry.
    ''' </summary>
    Public Function BuscaTipoConstrucaoPontos(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal pontos As String)
        Dim vValorPredial As Decimal = 0
        Dim SQL As String = ""
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        SQL = ("Select valor_predial from tb_tipoconstrucao_iptu where exercicio = @exercicio and codigo=@codigo")
        ' The ponto filter and its parameter are added under the same test, so the SQL text and
        ' the parameter list stay in step.
        If pontos <> "" Then
            SQL = SQL & " and ponto>=@ponto order by ponto"
        End If
        Try
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter(SQL, conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            If pontos <> "" Then
                com.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = pontos
            End If
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("valor_predial")) Then
                vValorPredial = (dr("valor_predial"))
            End If
            Return vValorPredial
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Exercicio: " & exercicio & " Tipo Construção: " & codigo & " Pontos: " & pontos & " não encontrado para o Exercício!")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Looks up valor_predial by year and an exact ponto, ignoring the building-type code. Like the
    ''' other lookups, it uses the first row found and turns any failure, including no match, into a
    ''' logged inconsistency and a return of 0.
    ''' </summary>
    Public Function BuscaTipoConstrucaoExercPonto(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal pontos As String)
        Dim vValorPredial As Decimal = 0
        Dim SQL As String = ""
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        SQL = ("Select valor_predial from tb_tipoconstrucao_iptu where exercicio = @exercicio")
        If pontos <> "" Then
            SQL = SQL & " and ponto=@ponto"
        End If
        Try
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter(SQL, conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If pontos <> "" Then
                ' Unlike the other ponto lookups, this parameter is typed Decimal, so fractional
                ' point values in the string can match exactly.
                com.SelectCommand.Parameters.Add("@ponto", SqlDbType.Decimal).Value = pontos
            End If
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("valor_predial")) Then
                vValorPredial = (dr("valor_predial"))
            End If
            Return vValorPredial
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Exercicio: " & exercicio & "  Pontos: " & pontos & " não encontrado para o Exercício!")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Finds the rate band for a built area. It picks the lowest band at or above the given points,
    ''' orders it by ponto ascending and takes the first row, then optionally converts the result
    ''' with WUfmCalc.
    ''' </summary>
    Function BuscaTipoConstrucaoMetragem(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal pontos As String, ByVal edificacao As Decimal, ByVal ufm As String)
        Dim vValorPredial As Decimal = 0
        Dim SQL As String = ""
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        SQL = ("Select top 1 valor_predial from tb_tipoconstrucao_iptu where exercicio = @exercicio and codigo=@codigo")
        ' Unless WkCodFirma is 20 or 100, the caller's pontos is discarded and replaced by the
        ' built area rounded to an integer. Convert.ToInt32 rounds halves to even, so 120.5 gives
        ' 120 and 120.6 gives 121. The result is converted implicitly to a string, so it is never
        ' empty and the band filter always applies on this path.
        If WkCodFirma <> 20 And WkCodFirma <> 100 Then
            pontos = Convert.ToInt32(edificacao)
        End If
        If pontos <> "" Then
            ' Since exercicio and codigo are fixed by the WHERE clause, this ordering is
            ' effectively by ponto. TOP 1 therefore returns the smallest band that covers the
            ' area. For example, with bands 50, 100 and 200 and an area of 120, the 200 row is
            ' used. Without pontos, the query has no ORDER BY, and TOP 1 takes whichever row comes
            ' first.
            SQL = SQL & " and ponto>=@ponto order by exercicio,codigo,ponto"
        End If
        Try
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter(SQL, conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            If pontos <> "" Then
                com.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = pontos
            End If
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("valor_predial")) Then
                vValorPredial = (dr("valor_predial"))
            End If

            ' The conversion happens after the null check, so a null rate stays 0.
            If ufm = "S" Then
                vValorPredial = vValorPredial * WUfmCalc
            End If

            Return vValorPredial
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Exercicio: " & exercicio & " Tipo Construção: " & codigo & " Pontos: " & pontos & " não encontrado para o Exercício!")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns a sector's rate for a year. It returns the built rate when tipo is "P" and the land
    ''' rate when tipo is "T". Any other tipo leaves the value at 0, which the optional WUfmCalc
    ''' conversion keeps at 0. A missing sector is logged and yields 0.
    ''' </summary>
    Public Function BuscaSetor(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal tipo As String, ByVal ufm As String)
        Dim vValor As Decimal = 0
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Try
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter("Select valor_territorial,valor_predial from tb_setor_iptu where exercicio = @exercicio and codigo=@codigo", conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)

            If tipo = "P" Then
                If Not IsDBNull(dr("valor_predial")) Then
                    vValor = (dr("valor_predial"))
                End If
            End If
            If tipo = "T" Then
                If Not IsDBNull(dr("valor_territorial")) Then
                    vValor = (dr("valor_territorial"))
                End If
            End If

            If ufm = "S" Then
                vValor = vValor * WUfmCalc
            End If

            Return vValor
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Setor: " & codigo & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the value for a block on a given street, matched by codigo_logradouro, with optional
    ''' WUfmCalc conversion. A block absent for that year, street or block text is logged and
    ''' returns 0.
    ''' </summary>
    Public Function BuscaQuadraLogradouro(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal Quadra As String, ByVal codigo_logradouro As Integer, ByVal ufm As String)
        Dim vValor As Decimal = 0
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Try
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter("Select valor from tb_quadra_iptu where exercicio = @exercicio and quadra=@quadra and codigo_logradouro=@codigo_logradouro", conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.SelectCommand.Parameters.Add("@quadra", SqlDbType.VarChar).Value = Quadra
            com.SelectCommand.Parameters.Add("@codigo_logradouro", SqlDbType.Int).Value = codigo_logradouro
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("valor")) Then
                vValor = dr("valor")
            End If

            If ufm = "S" Then
                vValor = vValor * WUfmCalc
            End If

            Return vValor
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Quadra\Logradouro: " & Quadra & "\" & codigo_logradouro & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Looks up a section, face and street for a year. Only the land value is returned, even though
    ''' the built value is also read, and no unit conversion is applied. A missing combination is
    ''' logged and yields 0.
    ''' </summary>
    Function BuscaSecaoFace(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal secao As String, ByVal face As String, ByVal logradouro As Integer)
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Dim vValorTerritorial As Decimal = 0
        Try
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter("Select valor_territorial,valor_predial from tb_iptu_secao where exercicio = @exercicio and secao=@secao and face=@face and logradouro=@logradouro", conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.SelectCommand.Parameters.Add("@secao", SqlDbType.VarChar, 10).Value = secao
            com.SelectCommand.Parameters.Add("@face", SqlDbType.VarChar, 50).Value = face
            com.SelectCommand.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)

            If Not IsDBNull(dr("valor_territorial")) Then
                vValorTerritorial = (dr("valor_territorial"))
            End If
            Return vValorTerritorial
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "secao\face\logradouro: " & logradouro & " face: " & face & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the upkeep-condition factor for a code and year as stored, with no unit conversion.
    ''' It returns 0 and logs an inconsistency when the code is absent for that year.
    ''' </summary>
    Public Function BuscaEstConser(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer)
        Dim vValor As Decimal = 0
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Try
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter("Select valor from tb_estadoconservacao_iptu where exercicio = @exercicio and codigo=@codigo", conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("valor")) Then
                vValor = dr("valor")
            End If
            Return vValor
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Estado Conservacao: " & codigo & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Similar to BuscaQuadraLogradouro, but it matches the street through the logradouro column
    ''' rather than codigo_logradouro, applies no unit conversion and takes cadastro as its last
    ''' argument. It too returns 0 and logs an inconsistency on a miss.
    ''' </summary>
    Function BuscaValorQuadra(ByVal exercicio As Integer, ByVal quadra As String, ByVal logradouro As Integer, ByVal cadastro As Double)
        Dim vValor As Decimal = 0
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Try
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter("Select valor from tb_quadra_iptu where exercicio = @exercicio and quadra=@quadra and logradouro=@logradouro", conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.SelectCommand.Parameters.Add("@quadra", SqlDbType.VarChar).Value = quadra
            com.SelectCommand.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("valor")) Then
                vValor = (dr("valor"))
            End If
            Return vValor
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Quadra\Logradouro: " & quadra & "\" & logradouro & " não cadastrado para o Exercício!")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Fetches a property's registration string for a year, skipping records flagged inactive.
    ''' Callers get an empty string both when the inscricao column is null and when no active record
    ''' exists, but only the second case is logged.
    ''' </summary>
    Public Function BuscaInscricaoIPTU(ByVal exercicio As Integer, ByVal Cadastro As Double)
        Dim uInsc As String = ""
        Dim ds As DataSet
        Dim com As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Try
            'montando a inscricao
            ds = New DataSet
            ' A null inativo counts as active. Only the exact value 'S' excludes a record.
            com = New SqlClient.SqlDataAdapter("Select inscricao from tb_cadastro_iptu where exercicio = @exercicio and cadastro=@cadastro and (inativo <> 'S' or inativo is null)", conn)
            com.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            com.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("inscricao")) Then
                uInsc = CType(dr("inscricao"), String)
            End If
            Return uInsc
        Catch ex As Exception
            objGeral.GravarInconsistencia(2, exercicio, Cadastro, "Inscricao do imóvel Inválida!")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Marks the year's non-deleted calculations as sent to the financial side by setting
    ''' financeiro to 'S'. Unlike the lookups, it opens and closes its own connection built from
    ''' StringConexao. It returns an empty string on success and "Erro" on any exception.
    ''' </summary>
    Public Function atualiza_gerafinan(ByVal exercicio As Integer, cod_sistema As Integer, ByVal cadastro As String, ByVal cadastro1 As String)
        Dim Conecta As SqlClient.SqlConnection = Nothing
        Try
            Conecta = New SqlClient.SqlConnection(StringConexao)
            Dim comando As New SqlClient.SqlCommand("", Conecta)
            Dim sql As String = "update tb_calculo_iptu set financeiro = 'S' where exercicio=@exerc and data_exclusao is null "
            ' Filter rules: with only cadastro, a single property is marked; with both values, the
            ' inclusive range cadastro to cadastro1 is marked. With neither value, or with only
            ' cadastro1, no cadastro condition is appended, so every non-deleted calculation of
            ' the year is marked.
            If cadastro <> "" And cadastro1 = "" Then
                sql = sql & " and cadastro=@cadastro"
            End If
            If cadastro <> "" And cadastro1 <> "" Then
                sql = sql & " and cadastro>=@cadastro " & " and cadastro<=@cadastro1"
            End If
            comando.CommandText = sql
            comando.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
            ' The values arrive as strings and are assigned to BigInt parameters, so a non-numeric
            ' string fails when the command runs and ends in the "Erro" return.
            If cadastro <> "" Then
                comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastro1 <> "" Then
                comando.Parameters.Add("@cadastro1", SqlDbType.BigInt).Value = cadastro1
            End If
            Conecta.Open()
            comando.ExecuteNonQuery()
            Conecta.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        Finally
            If Conecta IsNot Nothing Then
                Conecta.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds instalments for every property with a positive, non-deleted calculation in the year.
    ''' First it reads the year's and system's due-date settings from tb_vencimento. Next it checks
    ''' that the listed dates match the configured instalment count. Then it calls GravaTributosSeq
    ''' once per property, in cadastro order, refreshing the progress label on FrmCalculoIptu after
    ''' each one.
    ''' </summary>
    Public Function GerarFinanceiro(ByVal exercicio As Integer, cod_sistema As Integer, ByVal cadastro As String, ByVal cadastro1 As String)
        Try
            Dim msg As String = ""
            Dim sql As String = ""
            Dim qtd_parcela As Integer = 0
            Dim vencto_unica As String = ""
            Dim vlr_expediente_finan As Decimal = 0
            Dim vlr_minimo_finan As Decimal = 0
            Dim desconto_unica As Decimal = 0
            Dim parcelas As New ArrayList
            Dim ds_vencto As DataSet
            Dim dr_vencto As DataRow
            Dim com_vencto As SqlClient.SqlDataAdapter

            ds_vencto = New DataSet
            com_vencto = New SqlClient.SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            com_vencto.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            com_vencto.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            com_vencto.Fill(ds_vencto)

            ' Only the first settings row is used. Its absence is reported both with a message box
            ' and with the "Erro" return.
            If ds_vencto.Tables(0).Rows.Count > 0 Then
                dr_vencto = ds_vencto.Tables(0).Rows(0)
                qtd_parcela = dr_vencto("qtd_parcela")

                ' When vencto_unica is null, an empty string is passed on to GravaTributosSeq for
                ' the single-payment date.
                If Not IsDBNull(dr_vencto("vencto_unica")) Then
                    vencto_unica = dr_vencto("vencto_unica")
                End If
                desconto_unica = dr_vencto("desconto_unica")
                If Not IsDBNull(dr_vencto("vlr_expediente_finan")) Then
                    vlr_expediente_finan = dr_vencto("vlr_expediente_finan")
                Else
                    vlr_expediente_finan = 0
                End If
                If Not IsDBNull(dr_vencto("valor_minimo")) Then
                    vlr_minimo_finan = dr_vencto("valor_minimo")
                Else
                    vlr_minimo_finan = 0
                End If
                ' Due dates are collected in slot order, and null slots are skipped rather than
                ' kept as gaps. For example, if vencto1, vencto2 and vencto4 are set, parcelas
                ' holds three dates and the fourth slot's date becomes the third instalment.
                If Not IsDBNull(dr_vencto("vencto1")) Then
                    parcelas.Add(dr_vencto("vencto1"))
                End If
                If Not IsDBNull(dr_vencto("vencto2")) Then
                    parcelas.Add(dr_vencto("vencto2"))
                End If
                If Not IsDBNull(dr_vencto("vencto3")) Then
                    parcelas.Add(dr_vencto("vencto3"))
                End If
                If Not IsDBNull(dr_vencto("vencto4")) Then
                    parcelas.Add(dr_vencto("vencto4"))
                End If
                If Not IsDBNull(dr_vencto("vencto5")) Then
                    parcelas.Add(dr_vencto("vencto5"))
                End If
                If Not IsDBNull(dr_vencto("vencto6")) Then
                    parcelas.Add(dr_vencto("vencto6"))
                End If
                If Not IsDBNull(dr_vencto("vencto7")) Then
                    parcelas.Add(dr_vencto("vencto7"))
                End If
                If Not IsDBNull(dr_vencto("vencto8")) Then
                    parcelas.Add(dr_vencto("vencto8"))
                End If
                If Not IsDBNull(dr_vencto("vencto9")) Then
                    parcelas.Add(dr_vencto("vencto9"))
                End If
                If Not IsDBNull(dr_vencto("vencto10")) Then
                    parcelas.Add(dr_vencto("vencto10"))
                End If
                If Not IsDBNull(dr_vencto("vencto11")) Then
                    parcelas.Add(dr_vencto("vencto11"))
                End If
                If Not IsDBNull(dr_vencto("vencto12")) Then
                    parcelas.Add(dr_vencto("vencto12"))
                End If

            Else
                MsgBox("Erro na Geração do Financeiro - Falta Cadastrar Vencimento(s)")
                Return "Erro"
            End If

            ' Both checks run before any property is processed, so a bad setup writes nothing. For
            ' example, qtd_parcela 4 with only three non-null dates returns the mismatch message.
            If parcelas.Count = 0 Then
                Return "Vencimento Não Cadastrado!"
            End If
            If parcelas.Count <> qtd_parcela Then
                Return "Vencimentos Não Conferem com a quantidade de Parcelas!"
            End If
            ' Only properties with valor > 0 get instalments. DISTINCT ensures each property is
            ' processed once even when it has several calculation rows in the year. The cadastro
            ' filters follow the same rules as atualiza_gerafinan.
            sql = "Select distinct exercicio,cadastro from tb_calculo_iptu where exercicio=@exerc and data_exclusao is null and valor > 0"
            If cadastro <> "" And cadastro1 = "" Then
                sql = sql & " and cadastro=@cadastro"
            End If
            If cadastro <> "" And cadastro1 <> "" Then
                sql = sql & " and cadastro>=@cadastro " & " and cadastro<=@cadastro1"
            End If
            sql = sql & " order by exercicio,cadastro"

            Dim ds As DataSet
            Dim com As SqlClient.SqlDataAdapter
            Dim dr As DataRow
            ds = New DataSet
            com = New SqlClient.SqlDataAdapter(sql, conn)
            com.SelectCommand.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
            If cadastro <> "" Then
                com.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastro1 <> "" Then
                com.SelectCommand.Parameters.Add("@cadastro1", SqlDbType.BigInt).Value = cadastro1
            End If
            com.Fill(ds)

            ' msg is overwritten on every pass, so the return value reflects only the last
            ' property processed. If no property matches, an empty string is returned.
            For Each dr In ds.Tables(0).Rows
                msg = GravaTributosSeq(exercicio, cod_sistema, CDbl(dr("cadastro")), parcelas, qtd_parcela, vencto_unica, vlr_expediente_finan, vlr_minimo_finan)
                My.Forms.FrmCalculoIptu.lblcalculo.Text = "Gerando Cadastro: " & dr("cadastro")
                My.Forms.FrmCalculoIptu.lblcalculo.Refresh()
            Next

            Return msg
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
#End Region

End Class
