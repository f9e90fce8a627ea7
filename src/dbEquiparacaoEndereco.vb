Public Class dbEquiparacaoEndereco


    ''' <summary>
    ''' Loads the street list into CmbLogradouro. Only rows with no dt_exclusao are listed, ordered
    ''' by name. The combo shows the nome column under the alias descr and returns the numeric
    ''' codigo as its value. Any failure is swallowed, so the combo keeps whatever it held before
    ''' and no message is shown.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim Da As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim Dc As New DataSet
            Da.Fill(Dc)
            ' DefaultView is bound rather than the table itself, so the grid-independent sort
            ' already set by the ORDER BY carries straight into the combo.
            FrmEquiparacaoEndereco.CmbLogradouro.DataSource = Dc.Tables(0).DefaultView
            FrmEquiparacaoEndereco.CmbLogradouro.DisplayMember = "descr"
            FrmEquiparacaoEndereco.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Walks every grid row built by AdicionaItem and writes a link through GravarVinculos for each
    ''' pair that is not yet linked and has the same taxpayer on both sides. It returns the result
    ''' string of the last insert attempted, so an earlier "Erro" can be hidden by a later success.
    ''' It returns "Erro" only if the loop itself throws.
    ''' </summary>
    Function atualiza_todos()
        Dim wk_cod_logra As Integer
        Dim wk_cadastro_base As Double
        Dim wk_cod_logra_vinculo As Integer
        Dim wk_cadastro_vinculo As Double
        Dim wk_mens As String

        Try
            wk_cod_logra = 0
            wk_cadastro_base = 0
            wk_cod_logra_vinculo = 0
            wk_cadastro_vinculo = 0
            wk_mens = ""

            For Each dataGridRow As DataGridViewRow In FrmEquiparacaoEndereco.GridItens.Rows

                ' A fresh row's "vinculado" cell holds Nothing. VB compares Nothing to "" as
                ' equal, so new rows count as not linked. Rows already set to "S" are skipped when
                ' this runs again.
                If dataGridRow.Cells("vinculado").Value = "" Then
                    ' Both cells hold the "code-name" text AdicionaItem received, so both code and
                    ' name must match. For example, "15-ANA" against "15-ANA" passes, while
                    ' "15-ANA" against "16-ANA" does not.
                    If dataGridRow.Cells("contribuinte_base").Value = dataGridRow.Cells("contribuinte_vinculo").Value Then
                        ' All four cells are needed as numeric arguments below. An empty string
                        ' would fail the implicit numeric conversion and end the whole loop
                        ' through the Catch.
                        If dataGridRow.Cells("cadastro_base").Value.ToString <> "" And dataGridRow.Cells("cadastro_vinculado").Value.ToString <> "" And dataGridRow.Cells("base").Value.ToString <> "" And dataGridRow.Cells("vinculo").Value.ToString <> "" Then
                            wk_cod_logra = dataGridRow.Cells("base").Value
                            wk_cadastro_base = dataGridRow.Cells("cadastro_base").Value
                            wk_cod_logra_vinculo = dataGridRow.Cells("vinculo").Value
                            wk_cadastro_vinculo = dataGridRow.Cells("cadastro_vinculado").Value
                            ' The "base" and "vinculo" cells carry the system codes 1, 2 or 3 that
                            ' GravaTmp stored. They are passed as the origin and linked system.
                            wk_mens = GravarVinculos(wk_cod_logra, wk_cadastro_base, wk_cod_logra_vinculo, wk_cadastro_vinculo)
                            ' The row is marked "S" whatever GravarVinculos returned, so a failed
                            ' insert is not retried by a later run.
                            dataGridRow.Cells("vinculado").Value = "S"
                        End If
                    End If
                End If

                ' Pumps pending window messages between rows so the form repaints during long
                ' runs. Other UI events can also run in the middle of the loop.
                My.Application.DoEvents()
            Next
            Return wk_mens
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Fills the per-user temp table for one base system. It reads every base record with its
    ''' street and padded number and writes each one through GravaTmp. Once per distinct address it
    ''' calls GerarComparacao, which adds the comparison system's records at that same address.
    ''' GerarGrid later pairs the two sets. Returns "" on success and "Erro" on any exception.
    ''' </summary>
    Function GerarRelatorio(sistema_base As String, sistema_comparacao As String, tipo As String, Codlogradouro As String, Ch_NaoVinculado As Boolean)
        Try
            Dim wk_cod_logra As Integer
            Dim wk_logra, wk_num_formatado, wk_comparar As String
            Dim wk_cadastro As Double
            Dim wk_cadastro_vinculo As Double
            Dim wk_cod_contribuinte As Integer
            Dim wk_nome_contribuinte As String
            Dim wk_sql As String
            Dim Dc As DataSet
            Dim Da As SqlClient.SqlDataAdapter

            wk_cod_logra = 0
            wk_logra = ""
            wk_num_formatado = ""
            wk_comparar = ""
            wk_cadastro = 0
            wk_cadastro_vinculo = 0
            wk_cod_contribuinte = 0
            wk_nome_contribuinte = ""
            wk_sql = ""

            ' The number is left-padded with zeros to 15 characters, so "12" becomes
            ' "000000000000012". Text ordering then matches numeric ordering, for example "…09"
            ' before "…10". GerarComparacao builds the same padded form to look up the same
            ' address.
            If sistema_base = "AGUA" Then
                wk_sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                " replicate('0',15 - len(dbo.tb_Cadlig_agua.numero)) + rtrim(dbo.tb_Cadlig_agua.numero) as num, " & _
                "dbo.tb_cadlig_agua.cadastro,dbo.tb_cadlig_agua.contribuinte,tb_contribuinte.nome as nom_contri " & _
                "FROM dbo.tb_cadlig_agua " & _
                "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo " & _
                "inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " & _
                "where 1=1 "

                ' Excludes water records already present on either side of an active link, meaning
                ' one with no data_exclusao. Water is system 1 in tb_vinculo_cadastros, matching
                ' the code GravaTmp stores for "AGUA".
                If Ch_NaoVinculado = True Then
                    wk_sql = wk_sql & "and dbo.tb_cadlig_agua.cadastro not in (select cadastro_origem from tb_vinculo_cadastros " & _
                    "where sistema_origem=1 and data_exclusao is null) and " & _
                    "dbo.tb_cadlig_agua.cadastro not in (select cadastro_vinculado from tb_vinculo_cadastros " & _
                    "where sistema_vinculado=1 and data_exclusao is null)"
                End If
            End If

            ' Same exclusion as for water, using system code 3. This query has no WHERE clause,
            ' so the filters join the inner join's ON condition, which filters the same way.
            If sistema_base = "FISCAL" Then
                wk_sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                " replicate('0',15 - len(dbo.tb_cadastro_fiscal.numero)) + rtrim(dbo.tb_cadastro_fiscal.numero) as num, " & _
                "dbo.tb_cadastro_fiscal.cadastro,dbo.tb_cadastro_fiscal.contribuinte,tb_contribuinte.nome as nom_contri FROM dbo.tb_cadastro_fiscal " & _
                "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo " & _
                "inner join tb_contribuinte on tb_cadastro_fiscal.contribuinte = tb_contribuinte.codigo"
                If Ch_NaoVinculado = True Then
                    wk_sql = wk_sql & " and dbo.tb_cadastro_fiscal.cadastro not in (select cadastro_origem from tb_vinculo_cadastros where sistema_origem=3 and data_exclusao is null) and " & _
                    "dbo.tb_cadastro_fiscal.cadastro not in (select cadastro_vinculado from tb_vinculo_cadastros where sistema_vinculado=3 and data_exclusao is null)"
                End If
            End If

            ' Property records are limited to exercise WkExercicio. The same limit is applied when
            ' IPTU is the comparison system in GerarComparacao.
            If sistema_base = "IPTU" Then
                wk_sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                "replicate('0',15 - len(dbo.tb_cadastro_iptu.numero)) + rtrim(dbo.tb_cadastro_iptu.numero) as num , " & _
                "dbo.tb_cadastro_iptu.cadastro,dbo.tb_cadastro_iptu.contribuinte,tb_contribuinte.nome as nom_contri " & _
                "FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo " & _
                "inner join tb_contribuinte on tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo " & _
                "where tb_cadastro_iptu.EXERCICIO=" & WkExercicio

                ' Same exclusion as for water, using system code 2, which GravaTmp assigns to
                ' "IPTU".
                If Ch_NaoVinculado = True Then
                    wk_sql = wk_sql & " and dbo.tb_cadastro_iptu.cadastro not in (select cadastro_origem from tb_vinculo_cadastros where sistema_origem=2 and data_exclusao is null) and " & _
                    "dbo.tb_cadastro_iptu.cadastro not in (select cadastro_vinculado from tb_vinculo_cadastros where sistema_vinculado=2 and data_exclusao is null)"
                End If

                ' "TERRENO" keeps records whose edificacao is 0 or null, and "CONSTRUCAO" keeps
                ' those above 0. Any other tipo value adds no filter.
                If tipo = "TERRENO" Then
                    wk_sql = wk_sql & " AND (tb_cadastro_iptu.edificacao = 0 or tb_cadastro_iptu.edificacao is null)"
                End If
                If tipo = "CONSTRUCAO" Then
                    wk_sql = wk_sql & " AND tb_cadastro_iptu.edificacao > 0"
                End If
            End If

            ' The street filter is sent as an Int parameter, so Codlogradouro must be numeric
            ' text. An empty string means all streets.
            If Codlogradouro <> "" Then
                wk_sql = wk_sql & " AND dbo.tb_logradouro.codigo = @codlogradouro"
            End If

            ' Rows come sorted by street name and padded number. That sorting lets the loop below
            ' detect an address change by comparing each row with the previous one.
            wk_sql = wk_sql & " ORDER BY NOME, num"

            Dc = New DataSet
            Da = New SqlClient.SqlDataAdapter(wk_sql, conn)
            If Codlogradouro <> "" Then
                Da.SelectCommand.Parameters.Add("@codlogradouro", SqlDbType.Int).Value = Codlogradouro
            End If
            Da.Fill(Dc)
            For Each dRow As DataRow In Dc.Tables(0).Rows
                ' Compares the current street code and number with the previous row's values. The
                ' first row always differs, because the code starts at 0 and the number at "".
                ' Several base records at one address therefore trigger only one comparison query.
                If wk_cod_logra = dRow("codigo").ToString And wk_num_formatado = dRow("num").ToString Then
                    wk_comparar = ""
                Else
                    wk_comparar = "S"
                End If

                wk_cod_logra = dRow("codigo").ToString
                wk_logra = dRow("nome").ToString
                wk_num_formatado = dRow("num").ToString
                wk_cadastro = dRow("cadastro").ToString
                wk_cod_contribuinte = dRow("contribuinte").ToString
                wk_nome_contribuinte = dRow("nom_contri").ToString

                ' Base records are stored with the base system as sistema_base. Their
                ' cadastro_comparacao is always 0.
                GravaTmp(wk_cod_logra, wk_logra, wk_num_formatado, sistema_base, wk_cadastro, sistema_comparacao, 0, wk_cod_contribuinte, wk_nome_contribuinte)

                If wk_comparar = "S" Then
                    ' Runs after GravaTmp, so the base row for an address is written before its
                    ' comparison rows.
                    GerarComparacao(sistema_comparacao, wk_logra, wk_num_formatado, sistema_base)
                End If

                My.Application.DoEvents()
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Inserts one active link row stamped with WkCodUsuario and the local time from Now. The
    ''' Double cadastros go into BigInt parameters. Returns "" on success or "Erro" on any
    ''' exception, so callers can continue past a failed insert.
    ''' </summary>
    Function GravarVinculos(sistema_origem As Integer, cadastro_origem As Double, sistema_vinculado As Integer, cadastro_vinculado As Double)

        Try
            Dim Cm As New SqlClient.SqlCommand("", conn)
            Cm.CommandText = "INSERT INTO tb_vinculo_cadastros(sistema_origem,cadastro_origem,sistema_vinculado,cadastro_vinculado,usuario,data_inclusao) " & _
                            "values (@sistema_origem,@cadastro_origem,@sistema_vinculado,@cadastro_vinculado,@usuario,@data_inclusao)"
            Cm.Parameters.Add("@sistema_origem", SqlDbType.Int).Value = sistema_origem
            Cm.Parameters.Add("@cadastro_origem", SqlDbType.BigInt).Value = cadastro_origem
            Cm.Parameters.Add("@sistema_vinculado", SqlDbType.Int).Value = sistema_vinculado
            Cm.Parameters.Add("@cadastro_vinculado", SqlDbType.BigInt).Value = cadastro_vinculado
            Cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            Cm.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now

            ' The shared conn is opened only when closed, and it is closed again after the insert.
            ' Every call is therefore a separate open/close round trip.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Cm.ExecuteNonQuery()
            Cm = Nothing

            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Turns the current user's temp rows into grid pairs. Rows are read by address, and the first
    ''' row of each address becomes the base side. The next row at that address from a different
    ''' system becomes the linked side and produces one grid row through AdicionaItem. Returns "" or
    ''' "Erro".
    ''' </summary>
    Function GerarGrid()

        Dim wk_logra, wk_num, wk_base, wk_vinculo, wk_contribuinte_base, wk_contribuinte_vinculo As String
        Dim wk_cadastro_base, wk_cadastro_vinculo As Double
        Dim Dc As New DataSet
        Dim Da As SqlClient.SqlDataAdapter

        Try

            wk_logra = ""
            wk_num = ""
            wk_base = ""
            wk_cadastro_base = 0
            wk_vinculo = ""
            wk_cadastro_vinculo = 0
            wk_contribuinte_base = ""
            wk_contribuinte_vinculo = ""
            ' Only the rows GravaTmp wrote for this WkCodUsuario are read. LimparTempPosicao
            ' removes them, which keeps earlier runs out of the grid.
            Da = New SqlClient.SqlDataAdapter("select * from tb_tmp_equiparacao_endereco WHERE tb_tmp_equiparacao_endereco.wkusuario = " & WkCodUsuario & " order by logradouro,numero", conn)

            Da.Fill(Dc)

            For Each dRow As DataRow In Dc.Tables(0).Rows

                My.Application.DoEvents()
                ' A new street or number starts a new base. For example, temp rows (system 1,
                ' cadastro 100) and (system 2, cadastro 200) at the same address yield one grid
                ' row: base 1/100, linked 2/200. The ORDER BY does not fix which system comes
                ' first within one address.
                If wk_logra <> dRow("logradouro").ToString Or wk_num <> dRow("numero").ToString Then
                    wk_base = dRow("sistema_base").ToString
                    wk_cadastro_base = dRow("cadastro_base").ToString
                    wk_logra = dRow("logradouro").ToString
                    wk_num = dRow("numero").ToString
                    wk_contribuinte_base = dRow("cod_contribuinte").ToString & "-" & dRow("nome").ToString
                Else
                    ' A second row from the same system as the base is not paired. This is why
                    ' identical base and comparison systems never produce grid rows.
                    If wk_logra = dRow("logradouro").ToString And wk_num = dRow("numero").ToString And wk_base <> "" And wk_base <> dRow("sistema_base").ToString Then
                        wk_vinculo = dRow("sistema_base").ToString
                        wk_cadastro_vinculo = dRow("cadastro_base").ToString
                        wk_contribuinte_vinculo = dRow("cod_contribuinte").ToString & "-" & dRow("nome").ToString
                        AdicionaItem(wk_logra, wk_num, wk_base, wk_cadastro_base, wk_vinculo, wk_cadastro_vinculo, wk_contribuinte_base, wk_contribuinte_vinculo)
                        ' Clearing wk_base ends the pairing for the current base.
                        wk_base = ""
                    End If
                End If

            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Appends one grid row built cell by cell. Cells are added by position in this order: address,
    ''' number, base system, base taxpayer, base cadastro, linked system, linked taxpayer, linked
    ''' cadastro. The grid's columns must follow the same order, because atualiza_todos reads them
    ''' back by column name.
    ''' </summary>
    Sub AdicionaItem(endereco As String, numero As String, base As String, cadastro_base As Double, vinculo As String, cadastro_vinculado As Double, contribuinte_base As String, contribuinte_vinculo As String)

        Dim newRow As DataGridViewRow = New DataGridViewRow()

        ' Endereço
        Dim Endereco_cell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
        Endereco_cell.Value = endereco
        newRow.Cells.Add(Endereco_cell)

        ' Número
        Dim Numero_cell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
        Numero_cell.Value = numero
        newRow.Cells.Add(Numero_cell)

        ' Base
        Dim base_cell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
        base_cell.Value = base
        newRow.Cells.Add(base_cell)

        ' Contribuinte Base
        Dim contribuinte_base_cell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
        contribuinte_base_cell.Value = contribuinte_base
        newRow.Cells.Add(contribuinte_base_cell)

        ' Cadastro Base
        Dim cadastro_base_cell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
        cadastro_base_cell.Value = cadastro_base
        newRow.Cells.Add(cadastro_base_cell)
        ' Vinculo
        Dim vinculo_cell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
        vinculo_cell.Value = vinculo
        newRow.Cells.Add(vinculo_cell)

        ' Contribuinte Comparar
        Dim contribuinte_comparar_cell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
        contribuinte_comparar_cell.Value = contribuinte_vinculo
        newRow.Cells.Add(contribuinte_comparar_cell)

        ' Cadastro Comparar
        Dim cadastro_comparar_cell As DataGridViewTextBoxCell = New DataGridViewTextBoxCell()
        cadastro_comparar_cell.Value = cadastro_vinculado
        newRow.Cells.Add(cadastro_comparar_cell)

        ' Rows are added directly to the form's grid, so this must run on the UI thread.
        FrmEquiparacaoEndereco.GridItens.Rows.Add(newRow)
        newRow = Nothing

    End Sub


    ''' <summary>
    ''' Deletes all temp rows belonging to WkCodUsuario, leaving other users' rows untouched. Errors
    ''' are ignored, so a failed delete leaves old rows for GerarGrid to read.
    ''' </summary>
    Sub LimparTempPosicao()
        Try
            Dim Cm As New SqlClient.SqlCommand("Delete from tb_tmp_equiparacao_endereco where wkusuario = @usuario", conn)
            Cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then conn.Open()
            Cm.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes one temp row for the current user. It first translates the system names to the codes
    ''' AGUA=1, IPTU=2 and FISCAL=3, the same codes used in tb_vinculo_cadastros. A name outside
    ''' these three is passed on as is and fails the Int parameter conversion, which returns "Erro".
    ''' </summary>
    Function GravaTmp(codigo_logradouro As Integer, logradouro As String, numero As String, sistema_base As String, cadastro_base As Double, sistema_comparacao As String, cadastro_comparacao As Double, cod_contribuinte As Integer, nome As String)

        Try
            If sistema_base = "AGUA" Then
                sistema_base = 1
            End If

            If sistema_base = "FISCAL" Then
                sistema_base = 3
            End If

            If sistema_base = "IPTU" Then
                sistema_base = 2
            End If

            If sistema_comparacao = "AGUA" Then
                sistema_comparacao = 1
            End If

            If sistema_comparacao = "FISCAL" Then
                sistema_comparacao = 3
            End If

            If sistema_comparacao = "IPTU" Then
                sistema_comparacao = 2
            End If

            ' Numbers coming from the queries are already 15 characters long, so they are
            ' unchanged here. Shorter text passed in would be padded to the same form.
            numero = numero.PadLeft(15, "0")

            Dim Cm As New SqlClient.SqlCommand("", conn)
            ' The INSERT has no column list, so the ten values must match the table's column order
            ' exactly.
            Cm.CommandText = "INSERT INTO tb_tmp_equiparacao_endereco values(@codigo_logradouro,@logradouro,@numero,@sistema_base,@cadastro_base,@sistema_comparacao,@cadastro_comparacao,@wkusuario,@cod_contribuinte,@nome)"
            Cm.Parameters.Add("@codigo_logradouro", SqlDbType.Int).Value = codigo_logradouro
            Cm.Parameters.Add("@logradouro", SqlDbType.VarChar, 100).Value = logradouro
            Cm.Parameters.Add("@numero", SqlDbType.VarChar, 30).Value = numero
            Cm.Parameters.Add("@sistema_base", SqlDbType.Int).Value = sistema_base
            Cm.Parameters.Add("@cadastro_base", SqlDbType.BigInt).Value = cadastro_base
            Cm.Parameters.Add("@sistema_comparacao", SqlDbType.Int).Value = sistema_comparacao
            Cm.Parameters.Add("@cadastro_comparacao", SqlDbType.BigInt).Value = cadastro_comparacao
            Cm.Parameters.Add("@wkusuario", SqlDbType.Int).Value = WkCodUsuario
            Cm.Parameters.Add("@cod_contribuinte", SqlDbType.Int).Value = cod_contribuinte
            Cm.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
            If conn.State = ConnectionState.Closed Then conn.Open()
            Cm.ExecuteNonQuery()
            Cm = Nothing

            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Looks up the comparison system's records at one address and stores each in the temp table.
    ''' The address is matched by street name, not code, and by the same zero-padded number the base
    ''' query produced. An unknown system name leaves wk_sql empty, so Fill throws and "Erro" is
    ''' returned.
    ''' </summary>
    Function GerarComparacao(sistema_comparacao As String, logradouro As String, numero As String, sistema_base As String)

        Dim wk_cadastro As Double = 0
        Dim wk_cod_contribuinte As Integer = 0
        Dim wk_nome_contribuinte As String = ""
        Dim wk_cod_logra As Integer = 0
        Dim wk_sql As String = ""

        Try

            If sistema_comparacao = "AGUA" Then
                wk_sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                " replicate('0',15 - len(dbo.tb_cadlig_agua.numero)) + rtrim(dbo.tb_cadlig_agua.numero) as num, " & _
                "dbo.tb_cadlig_agua.cadastro,dbo.tb_cadlig_agua.contribuinte,tb_contribuinte.nome as nom_contri " & _
                "FROM dbo.tb_cadlig_agua " & _
                "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo " & _
                "inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " & _
                "where dbo.tb_logradouro.nome = @logradouro and replicate('0',15 - len(dbo.tb_cadlig_agua.numero)) " & _
                "+ rtrim(dbo.tb_cadlig_agua.numero) = @numero ORDER BY NOME, NUM"
            End If


            If sistema_comparacao = "FISCAL" Then
                wk_sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                " replicate('0',15 - len(dbo.tb_cadastro_fiscal.numero)) + rtrim(dbo.tb_cadastro_fiscal.numero) as num, " & _
                "dbo.tb_cadastro_fiscal.cadastro,dbo.tb_cadastro_fiscal.contribuinte,tb_contribuinte.nome as nom_contri " & _
                "FROM dbo.tb_cadastro_fiscal " & _
                "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo " & _
                "inner join tb_contribuinte on tb_cadastro_fiscal.contribuinte = tb_contribuinte.codigo " & _
                "where dbo.tb_logradouro.nome = @logradouro and replicate('0',15 - len(dbo.tb_cadastro_fiscal.numero)) " & _
                "+ rtrim(dbo.tb_cadastro_fiscal.numero) = @numero ORDER BY NOME, NUM"
            End If

            If sistema_comparacao = "IPTU" Then
                wk_sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                "replicate('0',15 - len(dbo.tb_cadastro_iptu.numero)) + rtrim(dbo.tb_cadastro_iptu.numero) as num , " & _
                "dbo.tb_cadastro_iptu.cadastro,dbo.tb_cadastro_iptu.contribuinte,tb_contribuinte.nome as nom_contri " & _
                "FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo " & _
                "inner join tb_contribuinte on tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo " & _
                "where tb_cadastro_iptu.EXERCICIO=" & WkExercicio & " and dbo.tb_logradouro.nome = @logradouro and replicate('0',15 - len(dbo.tb_cadastro_iptu.numero)) " & _
                "+ rtrim(dbo.tb_cadastro_iptu.numero) = @numero ORDER BY NOME, NUM"
            End If

            Dim Dc As New DataSet
            Dim Da As New SqlClient.SqlDataAdapter(wk_sql, conn)
            ' The name and number arrive as the base row's values, so only records spelled
            ' identically in tb_logradouro and padded to the same number will match.
            Da.SelectCommand.Parameters.Add("@logradouro", SqlDbType.VarChar, 100).Value = logradouro
            Da.SelectCommand.Parameters.Add("@numero", SqlDbType.VarChar, 30).Value = numero
            Da.Fill(Dc)

            For Each dRow As DataRow In Dc.Tables(0).Rows

                wk_cadastro = dRow("cadastro").ToString
                wk_cod_contribuinte = dRow("contribuinte").ToString
                wk_nome_contribuinte = dRow("nom_contri").ToString
                wk_cod_logra = dRow("codigo").ToString

                ' sistema_comparacao is passed as the base system here. That makes these temp rows
                ' show a different sistema_base from the base rows at the same address, which is
                ' what GerarGrid pairs on. The stored street name and number are the base row's
                ' values, while the street code comes from the comparison record.
                GravaTmp(wk_cod_logra, logradouro, numero, sistema_comparacao, wk_cadastro, sistema_comparacao, 0, wk_cod_contribuinte, wk_nome_contribuinte)

            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
