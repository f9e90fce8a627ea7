''' <summary>
''' Builds a temporary consumption report. For each connection in tb_cadlig_agua within an optional
''' cadastro range, GerarTMP gets twelve months of readings from BuscarLeiturasAnteriores, counting
''' back from the chosen month and year. Gravar then stores those months as one tb_tmp_agua_consumo
''' row tagged with the generation code. Each month travels as a description/consumption pair in an
''' ArrayList of 24 items, and months with no reading carry zero consumption. DeletaDados removes
''' rows of other generations, and travar and destravar disable and re-enable the form's controls.
''' </summary>
Public Class dbAguaRelConsumo

    ''' <summary>
    ''' Returns codigo when every connection was processed, or the string "Erro" if any step throws.
    ''' Rows inserted before the error stay in the table.
    ''' </summary>
    Public Function GerarTMP(codigo As Integer, exercicio As Integer, mes As Integer, cadastro As String, cadastrofin As String)
        Dim cadastro_atual As Double = 0
        Dim dsParcelas As New DataSet
        Dim consumos As ArrayList
        Dim consulta As String = "Select * from tb_cadlig_agua where not cadastro is null"

        ' Each bound is optional: an empty string leaves that side of the range open, and both
        ' empty selects every connection that has a cadastro.
        If cadastro <> "" Then
            consulta = consulta & " and cadastro >=@cadastro"
        End If
        If cadastrofin <> "" Then
            consulta = consulta & " and cadastro <=@cadastrofin"
        End If
        consulta = consulta & " order by cadastro"

        Try
            'Pesquisa a Matrícula
            Dim CmdTabela As New SqlClient.SqlDataAdapter(consulta, conn)
            ' The text bounds are sent as BigInt, so a non-numeric value fails when the query runs
            ' and GerarTMP returns "Erro".
            If cadastro <> "" Then CmdTabela.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If cadastrofin <> "" Then CmdTabela.SelectCommand.Parameters.Add("@cadastrofin", SqlDbType.BigInt).Value = cadastrofin
            CmdTabela.Fill(dsParcelas)
            For Each drParcelas As DataRow In dsParcelas.Tables(0).Rows
                cadastro_atual = drParcelas.Item("cadastro").ToString
                ' DoEvents lets the form repaint and handle input between connections during a
                ' long run.
                My.Application.DoEvents()
                consumos = BuscarLeiturasAnteriores(cadastro_atual, mes, exercicio)
                ' If BuscarLeiturasAnteriores returned Nothing, Gravar fails on the null list and
                ' the loop ends in the Catch.
                Gravar(codigo, cadastro_atual, exercicio, mes, consumos)
                consumos.Clear()
            Next
            Return codigo
        Catch excecao As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' The VALUES list is positional, so tb_tmp_agua_consumo must have exactly these 28 columns in
    ''' this order. Failures propagate to the Catch in GerarTMP.
    ''' </summary>
    Public Sub Gravar(id_geracao As Integer, cadastro As Double, exercicio As Integer, mes As Integer, consumos As ArrayList)
        Dim codigo As Double = 0
        Dim Contador As New SqlClient.SqlCommand("", conn)
        Contador.CommandText = "INSERT INTO tb_tmp_agua_consumo values (@id_geracao,@cadastro,@exercicio,@mes,@var1,@consumo1,@var2,@consumo2,@var3,@consumo3,@var4,@consumo4,@var5,@consumo5,@var6,@consumo6,@var7,@consumo7,@var8,@consumo8,@var9,@consumo9,@var10,@consumo10,@var11,@consumo11,@var12,@consumo12)"
        'parâmetros
        Contador.Parameters.Add("@id_geracao", SqlDbType.BigInt).Value = id_geracao
        Contador.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Contador.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Contador.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        'completa os meses sem leitura
        Do While consumos.Count < 24
            consumos.Add("")
            consumos.Add(0)
        Loop
        ' After the padding, Count is at least 24, so every parameter takes its value from the
        ' list. Item 2k-2 is the description of month k and item 2k-1 is its consumption; for
        ' example, items 4 and 5 feed @var3 and @consumo3. Month 1 is the chosen month, and later
        ' months go back in time.
        If consumos.Count >= 0 Then Contador.Parameters.Add("@var1", SqlDbType.VarChar, 15).Value = consumos.Item(0) Else Contador.Parameters.Add("@var1", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 0 Then Contador.Parameters.Add("@consumo1", SqlDbType.Int).Value = consumos.Item(1) Else Contador.Parameters.Add("@consumo1", SqlDbType.Int).Value = 0
        If consumos.Count > 1 Then Contador.Parameters.Add("@var2", SqlDbType.VarChar, 15).Value = consumos.Item(2) Else Contador.Parameters.Add("@var2", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 2 Then Contador.Parameters.Add("@consumo2", SqlDbType.Int).Value = consumos.Item(3) Else Contador.Parameters.Add("@consumo2", SqlDbType.Int).Value = 0
        If consumos.Count > 3 Then Contador.Parameters.Add("@var3", SqlDbType.VarChar, 15).Value = consumos.Item(4) Else Contador.Parameters.Add("@var3", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 4 Then Contador.Parameters.Add("@consumo3", SqlDbType.Int).Value = consumos.Item(5) Else Contador.Parameters.Add("@consumo3", SqlDbType.Int).Value = 0
        If consumos.Count > 5 Then Contador.Parameters.Add("@var4", SqlDbType.VarChar, 15).Value = consumos.Item(6) Else Contador.Parameters.Add("@var4", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 6 Then Contador.Parameters.Add("@consumo4", SqlDbType.Int).Value = consumos.Item(7) Else Contador.Parameters.Add("@consumo4", SqlDbType.Int).Value = 0
        If consumos.Count > 7 Then Contador.Parameters.Add("@var5", SqlDbType.VarChar, 15).Value = consumos.Item(8) Else Contador.Parameters.Add("@var5", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 8 Then Contador.Parameters.Add("@consumo5", SqlDbType.Int).Value = consumos.Item(9) Else Contador.Parameters.Add("@consumo5", SqlDbType.Int).Value = 0
        If consumos.Count > 9 Then Contador.Parameters.Add("@var6", SqlDbType.VarChar, 15).Value = consumos.Item(10) Else Contador.Parameters.Add("@var6", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 10 Then Contador.Parameters.Add("@consumo6", SqlDbType.Int).Value = consumos.Item(11) Else Contador.Parameters.Add("@consumo6", SqlDbType.Int).Value = 0
        If consumos.Count > 11 Then Contador.Parameters.Add("@var7", SqlDbType.VarChar, 15).Value = consumos.Item(12) Else Contador.Parameters.Add("@var7", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 12 Then Contador.Parameters.Add("@consumo7", SqlDbType.Int).Value = consumos.Item(13) Else Contador.Parameters.Add("@consumo7", SqlDbType.Int).Value = 0
        If consumos.Count > 13 Then Contador.Parameters.Add("@var8", SqlDbType.VarChar, 15).Value = consumos.Item(14) Else Contador.Parameters.Add("@var8", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 14 Then Contador.Parameters.Add("@consumo8", SqlDbType.Int).Value = consumos.Item(15) Else Contador.Parameters.Add("@consumo8", SqlDbType.Int).Value = 0
        If consumos.Count > 15 Then Contador.Parameters.Add("@var9", SqlDbType.VarChar, 15).Value = consumos.Item(16) Else Contador.Parameters.Add("@var9", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 16 Then Contador.Parameters.Add("@consumo9", SqlDbType.Int).Value = consumos.Item(17) Else Contador.Parameters.Add("@consumo9", SqlDbType.Int).Value = 0
        If consumos.Count > 17 Then Contador.Parameters.Add("@var10", SqlDbType.VarChar, 15).Value = consumos.Item(18) Else Contador.Parameters.Add("@var10", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 18 Then Contador.Parameters.Add("@consumo10", SqlDbType.Int).Value = consumos.Item(19) Else Contador.Parameters.Add("@consumo10", SqlDbType.Int).Value = 0
        If consumos.Count > 19 Then Contador.Parameters.Add("@var11", SqlDbType.VarChar, 15).Value = consumos.Item(20) Else Contador.Parameters.Add("@var11", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 20 Then Contador.Parameters.Add("@consumo11", SqlDbType.Int).Value = consumos.Item(21) Else Contador.Parameters.Add("@consumo11", SqlDbType.Int).Value = 0
        If consumos.Count > 21 Then Contador.Parameters.Add("@var12", SqlDbType.VarChar, 15).Value = consumos.Item(22) Else Contador.Parameters.Add("@var12", SqlDbType.VarChar, 15).Value = ""
        If consumos.Count > 22 Then Contador.Parameters.Add("@consumo12", SqlDbType.Int).Value = consumos.Item(23) Else Contador.Parameters.Add("@consumo12", SqlDbType.Int).Value = 0
        'Grava
        If conn.State = ConnectionState.Closed Then conn.Open()
        Contador.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Builds twelve month entries counting back from mes/ano, as alternating description and
    ''' consumption. A month with no reading gets the Portuguese month name in lower case,
    ''' "/" and the year, with consumption 0. Returns Nothing on any error.
    ''' </summary>
    Public Function BuscarLeiturasAnteriores(Cadastro As Double, mes As Integer, ano As Integer)
        Dim Parcelas As New DataSet, consulta As String
        Dim cont As Integer = 1, wmes As Integer = mes, wano As Integer = ano, modobi As String = "", consumos As New ArrayList
        Try
            ' SET LANGUAGE Portuguese makes datename return Portuguese month names for descricao.
            ' Only readings dated on or before the first day of mes/ano are taken, newest first
            ' and at most twelve, so the rows can be matched against months counted backwards.
            consulta = "SET LANGUAGE Portuguese " + "SELECT TOP 12 tb_cadleitura_agua.exercicio,tb_cadleitura_agua.mes, datename(MONTH, CAST(CONVERT(datetime," +
                        "CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE)) + '/' + CAST(tb_cadleitura_agua.exercicio AS VARCHAR (4)) AS descricao," +
                        "tb_cadleitura_agua.consumo " +
                        "FROM tb_cadleitura_agua WHERE cadastro=" & Cadastro & " AND CAST(CONVERT(datetime, CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE) <= " +
                        "CAST(CONVERT(datetime,CONVERT(VARCHAR (10)," & ano & ") + '-' + CONVERT(VARCHAR (10)," & mes & ") + '-' + CONVERT (VARCHAR (10),1),101) AS DATE) ORDER BY exercicio DESC,MES DESC"
            Dim cmd As New SqlClient.SqlDataAdapter(consulta, conn)
            With cmd
                .SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = Cadastro
                .SelectCommand.CommandTimeout = 120
            End With
            cmd.Fill(Parcelas)
            Dim infoconsumo As String, infodescricao As String
            For Each dr As DataRow In Parcelas.Tables(0).Rows
                'preenche o array
                infoconsumo = dr.Item("consumo")
                infodescricao = dr.Item("descricao")
' wmes/wano is the month expected next. A row for that month is copied. Otherwise a placeholder
' month is added, and through modobi and the GoTo the same row is compared again with the month
' before. Example: with mes 3 and readings only for months 3 and 1, row 3 matches; row 1 first
' produces a zero entry for month 2 and then matches month 1.
NovaLeitura:
                'a condição serve para que o consumo possa ser zerado
                If (wmes = dr.Item("mes")) And (wano = dr.Item("exercicio")) Then
                    consumos.Add(infodescricao)
                    consumos.Add(infoconsumo)
                Else
                    ' Uses the pt-PT month name in lower case, so month 2 gives "fevereiro/"
                    ' followed by the year.
                    consumos.Add(New Globalization.CultureInfo("pt-PT").DateTimeFormat.GetMonthName(wmes).ToLower & "/" & wano)
                    consumos.Add(0)
                    modobi = "S"
                End If
                ' Stepping back from month 1 wraps to month 12 of the previous year.
                If wmes = 1 Then
                    wmes = 12
                    wano = wano - 1
                Else
                    wmes = wmes - 1
                End If
                ' cont counts the months emitted, starting at 1, so reaching 13 means twelve
                ' months are done and any remaining rows are ignored.
                cont = cont + 1
                'quando completar 12 meses, sai do loop
                If cont = 13 Then Exit For
                If modobi = "S" Then modobi = "" : GoTo NovaLeitura
            Next
            ' When the rows run out, the remaining months are filled as months with no reading.
            Do While consumos.Count < 24
                consumos.Add(New Globalization.CultureInfo("pt-PT").DateTimeFormat.GetMonthName(wmes).ToLower & "/" & wano)
                consumos.Add(0)
                ' Uses the same backward step as the row loop, so the placeholders continue from
                ' the last month handled.
                If wmes = 1 Then wmes = 12 : wano = wano - 1 Else wmes = wmes - 1
            Loop
            Return consumos
        Catch excecao As Exception
            ' Any error, such as a null consumo that can't be assigned to a String, yields
            ' Nothing.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Removes every temporary row whose id_geracao differs from codigo, leaving only that
    ''' generation's rows. If codigo has no rows, the table ends up empty.
    ''' </summary>
    Public Sub DeletaDados(codigo As Integer)
        Dim Contador As New SqlClient.SqlCommand("", conn)
        Contador.CommandText = "delete from tb_tmp_agua_consumo WHERE id_geracao <> " & codigo
        Contador.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Contador.ExecuteNonQuery()
        conn.Close()
    End Sub

    'Função que trava a tela
    Public Sub travar()
        FrmAguaRelConsumo.Grupo1.Enabled = False
        FrmAguaRelConsumo.Grupo2.Enabled = False
        FrmAguaRelConsumo.Grupo3.Enabled = False
        FrmAguaRelConsumo.btnImprimir.Enabled = False
    End Sub

    'Função que destrava a tela
    Public Sub destravar()
        ' Re-enables exactly the four controls that travar disables, so the two methods must be
        ' kept in step.
        FrmAguaRelConsumo.Grupo1.Enabled = True
        FrmAguaRelConsumo.Grupo2.Enabled = True
        FrmAguaRelConsumo.Grupo3.Enabled = True
        FrmAguaRelConsumo.btnImprimir.Enabled = True
    End Sub

End Class
