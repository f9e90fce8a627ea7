Partial Public Class dbCalculoIptu
    
    ''' <summary>
    ''' Reads the flat processing fee for a tax year and system from tb_vencimento; it has no As
    ''' clause, so the Decimal comes back boxed as Object, and a missing row or a NULL fee
    ''' yields 0, while a database error reaches the caller.
    ''' </summary>
    Public Function BuscaExpediente(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim valor As Decimal = 0
        Try
            Dim ds As System.Data.DataSet : Dim da As System.Data.SqlClient.SqlDataAdapter = Nothing : Dim dr As DataRow
            ds = New DataSet()
            ' Queries go through the shared conn; the adapter's Fill opens and closes it when it
            ' is closed, so these lookups need no Open/Close of their own.
            da = New SqlClient.SqlDataAdapter("Select vlr_expediente from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds)
            ' With no matching row, Rows(0) throws and the Catch turns that into 0, so the caller
            ' cannot tell "no fee configured" from "fee is zero".
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("vlr_expediente")) Then
                valor = dr.Item("vlr_expediente")
            End If
            BuscaExpediente = valor
        Catch ex As IndexOutOfRangeException
            BuscaExpediente = 0
        End Try
    End Function

    ''' <summary>
    ''' Sums the edificacao column of every active registration in the year whose inscricao shares
    ''' the same leading block as the given one, giving the combined built value of all units in
    ''' that group; any exception returns 0.
    ''' </summary>
    Public Function VerificaFracao(ByVal exercicio As Integer, ByVal inscricao As String)
        Dim valor As Decimal = 0
        Try
            Dim sSQL As String = ""
            ' An 18-character inscricao is grouped by its first 14 characters, any other length by
            ' its first 11; for example, a 16-character inscricao compares only its first 11.
            If Len(inscricao) = 18 Then
                ' The "or inativo is null" branch is needed because in SQL NULL <> 'S' is not
                ' true, so rows never marked would otherwise be left out of the sum.
                sSQL = "Select sum(edificacao) from tb_cadastro_iptu where exercicio = @exercicio and substring(inscricao,1,14)=@inscricao and (inativo <> 'S' or inativo is null)"
            Else
                sSQL = "Select sum(edificacao) from tb_cadastro_iptu where exercicio = @exercicio and substring(inscricao,1,11)=@inscricao and (inativo <> 'S' or inativo is null)"
            End If
            Dim ds As System.Data.DataSet : Dim da As System.Data.SqlClient.SqlDataAdapter = Nothing : Dim dr As DataRow
            ds = New DataSet()
            da = New SqlClient.SqlDataAdapter(sSQL, conn)
            da.SelectCommand.CommandTimeout = 120
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If Len(inscricao) = 18 Then
                ' Mid is 1-based like SQL substring, so the parameter is exactly the prefix the
                ' WHERE clause extracts from each stored inscricao.
                da.SelectCommand.Parameters.Add("@inscricao", SqlDbType.VarChar).Value = Mid(inscricao, 1, 14)
            Else
                da.SelectCommand.Parameters.Add("@inscricao", SqlDbType.VarChar).Value = Mid(inscricao, 1, 11)
            End If
            da.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(0) Then
                valor = dr.Item(0)
            End If
            VerificaFracao = valor
        Catch ex As Exception
            VerificaFracao = 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the first character of the description of the sub-point that a property has for a
    ''' given point in a year; "N" when the property has no such point or the query fails, and ""
    ''' when the description is NULL.
    ''' </summary>
    Public Function VerificaPonto(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal ponto As Integer)
        Dim valor As String = ""

        Try
            Dim ds As System.Data.DataSet : Dim da As System.Data.SqlClient.SqlDataAdapter = Nothing : Dim dr As DataRow
            ds = New DataSet()
            ' The join on both ponto and subponto ties each property's chosen sub-point to its
            ' catalogue description.
            da = New SqlClient.SqlDataAdapter("SELECT DISTINCT dbo.tb_cadastro_iptu_pontos.exercicio,dbo.tb_cadastro_iptu_pontos.cadastro,dbo.tb_cadastro_iptu_pontos.ponto,dbo.tb_cadastro_iptu_pontos.subponto,dbo.tb_subpontos_iptu.descricao " & _
"FROM dbo.tb_cadastro_iptu_pontos INNER JOIN dbo.tb_subpontos_iptu ON dbo.tb_cadastro_iptu_pontos.ponto = dbo.tb_subpontos_iptu.codigo_ponto AND " & _
"dbo.tb_cadastro_iptu_pontos.subponto = dbo.tb_subpontos_iptu.codigo_subponto " & _
"WHERE dbo.tb_cadastro_iptu_pontos.exercicio = @exercicio AND dbo.tb_cadastro_iptu_pontos.ponto = @ponto AND dbo.tb_cadastro_iptu_pontos.cadastro = @cadastro " & _
"group BY dbo.tb_cadastro_iptu_pontos.exercicio, dbo.tb_cadastro_iptu_pontos.cadastro, dbo.tb_cadastro_iptu_pontos.ponto, dbo.tb_cadastro_iptu_pontos.subponto, dbo.tb_subpontos_iptu.descricao", conn)
            da.SelectCommand.CommandTimeout = 120
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            da.Fill(ds)
            ' Only the first returned row is read; if a property had several sub-points for the
            ' same point, the others are ignored.
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("descricao")) Then
                ' Only the first character is kept, for example a description "ABC" yields "A", so
                ' callers compare against single-letter codes.
                valor = Mid(dr.Item("descricao"), 1, 1)
            End If
            VerificaPonto = valor
        Catch ex As Exception
            VerificaPonto = "N"
        End Try

    End Function

    ''' <summary>
    ''' Returns the municipal index reference for a year, taken from its latest month; 0 when the
    ''' year has no rows, while a database error reaches the caller.
    ''' </summary>
    Public Function BuscaIndiceMunicipio(ByVal exercicio As Integer)
        Dim valor As Decimal = 0
        Try
            Dim ds As System.Data.DataSet : Dim da As System.Data.SqlClient.SqlDataAdapter = Nothing : Dim dr As DataRow
            ds = New DataSet()
            ' Ordering by mes descending and taking the top row picks the most recent month, for
            ' example with rows for months 3 and 11 it returns month 11's referencia.
            da = New SqlClient.SqlDataAdapter("Select top 1 referencia from tb_ufm where exercicio = @exercicio order by mes desc", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("referencia")) Then
                valor = dr.Item("referencia")
            End If
            BuscaIndiceMunicipio = valor
        Catch ex As IndexOutOfRangeException
            BuscaIndiceMunicipio = 0
        End Try
    End Function

    ''' <summary>
    ''' Looks up the observacao text of an exemption code within a system, returning "" when that
    ''' text is NULL.
    ''' </summary>
    Public Function BuscaIsencao(ByVal codigo_isencao As Integer, ByVal cod_sistema As Integer)
        Dim valor As String = "" : BuscaIsencao = ""
        Try
            Dim ds As System.Data.DataSet : Dim da As System.Data.SqlClient.SqlDataAdapter = Nothing : Dim dr As DataRow
            ds = New DataSet()
            ' Only observacao is read from the selected columns.
            da = New SqlClient.SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@cod_sistema", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo_isencao
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("observacao")) Then
                valor = dr.Item("observacao")
            End If
            BuscaIsencao = valor
        Catch ex As Exception
            BuscaIsencao = ""
        End Try
    End Function

    ''' <summary>
    ''' Inserts one calculated-tax row for a property, tribute and year with no check for an
    ''' existing row, so calling it twice for the same keys writes two rows.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal inscricao As String, ByVal tributo As Integer, ByVal base As Decimal, ByVal valor As Decimal, ByVal valor_venal As Decimal, ByVal valor_referencia As Decimal, ByVal valor_calculado As Decimal, ByVal cod_isencao As Integer)
        ' Writes use their own connection built from StringConexao rather than the shared conn;
        ' exceptions are not caught here and reach the caller.
        Dim connection As New SqlClient.SqlConnection(StringConexao)
        Dim command As New SqlClient.SqlCommand("", connection)
        command.CommandText = "INSERT INTO tb_calculo_iptu(exercicio,cadastro,inscricao,tributo,base,valor,valor_venal,usuario,data, valor_referencia,valor_calculado,cod_isencao) VALUES (@exercicio,@cadastro,@inscricao,@tributo,@base,@valor,@valor_venal,@usuario,@data, @valor_referencia,@valor_calculado,@cod_isencao)"
        command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        command.Parameters.Add("@inscricao", SqlDbType.VarChar, 50).Value = inscricao
        command.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        command.Parameters.Add("@base", SqlDbType.Decimal).Value = base
        command.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        command.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
        ' The row is stamped with the current time and the logged-in user code WkCodUsuario, not
        ' with values supplied by the caller.
        command.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        command.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

        'Atualização 15/10/2020
        command.Parameters.Add("@valor_referencia", SqlDbType.Decimal).Value = valor_referencia
        command.Parameters.Add("@valor_calculado", SqlDbType.Decimal).Value = valor_calculado
        command.Parameters.Add("@cod_isencao", SqlDbType.Int).Value = cod_isencao

        ' The parameters are matched by name, so the order of the Add calls does not have to
        ' follow the column list in the INSERT.
        Try
            connection.Open()
            command.ExecuteNonQuery()
        Finally
            command.Dispose()
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Accumulates a calculation row keyed by CadPrincipal rather than by each unit's own
    ''' registration, so several calls with the same exercicio, CadPrincipal, inscricao and tributo
    ''' build up a single total row.
    ''' </summary>
    Public Sub GravarIncricao(ByVal exercicio As Integer, ByVal inscricao As String, ByVal tributo As Integer, ByVal base As Decimal, ByVal valor As Decimal, ByVal valor_venal As Decimal, ByVal CadPrincipal As Double, ByVal valor_referencia As Decimal, ByVal valor_calculado As Decimal, ByVal cod_isencao As Integer)
        Dim existe As Integer = 0
        ' A result of 1 means the row is treated as existing and is updated; any other value leads
        ' to an insert.
        existe = VerificaInscricaoTributo(exercicio, CadPrincipal, inscricao, tributo)
        Dim connection As New SqlClient.SqlConnection(StringConexao)
        Dim command As New SqlClient.SqlCommand("", connection)
        ' In the update branch the amounts are added to what is stored, for example a stored valor
        ' of 100 and a call with 50 leave 150.
        If existe = 1 Then
            ' The update never changes usuario, data or cod_isencao, so those keep the values from
            ' the call that first inserted the row.
            command.CommandText = "update tb_calculo_iptu set base=base + @base,valor = valor + @valor,valor_venal = valor_venal + @valor_venal, valor_referencia = valor_referencia + @valor_referencia,valor_calculado = valor_calculado + @valor_calculado where exercicio = @exercicio and cadastro=@cadastro and inscricao=@inscricao and tributo=@tributo"
            command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CadPrincipal
            command.Parameters.Add("@inscricao", SqlDbType.VarChar, 50).Value = inscricao
            command.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            command.Parameters.Add("@base", SqlDbType.Decimal).Value = base
            command.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            command.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal

            'Atualização 15/10/2020
            command.Parameters.Add("@valor_referencia", SqlDbType.Decimal).Value = valor_referencia
            command.Parameters.Add("@valor_calculado", SqlDbType.Decimal).Value = valor_calculado

        Else
            ' Same insert as Gravar, except that the cadastro column receives CadPrincipal.
            command.CommandText = "INSERT INTO tb_calculo_iptu(exercicio,cadastro,inscricao,tributo,base,valor,valor_venal,usuario,data, valor_referencia,valor_calculado,cod_isencao) VALUES (@exercicio,@cadastro,@inscricao,@tributo,@base,@valor,@valor_venal,@usuario,@data, @valor_referencia,@valor_calculado,@cod_isencao)"
            command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CadPrincipal
            command.Parameters.Add("@inscricao", SqlDbType.VarChar, 50).Value = inscricao
            command.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            command.Parameters.Add("@base", SqlDbType.Decimal).Value = base
            command.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            command.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
            command.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            command.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            'Atualização 15/10/2020
            command.Parameters.Add("@valor_referencia", SqlDbType.Decimal).Value = valor_referencia
            command.Parameters.Add("@valor_calculado", SqlDbType.Decimal).Value = valor_calculado
            command.Parameters.Add("@cod_isencao", SqlDbType.Int).Value = cod_isencao

        End If
        Try
            connection.Open()
            command.ExecuteNonQuery()
        Finally
            command.Dispose()
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the land assessed value of a single registration for the year, so repeated calls
    ''' keep only the last value.
    ''' </summary>
    Public Sub GravarVenalTerritorial(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal valor_venal As Decimal)
        Dim connection As New SqlClient.SqlConnection(StringConexao)
        Dim command As New SqlClient.SqlCommand("", connection)
        command.CommandText = "update tb_cadastro_iptu set valor_venal_territorial = @valor_venal where exercicio=@exercicio and cadastro=@cadastro"
        command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        command.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
        Try
            connection.Open()
            command.ExecuteNonQuery()
        Finally
            command.Dispose()
            connection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Adds to, rather than replaces, the land assessed value of every registration in the year
    ''' with this inscricao; for example calls with 1000 and then 500 raise it by 1500.
    ''' </summary>
    Public Sub GravarVenalTerritorialInscricao(ByVal exercicio As Integer, ByVal inscricao As String, ByVal valor_venal As Decimal)
        Dim connection As New SqlClient.SqlConnection(StringConexao)
        Dim command As New SqlClient.SqlCommand("", connection)
        ' Because the value is added, running a calculation twice for the same year without
        ' resetting the column first doubles the amount.
        command.CommandText = "update tb_cadastro_iptu set valor_venal_territorial =valor_venal_territorial + @valor_venal where exercicio=@exercicio and inscricao=@inscricao"
        command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        command.Parameters.Add("@inscricao", SqlDbType.VarChar).Value = inscricao
        command.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
        Try
            connection.Open()
            command.ExecuteNonQuery()
        Finally
            command.Dispose()
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the building assessed value of one registration for the year; the counterpart of
    ''' GravarVenalTerritorial.
    ''' </summary>
    Public Sub GravarVenalPredial(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal valor_venal As Decimal)
        Dim connection As New SqlClient.SqlConnection(StringConexao)
        Dim command As New SqlClient.SqlCommand("", connection)
        command.CommandText = "update tb_cadastro_iptu set valor_venal_predial = @valor_venal where exercicio=@exercicio and cadastro=@cadastro"
        command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        command.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
        Try
            connection.Open()
            command.ExecuteNonQuery()
        Finally
            command.Dispose()
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds the amount to the building assessed value of every registration in the year with this
    ''' inscricao, so it accumulates across calls like GravarVenalTerritorialInscricao.
    ''' </summary>
    Public Sub GravarVenalPredialInscricao(ByVal exercicio As Integer, ByVal inscricao As String, ByVal valor_venal As Decimal)
        Dim connection As New SqlClient.SqlConnection(StringConexao)
        Dim command As New SqlClient.SqlCommand("", connection)
        ' The column is incremented, not set, so the stored total depends on how many times this
        ' is called.
        command.CommandText = "update tb_cadastro_iptu set valor_venal_predial = valor_venal_predial + @valor_venal where exercicio=@exercicio and inscricao=@inscricao"
        command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        command.Parameters.Add("@inscricao", SqlDbType.VarChar).Value = inscricao
        command.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
        Try
            connection.Open()
            command.ExecuteNonQuery()
        Finally
            command.Dispose()
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the building value for a construction type and year, optionally narrowed to a
    ''' point, and scales it by WUfmCalc when ufm is "S"; on any failure it logs an inconsistency
    ''' and returns 0.
    ''' </summary>
    Public Function BuscaTipoConstrucao(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal pontos As String, ByVal ufm As String)
        Dim valor As Decimal = 0
        Dim sSql As String = ""
        sSql = "Select valor_predial from tb_tipoconstrucao_iptu where exercicio = @exercicio and codigo=@codigo"
        ' The ponto filter is added only when pontos is non-empty, and the matching parameter is
        ' added under the same test so the SQL and parameter list always agree.
        If pontos <> "" Then
            sSql = sSql & " and ponto=@ponto"
        End If

        Try

            Dim ds As System.Data.DataSet : Dim da As System.Data.SqlClient.SqlDataAdapter = Nothing : Dim dr As DataRow
            ds = New DataSet()
            da = New SqlClient.SqlDataAdapter(sSql, conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            If pontos <> "" Then
                ' pontos is a string bound to an Int parameter; it is converted when the command
                ' runs, so a non-numeric value makes Fill throw and ends in the Catch.
                da.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = pontos
            End If
            da.Fill(ds)
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("valor_predial")) Then
                valor = dr.Item("valor_predial")
            End If
            ' Example: a valor_predial of 12.5 with WUfmCalc 4 returns 50; any ufm other than
            ' exactly "S" returns the table value unchanged.
            If ufm = "S" Then
                valor = valor * WUfmCalc
            End If
            BuscaTipoConstrucao = valor
        Catch ex As Exception
            ' Both a missing row, which makes Rows(0) throw, and a database error are logged under
            ' code 2 with the year, construction type and points, then 0 is returned.
            objGeral.GravarInconsistencia(2, exercicio, cadastro, "Exercicio: " & exercicio & " Tipo Construção: " & codigo & " Pontos: " & pontos & " não encontrado para o Exercício!")
            BuscaTipoConstrucao = 0
        End Try
    End Function

    ''' <summary>
    ''' Adjusts a building value VVP using the property's building-type points ('P') for one
    ''' construction type: factor rows multiply VVP straight away, and correction rows add up their
    ''' weights as percentages, which then multiply VVP once at the end; any error reaches the caller.
    ''' </summary>
    Public Function CalculaPontosFator(ByVal exercicio As Integer, ByVal Cadastro As Double, ByVal tipo_construcao As Integer, ByVal VVP As Decimal)

        Dim sSql As String = ""

        Dim calculo_pontos As Decimal = 0
        Dim ponto_norte As Integer = 0


        ' Only points whose calculo is set and whose sub-point applies to the given construction
        ' type are read; ordering by ponto places rows of the same point next to each other, which
        ' the duplicate check below depends on.
        sSql = "SELECT dbo.tb_cadastro_iptu_pontos.exercicio, dbo.tb_cadastro_iptu_pontos.cadastro,tb_cadastro_iptu_pontos.ponto, dbo.tb_pontos_iptu.tipo, dbo.tb_pontos_iptu.calculo, " & _
                                            "dbo.tb_subpontos_iptu.tipo_construcao, dbo.tb_subpontos_iptu.peso " & _
                                            "FROM dbo.tb_cadastro_iptu_pontos INNER JOIN " & _
                                            "dbo.tb_pontos_iptu ON dbo.tb_cadastro_iptu_pontos.ponto = dbo.tb_pontos_iptu.codigo INNER JOIN " & _
                                            "dbo.tb_subpontos_iptu ON dbo.tb_pontos_iptu.codigo = dbo.tb_subpontos_iptu.codigo_ponto AND " & _
                                            "dbo.tb_cadastro_iptu_pontos.subponto = dbo.tb_subpontos_iptu.codigo_subponto " & _
                                            "where dbo.tb_cadastro_iptu_pontos.exercicio = @exercicio and dbo.tb_cadastro_iptu_pontos.cadastro = @cadastro and dbo.tb_pontos_iptu.tipo ='P' and " & _
                                            "dbo.tb_subpontos_iptu.tipo_construcao = @tipo_construcao and not dbo.tb_pontos_iptu.calculo is null order by tb_cadastro_iptu_pontos.ponto"

        'BUSCA PONTO
        Try
            Dim ds As System.Data.DataSet : Dim da As System.Data.SqlClient.SqlDataAdapter = Nothing : Dim dr As DataRow
            ds = New DataSet()
            da = New SqlClient.SqlDataAdapter(sSql, conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            da.SelectCommand.Parameters.Add("@tipo_construcao", SqlDbType.Int).Value = tipo_construcao
            da.Fill(ds)

            ' Rows whose calculo matches neither text are ignored, so a point counts only when its
            ' calculo equals one of the two strings exactly.
            For Each dr In ds.Tables(0).Rows
                ' Each factor multiplies the running VVP immediately and without rounding, for
                ' example 100000 with peso 1.1 becomes 110000.
                If dr("calculo") = "F - Multiplica Fator" Then
                    VVP = VVP * (dr("peso"))
                End If
                ' Correction weights are percentages: peso 40 adds 0.40 to the sum.
                If dr("calculo") = "P - Pontos Correcao" Then
                    ' ponto_norte holds the last correction point seen, so consecutive rows for
                    ' the same point are counted once; for example rows for point 3 with peso 40,
                    ' point 3 with peso 40 and point 5 with peso 50 sum to 0.90.
                    If dr("ponto") <> ponto_norte Then
                        calculo_pontos = calculo_pontos + (dr("peso") / 100)
                    End If
                    ponto_norte = dr("ponto")
                End If
            Next

            ' With no correction rows the sum stays 0 and VVP keeps only the factor adjustments;
            ' otherwise the example above turns 110000 into 99000.
            If calculo_pontos > 0 Then
                VVP = VVP * calculo_pontos
            End If
            ' Unlike the land version, the result is not rounded here.
            CalculaPontosFator = VVP

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Land counterpart of CalculaPontosFator: applies the property's land points ('T') for a
    ''' construction type to the land value VVP, rounding to 2 decimals after each step, and when
    ''' WkCodFirma is 201 it scales down factors above 1 according to the land area m_terreno; 0 on
    ''' any error.
    ''' </summary>
    Public Function CalculaPontosFatorTerreno(ByVal exercicio As Integer, ByVal Cadastro As Double, ByVal tipo_construcao As Integer, ByVal VVP As Decimal, ByVal m_terreno As Decimal)
        Dim fator As Decimal = 0
        Dim sSql As String = ""
        Dim calculo_pontos As Decimal = 0
        ' ponto is not selected here, so repeated correction rows are all summed, with no
        ' once-per-point check as in CalculaPontosFator.
        sSql = "SELECT dbo.tb_cadastro_iptu_pontos.exercicio, dbo.tb_cadastro_iptu_pontos.cadastro, dbo.tb_pontos_iptu.tipo, dbo.tb_pontos_iptu.calculo, " & _
                    "dbo.tb_subpontos_iptu.tipo_construcao, dbo.tb_subpontos_iptu.peso " & _
                    "FROM dbo.tb_cadastro_iptu_pontos INNER JOIN " & _
                    "dbo.tb_pontos_iptu ON dbo.tb_cadastro_iptu_pontos.ponto = dbo.tb_pontos_iptu.codigo INNER JOIN " & _
                    "dbo.tb_subpontos_iptu ON dbo.tb_pontos_iptu.codigo = dbo.tb_subpontos_iptu.codigo_ponto AND " & _
                    "dbo.tb_cadastro_iptu_pontos.subponto = dbo.tb_subpontos_iptu.codigo_subponto " & _
                    "where dbo.tb_cadastro_iptu_pontos.exercicio = @exercicio and dbo.tb_cadastro_iptu_pontos.cadastro = @cadastro and dbo.tb_pontos_iptu.tipo ='T' and " & _
                    "dbo.tb_subpontos_iptu.tipo_construcao = @tipo_construcao and not dbo.tb_pontos_iptu.calculo is null"

        'BUSCA PONTO
        Try
            Dim ds As System.Data.DataSet : Dim da As System.Data.SqlClient.SqlDataAdapter = Nothing : Dim dr As DataRow
            ds = New DataSet()
            da = New SqlClient.SqlDataAdapter(sSql, conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            da.SelectCommand.Parameters.Add("@tipo_construcao", SqlDbType.Int).Value = tipo_construcao
            da.Fill(ds)


            ' Factor rows are applied in the order the query returns them, each multiplying the
            ' already rounded VVP.
            For Each dr In ds.Tables(0).Rows
                If dr("calculo") = "F - Multiplica Fator" Then
                    ' fator is reset from each row's peso, so a reduction applied to one factor
                    ' row does not carry over to the next.
                    fator = dr("peso")

                    ' The area reductions apply only when WkCodFirma is 201; in every other case
                    ' the factor is used exactly as stored.
                    If WkCodFirma = 201 Then
                        ' Only the first matching band multiplies the factor by its percentage, and
                        ' only while it is above 1; areas below 999.01 or above 99999.99 get no
                        ' reduction. Example:
                        ' m_terreno 3000 falls in the 85 band, so peso 1.2 becomes 1.02.
                        If m_terreno >= 999.01 And m_terreno <= 2000 And fator > 1 Then
                            fator = fator * 95 / 100
                        ElseIf m_terreno >= 1999.01 And m_terreno <= 5000 And fator > 1 Then
                            fator = fator * 85 / 100
                        ElseIf m_terreno >= 4999.01 And m_terreno <= 10000 And fator > 1 Then
                            fator = fator * 75 / 100
                        ElseIf m_terreno >= 9999.01 And m_terreno <= 30000 And fator > 1 Then
                            fator = fator * 60 / 100
                        ElseIf m_terreno >= 29999.01 And m_terreno <= 99999.99 And fator > 1 Then
                            fator = fator * 10 / 100
                        End If
                    End If
                    ' Continuing the example, VVP 50000 times 1.02 becomes 51000.00 after rounding
                    ' to 2 places.
                    VVP = Math.Round((VVP * fator), 2)
                End If
                ' Correction weights are summed as percentages, for example peso 30 and peso 60
                ' give 0.90.
                If dr("calculo") = "P - Pontos Correcao" Then
                    calculo_pontos = calculo_pontos + (dr("peso") / 100)
                End If
            Next

            ' Applied once after all factors, so 51000.00 with 0.90 becomes 45900.00; with no
            ' correction rows VVP is left as the factors produced it.
            If calculo_pontos > 0 Then
                VVP = Math.Round((VVP * calculo_pontos), 2)
            End If

            ' The caller receives the adjusted land value; an exception anywhere, including a
            ' non-numeric peso, discards it and returns 0.
            CalculaPontosFatorTerreno = VVP

        Catch ex As Exception
            CalculaPontosFatorTerreno = 0
        End Try

    End Function
End Class
