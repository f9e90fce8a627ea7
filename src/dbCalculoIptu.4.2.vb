' Reads and writes the SQL Server tables behind the IPTU calculation, split into lookups, value
' adjustments and writes. The lookup functions fill a DataSet through the shared conn, read only
' the first row, and turn any failure, including an empty result, into a fallback value instead of
' an exception. The two point functions adjust a building value (VVP) with factors and percentages
' stored per cadastro, and only CalculaPontosFator rethrows its errors. The Gravar methods each
' open their own SqlConnection from StringConexao, run one INSERT or UPDATE, and close it in a
' Finally. None of the functions declares a return type, so each returns Object and callers get
' whatever type the Return expression has.
Imports System.Data.SqlClient

Partial Public Class dbCalculoIptu

    ''' <summary>
    ''' Returns vlr_expediente from tb_vencimento for the exercicio and cod_sistema, or 0 when the
    ''' value is NULL, no row matches or the query fails. If several rows match, only the first one
    ''' returned is used.
    ''' </summary>
    Public Function BuscaExpediente(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim vExpediente As Decimal = 0.0

        Try
            Dim objDataSet As New DataSet
            Dim objAdapter As New SqlClient.SqlDataAdapter("Select vlr_expediente from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)

            objAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            objAdapter.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            objAdapter.Fill(objDataSet)

            With objDataSet.Tables(0)
                Dim objRow As DataRow

                ' Rows(0) throws when nothing matched, and the Catch below turns that into 0.
                objRow = objDataSet.Tables(0).Rows(0)

                If Not IsDBNull(objRow("vlr_expediente")) Then
                    vExpediente = objRow("vlr_expediente")
                End If

            End With

            Return vExpediente

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Sums the edificacao column over all active rows whose inscricao shares a prefix with the
    ''' given one. A row counts as active when inativo is NULL or anything but 'S'.
    ''' </summary>
    Public Function VerificaFracao(ByVal exercicio As Integer, ByVal inscricao As String)
        Dim vAreaTotal As Decimal = 0.0
        Try
            Dim wsql As String = ""

            ' The prefix length depends on the input. An 18-character inscricao is compared on its
            ' first 14 characters, and any other length on its first 11. A 15-character value, for
            ' example, matches on 11.
            If Len(inscricao) = 18 Then
                wsql = "Select sum(edificacao) from tb_cadastro_iptu where exercicio = @exercicio and substring(inscricao,1,14)=@inscricao and (inativo <> 'S' or inativo is null)"
            Else
                wsql = "Select sum(edificacao) from tb_cadastro_iptu where exercicio = @exercicio and substring(inscricao,1,11)=@inscricao and (inativo <> 'S' or inativo is null)"
            End If

            Dim objDataSet As New DataSet
            Dim objAdapter As New SqlClient.SqlDataAdapter(wsql, conn)

            ' The SUM over tb_cadastro_iptu gets a 120-second timeout rather than the default.
            objAdapter.SelectCommand.CommandTimeout = 120

            objAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If Len(inscricao) = 18 Then
                objAdapter.SelectCommand.Parameters.Add("@inscricao", SqlDbType.VarChar).Value = Mid(inscricao, 1, 14)
            Else
                objAdapter.SelectCommand.Parameters.Add("@inscricao", SqlDbType.VarChar).Value = Mid(inscricao, 1, 11)
            End If

            objAdapter.Fill(objDataSet)

            With objDataSet.Tables(0)
                Dim objRow As DataRow
                objRow = objDataSet.Tables(0).Rows(0)

                ' This test is on the literal 0, not on the row, so the assignment always runs.
                ' When no active row matches, SUM yields NULL, the conversion to Decimal throws,
                ' and the Catch returns 0.
                If Not IsDBNull(0) Then
                    vAreaTotal = objRow(0)
                End If

            End With

            Return vAreaTotal

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Looks up the subponto chosen for one ponto of a cadastro and returns the first character of
    ''' its description. It returns "" when the description is NULL and "N" when no row exists or
    ''' the query fails.
    ''' </summary>
    Public Function VerificaPonto(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal ponto As Integer)
        Try
            Dim strFracao As String = ""
            Dim objDataSet As New DataSet
            ' DISTINCT and GROUP BY over the same columns give one row per subponto and
            ' description. Only the first row is read below, so with several subpontos the result
            ' depends on the order SQL Server returns them in.
            Dim objAdapter As New SqlClient.SqlDataAdapter("SELECT DISTINCT dbo.tb_cadastro_iptu_pontos.exercicio,dbo.tb_cadastro_iptu_pontos.cadastro,dbo.tb_cadastro_iptu_pontos.ponto,dbo.tb_cadastro_iptu_pontos.subponto,dbo.tb_subpontos_iptu.descricao FROM dbo.tb_cadastro_iptu_pontos INNER JOIN dbo.tb_subpontos_iptu ON dbo.tb_cadastro_iptu_pontos.ponto = dbo.tb_subpontos_iptu.codigo_ponto AND dbo.tb_cadastro_iptu_pontos.subponto = dbo.tb_subpontos_iptu.codigo_subponto WHERE dbo.tb_cadastro_iptu_pontos.exercicio = @exercicio AND dbo.tb_cadastro_iptu_pontos.ponto = @ponto AND dbo.tb_cadastro_iptu_pontos.cadastro = @cadastro group BY dbo.tb_cadastro_iptu_pontos.exercicio, dbo.tb_cadastro_iptu_pontos.cadastro, dbo.tb_cadastro_iptu_pontos.ponto, dbo.tb_cadastro_iptu_pontos.subponto, dbo.tb_subpontos_iptu.descricao", conn)

            objAdapter.SelectCommand.CommandTimeout = 120

            objAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            ' cadastro arrives as a Double and is sent as BigInt, so it must hold a whole number
            ' within the Int64 range.
            objAdapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            objAdapter.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            objAdapter.Fill(objDataSet)

            With objDataSet.Tables(0)
                Dim objRow As DataRow
                objRow = objDataSet.Tables(0).Rows(0)

                If Not IsDBNull(objRow("descricao")) Then
                    strFracao = Mid(objRow("descricao"), 1, 1)
                End If

            End With

            Return strFracao

        Catch ex As Exception

            ' Callers cannot tell "no row" from a description that really starts with "N".
            Return "N"

        End Try
    End Function

    ''' <summary>
    ''' Returns the referencia of the latest month (highest mes) in tb_ufm for the exercicio, or 0
    ''' if there is none, it is NULL or the query fails.
    ''' </summary>
    Public Function BuscaIndiceMunicipio(ByVal exercicio As Integer)
        Dim vUfm As Decimal = 0.0

        Try
            Dim objDataSet As New DataSet
            Dim objAdapter As New SqlClient.SqlDataAdapter("Select top 1 referencia from tb_ufm where exercicio = @exercicio order by mes desc", conn)

            objAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            objAdapter.Fill(objDataSet)

            With objDataSet.Tables(0)
                Dim objRow As DataRow

                objRow = objDataSet.Tables(0).Rows(0)

                If Not IsDBNull(objRow("referencia")) Then
                    vUfm = objRow("referencia")
                End If

            End With

            Return vUfm

        Catch ex As Exception

            Return 0

        End Try
    End Function

    ''' <summary>
    ''' Returns the observacao text of the exemption type with the given codigo and codigo_sistema.
    ''' An empty string means the column is NULL.
    ''' </summary>
    Public Function BuscaIsencao(ByVal codigo_isencao As Integer, ByVal cod_sistema As Integer)
        Dim vIsencaoIptu As String = ""

        Try
            Dim objDataSet As New DataSet
            Dim objAdapter As New SqlClient.SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@cod_sistema", conn)

            objAdapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo_isencao
            objAdapter.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            objAdapter.Fill(objDataSet)

            With objDataSet.Tables(0)
                Dim objRow As DataRow

                objRow = objDataSet.Tables(0).Rows(0)

                If Not IsDBNull(objRow("observacao")) Then
                    vIsencaoIptu = objRow("observacao")
                End If

            End With

            Return vIsencaoIptu

        Catch ex As Exception

            ' On any failure, including no matching row, the Object returned is the Integer 0 and
            ' not a String, so callers comparing against text see "0" after conversion.
            Return 0

        End Try
    End Function

    ''' <summary>
    ''' Inserts one new tb_calculo_iptu row for a cadastro and tributo with no check for an existing
    ''' row, so calling it twice stores two rows. usuario comes from WkCodUsuario and data is the
    ''' local time at the moment of the call.
    ''' </summary>
    Public Sub Gravar(exercicio As Integer, cadastro As Double, inscricao As String, tributo As Integer, base As Decimal, valor As Decimal, valor_venal As Decimal, valor_referencia As Decimal, valor_calculado As Decimal, cod_isencao As Integer)
        Dim con As New SqlConnection(StringConexao)
        Dim cmd As New SqlCommand("", con)

        cmd.CommandText = "INSERT INTO tb_calculo_iptu(exercicio,cadastro,inscricao,tributo,base,valor,valor_venal,usuario,data, valor_referencia,valor_calculado,cod_isencao) VALUES (@exercicio,@cadastro,@inscricao,@tributo,@base,@valor,@valor_venal,@usuario,@data, @valor_referencia,@valor_calculado,@cod_isencao)"

        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@inscricao", SqlDbType.VarChar, 50).Value = inscricao
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@base", SqlDbType.Decimal).Value = base
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now()
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@valor_referencia", SqlDbType.Decimal).Value = valor_referencia
        cmd.Parameters.Add("@valor_calculado", SqlDbType.Decimal).Value = valor_calculado
        cmd.Parameters.Add("@cod_isencao", SqlDbType.Int).Value = cod_isencao
        ' Open sits outside the Try, so a failed Open propagates with nothing to close. Once open,
        ' the Finally closes the connection even if the INSERT throws, and the exception still
        ' reaches the caller.
        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Accumulates calculated values per inscricao under the principal cadastro, so several units
    ''' can add up into one row per tributo. The row is keyed by CadPrincipal, not by each unit's
    ''' own cadastro.
    ''' </summary>
    Public Sub GravarIncricao(exercicio As Integer, inscricao As String, tributo As Integer, base As Decimal, valor As Decimal, valor_venal As Decimal, CadPrincipal As Double, valor_referencia As Decimal, valor_calculado As Decimal, cod_isencao As Integer)
        Dim existeTributoInscricao As Integer = 0
        ' A result of 1 means a row for this exercicio, CadPrincipal, inscricao and tributo
        ' already exists. Any other value leads to an insert.
        existeTributoInscricao = VerificaInscricaoTributo(exercicio, CadPrincipal, inscricao, tributo)
        Dim con As New SqlConnection(StringConexao)
        Dim cmd As New SqlCommand("", con)

        If existeTributoInscricao = 1 Then
            ' Adds to the stored totals instead of replacing them. With base 500 stored and base
            ' 300 passed, the row ends with 800. cod_isencao, usuario and data keep the values
            ' from the first insert, and in SQL a NULL column plus a value stays NULL.
            cmd.CommandText = "update tb_calculo_iptu set base=base + @base,valor = valor + @valor,valor_venal = valor_venal + @valor_venal, valor_referencia = valor_referencia + @valor_referencia,valor_calculado = valor_calculado + @valor_calculado where exercicio = @exercicio and cadastro=@cadastro and inscricao=@inscricao and tributo=@tributo"

            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CadPrincipal
            cmd.Parameters.Add("@inscricao", SqlDbType.VarChar, 50).Value = inscricao
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            cmd.Parameters.Add("@base", SqlDbType.Decimal).Value = base
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
            cmd.Parameters.Add("@valor_referencia", SqlDbType.Decimal).Value = valor_referencia
            cmd.Parameters.Add("@valor_calculado", SqlDbType.Decimal).Value = valor_calculado

        Else
            ' The first call for a key creates the row, with the same columns as Gravar, and later
            ' calls reach the UPDATE branch above.
            cmd.CommandText = "INSERT INTO tb_calculo_iptu(exercicio,cadastro,inscricao,tributo,base,valor,valor_venal,usuario,data, valor_referencia,valor_calculado,cod_isencao) VALUES (@exercicio,@cadastro,@inscricao,@tributo,@base,@valor,@valor_venal,@usuario,@data, @valor_referencia,@valor_calculado,@cod_isencao)"

            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CadPrincipal
            cmd.Parameters.Add("@inscricao", SqlDbType.VarChar, 50).Value = inscricao
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            cmd.Parameters.Add("@base", SqlDbType.Decimal).Value = base
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now()
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@valor_referencia", SqlDbType.Decimal).Value = valor_referencia
            cmd.Parameters.Add("@valor_calculado", SqlDbType.Decimal).Value = valor_calculado
            cmd.Parameters.Add("@cod_isencao", SqlDbType.Int).Value = cod_isencao
        End If

        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites valor_venal_territorial for every tb_cadastro_iptu row of the exercicio and
    ''' cadastro.
    ''' </summary>
    Public Sub GravarVenalTerritorial(exercicio As Integer, cadastro As Double, valor_venal As Decimal)
        Dim con As New SqlConnection(StringConexao)
        Dim cmd As New SqlCommand("", con)

        cmd.CommandText = "update tb_cadastro_iptu set valor_venal_territorial = @valor_venal where exercicio=@exercicio and cadastro=@cadastro"

        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Unlike GravarVenalTerritorial, this adds valor_venal to the current value in every row of
    ''' the exercicio with this exact inscricao. Running it twice for the same data doubles the
    ''' addition, and rows where the column is NULL stay NULL.
    ''' </summary>
    Public Sub GravarVenalTerritorialInscricao(exercicio As Integer, inscricao As String, valor_venal As Decimal)
        Dim con As New SqlConnection(StringConexao)
        Dim cmd As New SqlCommand("", con)

        cmd.CommandText = "update tb_cadastro_iptu set valor_venal_territorial =valor_venal_territorial + @valor_venal where exercicio=@exercicio and inscricao=@inscricao"

        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@inscricao", SqlDbType.VarChar).Value = inscricao
        cmd.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites valor_venal_predial for the exercicio and cadastro, the building counterpart of
    ''' GravarVenalTerritorial.
    ''' </summary>
    Public Sub GravarVenalPredial(exercicio As Integer, cadastro As Double, valor_venal As Decimal)
        Dim con As New SqlConnection(StringConexao)
        Dim cmd As New SqlCommand("", con)

        cmd.CommandText = "update tb_cadastro_iptu set valor_venal_predial = @valor_venal where exercicio=@exercicio and cadastro=@cadastro"

        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal

        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds valor_venal to valor_venal_predial for all rows with the exact inscricao, so repeated
    ''' calls accumulate. NULL columns stay NULL under SQL arithmetic.
    ''' </summary>
    Public Sub GravarVenalPredialInscricao(exercicio As Integer, inscricao As String, valor_venal As Decimal)
        Dim con As New SqlConnection(StringConexao)
        Dim cmd As New SqlCommand("", con)

        cmd.CommandText = "update tb_cadastro_iptu set valor_venal_predial = valor_venal_predial + @valor_venal where exercicio=@exercicio and inscricao=@inscricao"

        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@inscricao", SqlDbType.VarChar).Value = inscricao
        cmd.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal

        con.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the valor_predial of a construction type for the exercicio and optionally scales it
    ''' by WUfmCalc. On any failure it records an inconsistency through objGeral and returns 0.
    ''' </summary>
    Public Function BuscaTipoConstrucao(cadastro As Double, exercicio As Integer, codigo As Integer, pontos As String, ufm As String)
        Dim ValorPredial As Decimal = 0

        Dim strSql As String = ""

        strSql = "Select valor_predial from tb_tipoconstrucao_iptu where exercicio = @exercicio and codigo=@codigo"

        ' An empty pontos string leaves out the ponto filter, so the first row of any ponto for
        ' that codigo is used.
        If pontos <> "" Then
            strSql &= " and ponto=@ponto"
        End If

        Try
            Dim objDataSet As New DataSet
            Dim objAdapter As New SqlClient.SqlDataAdapter(strSql, conn)

            objAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            objAdapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

            If pontos <> "" Then
                ' pontos is a String bound to an Int parameter. A non-numeric value fails when the
                ' command runs and ends up in the Catch below as "not found".
                objAdapter.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = pontos
            End If

            objAdapter.Fill(objDataSet)

            With objDataSet.Tables(0)
                Dim objRow As DataRow
                objRow = objDataSet.Tables(0).Rows(0)

                If Not IsDBNull(objRow("valor_predial")) Then
                    ValorPredial = objRow("valor_predial")
                End If

                ' With ufm "S", the stored value is taken as a count of units and multiplied by
                ' WUfmCalc. For example, 120 with WUfmCalc 3.5 gives 420. Any other flag returns
                ' the stored value unchanged.
                If ufm = "S" Then
                    ValorPredial = ValorPredial * WUfmCalc
                End If

            End With

            Return ValorPredial

        Catch ex As Exception

            ' The inconsistency is logged with type 2 and this message for every error in the Try,
            ' not only for a missing row.
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Exercicio: " & exercicio & " Tipo Construção: " & codigo & " Pontos: " & pontos & " não encontrado para o Exercício!")
            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Adjusts the building value VVP with the 'P' type points recorded for the cadastro whose
    ''' subponto matches tipo_construcao. Rows whose calculo is NULL are excluded by the query.
    ''' </summary>
    Public Function CalculaPontosFator(exercicio As Integer, Cadastro As Double, tipo_construcao As Integer, VVP As Decimal)
        Dim sSql As String = ""
        Dim percFator As Decimal = 0.0
        Dim ponto_atual As Integer = 0

        sSql = "SELECT dbo.tb_cadastro_iptu_pontos.exercicio, dbo.tb_cadastro_iptu_pontos.cadastro,tb_cadastro_iptu_pontos.ponto, dbo.tb_pontos_iptu.tipo, dbo.tb_pontos_iptu.calculo, dbo.tb_subpontos_iptu.tipo_construcao, dbo.tb_subpontos_iptu.peso FROM dbo.tb_cadastro_iptu_pontos INNER JOIN dbo.tb_pontos_iptu ON dbo.tb_cadastro_iptu_pontos.ponto = dbo.tb_pontos_iptu.codigo INNER JOIN dbo.tb_subpontos_iptu ON dbo.tb_pontos_iptu.codigo = dbo.tb_subpontos_iptu.codigo_ponto AND dbo.tb_cadastro_iptu_pontos.subponto = dbo.tb_subpontos_iptu.codigo_subponto where dbo.tb_cadastro_iptu_pontos.exercicio = @exercicio and dbo.tb_cadastro_iptu_pontos.cadastro = @cadastro and dbo.tb_pontos_iptu.tipo ='P' and dbo.tb_subpontos_iptu.tipo_construcao = @tipo_construcao and not dbo.tb_pontos_iptu.calculo is null order by tb_cadastro_iptu_pontos.ponto"

        Try
            Dim objDataSet As New DataSet
            Dim objAdapter As New SqlClient.SqlDataAdapter(sSql, conn)

            objAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            objAdapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            objAdapter.SelectCommand.Parameters.Add("@tipo_construcao", SqlDbType.Int).Value = tipo_construcao
            objAdapter.Fill(objDataSet)

            ' Each "F - Multiplica Fator" row multiplies VVP at once. "P - Pontos Correcao" rows
            ' only build up percFator, which is applied after the loop, so factors and percentages
            ' do not depend on each other's order.
            For Each objRow As DataRow In objDataSet.Tables(0).Rows
                If objRow("calculo") = "F - Multiplica Fator" Then
                    VVP = VVP * objRow("peso")
                End If
                If objRow("calculo") = "P - Pontos Correcao" Then
                    ' The query orders rows by ponto, so this counts only the first P row of each
                    ' ponto. ponto_atual starts at 0, so a first row with ponto 0 is skipped. For
                    ' example, rows (3, 40), (3, 20) and (5, 50) give 0.40 + 0.50 = 0.90.
                    If objRow("ponto") <> ponto_atual Then
                        percFator = percFator + (objRow("peso") / 100)
                    End If
                    ponto_atual = objRow("ponto")
                End If
            Next

            ' percFator replaces VVP by a fraction of it rather than adding to it. With VVP 1100
            ' after a 1.1 factor and percFator 0.90, the result is 990. With no P rows, VVP is
            ' left as the factors made it.
            If percFator > 0 Then
                VVP = VVP * percFator
            End If

            Return VVP

        Catch ex As Exception

            ' Throw without an argument passes the original exception and stack trace on, so
            ' callers must handle database errors here, unlike the other lookups.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Land counterpart of CalculaPontosFator, using 'T' type points. Results are rounded to 2
    ''' decimals at each step, and any error returns 0.
    ''' </summary>
    Public Function CalculaPontosFatorTerreno(exercicio As Integer, Cadastro As Double, tipo_construcao As Integer, VVP As Decimal, m_terreno As Decimal)
        Dim Fator As Decimal = 0
        Dim sSql As String = ""
        Dim percFator As Decimal = 0.0

        sSql = "SELECT dbo.tb_cadastro_iptu_pontos.exercicio, dbo.tb_cadastro_iptu_pontos.cadastro, dbo.tb_pontos_iptu.tipo, dbo.tb_pontos_iptu.calculo, dbo.tb_subpontos_iptu.tipo_construcao, dbo.tb_subpontos_iptu.peso FROM dbo.tb_cadastro_iptu_pontos INNER JOIN dbo.tb_pontos_iptu ON dbo.tb_cadastro_iptu_pontos.ponto = dbo.tb_pontos_iptu.codigo INNER JOIN dbo.tb_subpontos_iptu ON dbo.tb_pontos_iptu.codigo = dbo.tb_subpontos_iptu.codigo_ponto AND dbo.tb_cadastro_iptu_pontos.subponto = dbo.tb_subpontos_iptu.codigo_subponto where dbo.tb_cadastro_iptu_pontos.exercicio = @exercicio and dbo.tb_cadastro_iptu_pontos.cadastro = @cadastro and dbo.tb_pontos_iptu.tipo ='T' and dbo.tb_subpontos_iptu.tipo_construcao = @tipo_construcao and not dbo.tb_pontos_iptu.calculo is null"

        Try

            Dim objDataSet As New DataSet
            Dim objAdapter As New SqlClient.SqlDataAdapter(sSql, conn)

            objAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            objAdapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            objAdapter.SelectCommand.Parameters.Add("@tipo_construcao", SqlDbType.Int).Value = tipo_construcao
            objAdapter.Fill(objDataSet)

            For Each objRow As DataRow In objDataSet.Tables(0).Rows

                If objRow("calculo") = "F - Multiplica Fator" Then

                    Fator = objRow("peso")

                    ' For WkCodFirma 201 only, a factor above 1 is reduced by land area m_terreno.
                    ' Areas up to 999 and above 99999.99 keep the full factor.
                    If WkCodFirma = 201 Then
                        'ESTE FATOR EXISTE APENAS PARA ESTE MUNICÍPIO E DEVE SEGUIR O CÁLCULO ABAIXO, QUANDO SE TRATAR DE TERRENO
                        If m_terreno >= 999.01 And m_terreno <= 2000 And Fator > 1 Then
                            ' The checks run in sequence on the already reduced Fator. At shared
                            ' bounds such as 2000, a factor still above 1 after 95% also gets 85%:
                            ' 1.2 becomes 1.14 and then 0.969. At 1500, only this step applies, so
                            ' 1.2 becomes 1.14.
                            Fator = (Fator * 95) / 100
                        End If
                        If m_terreno >= 1999.01 And m_terreno <= 5000 And Fator > 1 Then
                            Fator = (Fator * 85) / 100
                        End If
                        If m_terreno >= 4999.01 And m_terreno <= 10000 And Fator > 1 Then
                            Fator = (Fator * 75) / 100
                        End If
                        If m_terreno >= 9999.01 And m_terreno <= 30000 And Fator > 1 Then
                            Fator = (Fator * 60) / 100
                        End If
                        If m_terreno >= 29999.01 And m_terreno <= 99999.99 And Fator > 1 Then
                            Fator = (Fator * 10) / 100
                        End If
                    End If

                    ' Rounded to cents after each factor. For example, VVP 10000 with Fator 1.14
                    ' gives 11400.00.
                    VVP = Math.Round(VVP * Fator, 2)
                End If
                If objRow("calculo") = "P - Pontos Correcao" Then
                    ' This query has no ORDER BY and no ponto check, so every P row is added,
                    ' including several subpontos of the same ponto.
                    percFator = percFator + (objRow("peso") / 100)
                End If
            Next

            If percFator > 0 Then
                VVP = Math.Round(VVP * percFator, 2)
            End If

            Return VVP

        Catch ex As Exception

            ' Returning 0 on error makes a failed lookup look like a land value of zero to the
            ' caller.
            Return 0

        End Try

    End Function

End Class
