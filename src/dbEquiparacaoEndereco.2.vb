''' <summary>
''' Matches property registrations from the AGUA, FISCAL and IPTU systems that sit at the same
''' street and zero-padded house number, and records chosen pairs in tb_vinculo_cadastros.
''' GerarRelatorio reads the base system, writes each row to the per-user scratch table
''' tb_tmp_equiparacao_endereco through GravaTmp, and for each new address calls GerarComparacao to
''' add the comparison system's rows found there. GerarGrid then reads the scratch table back, pairs
''' rows of different systems at one address and adds them to FrmEquiparacaoEndereco.GridItens
''' through AdicionaItem. atualiza_todos turns qualifying grid rows into links through
''' GravarVinculos. LimparTempPosicao empties the user's scratch rows, which GravaTmp never removes,
''' and all methods share the conn connection.
''' </summary>
Public Class dbEquiparacaoEndereco

    ''' <summary>
    ''' Loads the street list into CmbLogradouro, offering only streets without dt_exclusao, ordered
    ''' by name. Any failure is swallowed and leaves the combo box unchanged.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim ad As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet

            ad.Fill(ds)

            ' nome is aliased to descr in the query, so the combo box shows the street name while
            ' its SelectedValue yields codigo.
            FrmEquiparacaoEndereco.CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            FrmEquiparacaoEndereco.CmbLogradouro.DisplayMember = "descr"
            FrmEquiparacaoEndereco.CmbLogradouro.ValueMember = "codigo"

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Walks every grid row and writes a link for each row that is not yet marked, has equal
    ''' contributor labels on both sides and has all four system and registration cells filled.
    ''' Returns the outcome of the last GravarVinculos call, "" when nothing was written, or "Erro"
    ''' when an exception stops the loop.
    ''' </summary>
    Function atualiza_todos()
        Try
            Dim sistema_origem As Integer = 0
            Dim cadastro_origem As Double = 0
            Dim sistema_vinculado As Integer = 0
            Dim cadastro_vinculado As Double = 0
            Dim erro As String
            erro = ""

            For Each row As DataGridViewRow In FrmEquiparacaoEndereco.GridItens.Rows

                If row.Cells("vinculado").Value = "" Then
                    ' Both cells hold the "code-name" label built in GerarGrid, so a pair is
                    ' linked only when the contributor code and name match exactly in both
                    ' systems.
                    If row.Cells("contribuinte_base").Value = row.Cells("contribuinte_vinculo").Value Then

                        ' A cell whose Value is Nothing makes ToString throw, which ends the whole
                        ' loop and returns "Erro".
                        If row.Cells("cadastro_base").Value.ToString <> "" And row.Cells("cadastro_vinculado").Value.ToString <> "" And row.Cells("base").Value.ToString <> "" And row.Cells("vinculo").Value.ToString <> "" Then
                            ' The base and vinculo cells hold the numeric system code as text,
                            ' because GravaTmp stored the code. For example, "1" becomes 1 for
                            ' AGUA.
                            sistema_origem = row.Cells("base").Value
                            cadastro_origem = row.Cells("cadastro_base").Value
                            sistema_vinculado = row.Cells("vinculo").Value
                            cadastro_vinculado = row.Cells("cadastro_vinculado").Value
                            erro = GravarVinculos(sistema_origem, cadastro_origem, sistema_vinculado, cadastro_vinculado)
                            ' Marking the row keeps a later call from inserting the same link
                            ' again. The mark is set whatever GravarVinculos returned.
                            row.Cells("vinculado").Value = "S"
                        End If
                    End If
                End If
                ' Lets the form repaint and handle input during long loops.
                My.Application.DoEvents()
            Next
            ' erro is overwritten on each pass, so earlier failures are not reported once a later
            ' call succeeds.
            Return erro
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Selects every registration of sistema_base, optionally narrowed, and fills the scratch table
    ''' with these rows plus the rows of sistema_comparacao at the same addresses. A sistema_base
    ''' other than the three names leaves comando starting with a bare AND or ORDER BY clause, so
    ''' Fill throws and "Erro" is returned.
    ''' </summary>
    Public Function GerarRelatorio(sistema_base As String, sistema_comparacao As String, tipo As String, Codlogradouro As String, Ch_NaoVinculado As Boolean)
        Try
            Dim logradouro As Integer = 0
            Dim nom_logrado As String = ""
            Dim numero As String = ""
            Dim image_tempet As String = ""
            Dim cadastro As Double = 0
            Dim cadastro_comparacao As Double = 0
            Dim contribuinte As Integer = 0
            Dim nom_contribuinte As String = ""
            Dim comando As String = ""

            If sistema_base = "AGUA" Then
                ' Pads numero with leading zeros to 15 characters, so "12" becomes thirteen zeros
                ' followed by "12". This makes text ordering follow numeric order and matches the
                ' padding in GravaTmp and GerarComparacao.
                comando = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                        " replicate('0',15 - len(dbo.tb_Cadlig_agua.numero)) + rtrim(dbo.tb_Cadlig_agua.numero) as num, " & _
                        "dbo.tb_cadlig_agua.cadastro,dbo.tb_cadlig_agua.contribuinte,tb_contribuinte.nome as nom_contri FROM dbo.tb_cadlig_agua " & _
                        "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = " & _
                        "dbo.tb_logradouro.codigo inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo where 1=1"
                If Ch_NaoVinculado = True Then
                    ' Excludes registrations that already appear on either side of a non-deleted
                    ' link. The system codes used here (AGUA 1, IPTU 2, FISCAL 3) are the same
                    ' codes GravaTmp writes.
                    comando = comando & " and dbo.tb_cadlig_agua.cadastro not in (select cadastro_origem from tb_vinculo_cadastros " & _
                        "where sistema_origem=1 and data_exclusao is null) and dbo.tb_cadlig_agua.cadastro not in (select cadastro_vinculado from tb_vinculo_cadastros where sistema_vinculado=1 and data_exclusao is null)"
                End If
            End If
            If sistema_base = "FISCAL" Then
                comando = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                         " replicate('0',15 - len(dbo.tb_cadastro_fiscal.numero)) + rtrim(dbo.tb_cadastro_fiscal.numero) as num, " & _
                         "dbo.tb_cadastro_fiscal.cadastro,dbo.tb_cadastro_fiscal.contribuinte,tb_contribuinte.nome as nom_contri FROM dbo.tb_cadastro_fiscal " & _
                         "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = " & _
                         "dbo.tb_logradouro.codigo inner join tb_contribuinte on tb_cadastro_fiscal.contribuinte = tb_contribuinte.codigo where 1=1"
                If Ch_NaoVinculado = True Then
                    comando = comando & " and dbo.tb_cadastro_fiscal.cadastro not in (select cadastro_origem from tb_vinculo_cadastros " & _
                         "where sistema_origem=3 and data_exclusao is null) and dbo.tb_cadastro_fiscal.cadastro not in (select cadastro_vinculado from tb_vinculo_cadastros " & _
                         "where sistema_vinculado=3 and data_exclusao is null)"
                End If
            End If
            If sistema_base = "IPTU" Then
                ' IPTU rows are limited to the exercise year in WkExercicio, which is concatenated
                ' directly into the SQL text.
                comando = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                          "replicate('0',15 - len(dbo.tb_cadastro_iptu.numero)) + rtrim(dbo.tb_cadastro_iptu.numero) as num ," & _
                          " dbo.tb_cadastro_iptu.cadastro,dbo.tb_cadastro_iptu.contribuinte,tb_contribuinte.nome as nom_contri FROM dbo.tb_cadastro_iptu " & _
                         "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = " & _
                         "dbo.tb_logradouro.codigo inner join tb_contribuinte on tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo where tb_cadastro_iptu.EXERCICIO=" & WkExercicio
                If Ch_NaoVinculado = True Then
                    comando = comando & " and dbo.tb_cadastro_iptu.cadastro not in (select cadastro_origem from tb_vinculo_cadastros " & _
                         "where sistema_origem=2 and data_exclusao is null) and dbo.tb_cadastro_iptu.cadastro not in (select cadastro_vinculado from tb_vinculo_cadastros " & _
                         "where sistema_vinculado=2 and data_exclusao is null)"
                End If

                ' tipo applies only to IPTU. TERRENO keeps rows with no building, meaning
                ' edificacao 0 or null, and CONSTRUCAO keeps rows where edificacao is above 0.
                If tipo = "TERRENO" Then
                    comando = comando & " AND (tb_cadastro_iptu.edificacao = 0 or tb_cadastro_iptu.edificacao is null)"
                End If
                If tipo = "CONSTRUCAO" Then
                    comando = comando & " AND tb_cadastro_iptu.edificacao > 0"
                End If

            End If

            If Codlogradouro <> "" Then
                comando = comando & " AND dbo.tb_logradouro.codigo = @codlogradouro"
            End If

            ' Sorting by street name and padded number puts rows of one address next to each
            ' other, which the change detection in the loop below depends on.
            comando = comando & " ORDER BY NOME, num"

            Dim ds As New DataSet
            Dim ad As New SqlClient.SqlDataAdapter(comando, conn)

            If Codlogradouro <> "" Then
                ad.SelectCommand.Parameters.AddWithValue("@codlogradouro", Codlogradouro)
            End If

            ad.Fill(ds)

            For Each dr As DataRow In ds.Tables(0).Rows

                ' Compares with the previous row: image_tempet becomes "S" only on the first row
                ' of each street code and number pair. The first row always gets "S" because
                ' logradouro starts at 0 and numero at "".
                If logradouro = dr("codigo").ToString And numero = dr("num").ToString Then
                    image_tempet = ""
                Else
                    image_tempet = "S"
                End If

                logradouro = CInt(dr("codigo").ToString)
                nom_logrado = dr("nome").ToString
                numero = dr("num").ToString
                cadastro = CDbl(dr("cadastro").ToString)
                contribuinte = dr("contribuinte").ToString
                nom_contribuinte = dr("nom_contri").ToString

                ' Base rows are stored with cadastro_comparacao 0. The return values of GravaTmp
                ' and GerarComparacao are ignored, so failures there do not stop the report.
                GravaTmp(logradouro, nom_logrado, numero, sistema_base, cadastro, sistema_comparacao, 0, contribuinte, nom_contribuinte)

                If image_tempet = "S" Then
                    ' Comparison rows are fetched once per address, not once per base row, so an
                    ' address with several base registrations does not add duplicate comparison
                    ' rows.
                    GerarComparacao(sistema_comparacao, nom_logrado, numero, sistema_base)
                End If
                My.Application.DoEvents()

            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Inserts one link with the current user and time. The Double registration numbers are sent as
    ''' BigInt. The method opens conn if it is closed and closes it after the insert. On an
    ''' exception the connection is left in whatever state it had and "Erro" is returned.
    ''' </summary>
    Function GravarVinculos(sistema_origem As Integer, cadastro_origem As Double, sistema_vinculado As Integer, cadastro_vinculado As Double)
        Try
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "INSERT INTO tb_vinculo_cadastros(sistema_origem,cadastro_origem,sistema_vinculado,cadastro_vinculado,usuario,data_inclusao) values " & _
                                                 "(@sistema_origem,@cadastro_origem,@sistema_vinculado,@cadastro_vinculado,@usuario,@data_inclusao)"

            cm.Parameters.Add("@sistema_origem", SqlDbType.Int).Value = sistema_origem
            cm.Parameters.Add("@cadastro_origem", SqlDbType.BigInt).Value = cadastro_origem
            cm.Parameters.Add("@sistema_vinculado", SqlDbType.Int).Value = sistema_vinculado
            cm.Parameters.Add("@cadastro_vinculado", SqlDbType.BigInt).Value = cadastro_vinculado
            cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cm.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cm.ExecuteNonQuery()
            cm = Nothing
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reads the current user's scratch rows and turns them into grid rows. The first row of each
    ''' street and number becomes the base, and a later row at the same address from a different
    ''' system is paired with it through AdicionaItem. Rows from the same system as the base are
    ''' skipped.
    ''' </summary>
    Public Function GerarGrid()
        Try

            Dim logradouro As String = ""
            Dim numero As String = ""
            Dim sistema_base As String = ""
            Dim cadastro_base As Double = 0
            Dim sistema_comparacao As String = ""
            Dim cadastro_comparacao As Double = 0
            Dim logradouro_base As String = ""
            Dim logradouro_comparacao As String = ""

            Dim ds As New DataSet
            ' The query orders only by logradouro and numero, so the order of rows within one
            ' address, and with it which system supplies the base, is not fixed by the query.
            Dim ad As New SqlClient.SqlDataAdapter("select * from tb_tmp_equiparacao_endereco WHERE tb_tmp_equiparacao_endereco.wkusuario = " & WkCodUsuario & " order by logradouro,numero", conn)

            ad.Fill(ds)
            For Each dr As DataRow In ds.Tables(0).Rows
                My.Application.DoEvents()

                ' A new street or number starts a new group, and this row becomes its base.
                If logradouro <> dr("logradouro").ToString Or numero <> dr("numero").ToString Then

                    sistema_base = dr("sistema_base").ToString
                    cadastro_base = CDbl(dr("cadastro_base").ToString)
                    logradouro = dr("logradouro").ToString
                    numero = dr("numero").ToString
                    ' Builds the "code-name" contributor label that atualiza_todos compares
                    ' between the two sides.
                    logradouro_base = dr("cod_contribuinte").ToString & "-" & dr("nome").ToString

                Else

                    If logradouro = dr("logradouro").ToString And numero = dr("numero").ToString And sistema_base <> dr("sistema_base").ToString Then
                        sistema_comparacao = dr("sistema_base").ToString
                        cadastro_comparacao = CDbl(dr("cadastro_base").ToString)
                        logradouro_comparacao = dr("cod_contribuinte").ToString & "-" & dr("nome").ToString

                        AdicionaItem(logradouro, numero, sistema_base, cadastro_base, sistema_comparacao, cadastro_comparacao, logradouro_base, logradouro_comparacao)
                        sistema_base = ""
                    End If

                End If
            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Builds a grid row from eight text cells. Cells are matched to grid columns by position, so
    ''' their order must follow the grid's columns. atualiza_todos reads these columns by name:
    ''' base, contribuinte_base, cadastro_base, vinculo, contribuinte_vinculo and
    ''' cadastro_vinculado.
    ''' </summary>
    Sub AdicionaItem(endereco As String, numero As String, base As String, cadastro_base As Double, vinculo As String, cadastro_vinculado As Double,
                              contribuinte_base As String, contribuinte_vinculo As String)
        Dim row As System.Windows.Forms.DataGridViewRow = New System.Windows.Forms.DataGridViewRow()

        Dim cellendereco As New DataGridViewTextBoxCell()
        cellendereco.Value = endereco
        row.Cells.Add(cellendereco)

        Dim cellnumero As New DataGridViewTextBoxCell()
        cellnumero.Value = numero
        row.Cells.Add(cellnumero)

        Dim cellbase As New DataGridViewTextBoxCell()
        cellbase.Value = base
        row.Cells.Add(cellbase)

        Dim cellcontri As New DataGridViewTextBoxCell()
        cellcontri.Value = contribuinte_base
        row.Cells.Add(cellcontri)
        Dim cellcadastro As New DataGridViewTextBoxCell()
        cellcadastro.Value = cadastro_base
        row.Cells.Add(cellcadastro)

        Dim cellvinc As New DataGridViewTextBoxCell()
        cellvinc.Value = vinculo
        row.Cells.Add(cellvinc)
        Dim cellcontri_vin As New DataGridViewTextBoxCell()
        cellcontri_vin.Value = contribuinte_vinculo
        row.Cells.Add(cellcontri_vin)

        Dim cellcadastroVin As New DataGridViewTextBoxCell()
        cellcadastroVin.Value = cadastro_vinculado
        row.Cells.Add(cellcadastroVin)

        FrmEquiparacaoEndereco.GridItens.Rows.Add(row)

        row = Nothing
    End Sub

    ''' <summary>
    ''' Deletes every scratch row of the current user. This must run before a new GerarRelatorio, or
    ''' GerarGrid will read rows from earlier runs together with the new ones. Errors are swallowed.
    ''' </summary>
    Sub LimparTempPosicao()
        Try

            Dim cmd As New SqlClient.SqlCommand("Delete from tb_tmp_equiparacao_endereco where wkusuario = @usuario", conn)

            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmd.ExecuteNonQuery()

            conn.Close()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one scratch row for the current user. System names are first replaced by their
    ''' numeric codes, because the columns are sent as Int. A name other than the three stays as
    ''' text, cannot be converted, and the call returns "Erro".
    ''' </summary>
    Function GravaTmp(codigo_logradouro As Integer, logradouro As String, numero As String, sistema_base As String, cadastro_base As Double,
                      sistema_comparacao As String, cadastro_comparacao As Double, cod_contribuinte As Integer, nome As String)

        Try
            ' The String parameter receives the integer, so it holds "1", "2" or "3" afterwards.
            ' GerarGrid later reads these values back as text.
            If sistema_base = "AGUA" Then
                sistema_base = 1
            End If

            If sistema_base = "FISCAL" Then
                sistema_base = 3
            End If

            If sistema_base = "IPTU" Then
                sistema_base = 2
            End If

            'comparação
            If sistema_comparacao = "AGUA" Then
                sistema_comparacao = 1
            End If

            If sistema_comparacao = "FISCAL" Then
                sistema_comparacao = 3
            End If

            If sistema_comparacao = "IPTU" Then
                sistema_comparacao = 2
            End If

            ' Does nothing to numbers already padded by the SQL. Shorter values get the same
            ' 15-character zero padding, so GerarGrid groups every row by one format.
            numero = numero.PadLeft(15, "0")

            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' The insert lists no columns, so the values must follow the table's column order
            ' exactly.
            cmd.CommandText = "INSERT INTO tb_tmp_equiparacao_endereco values(@codigo_logradouro,@logradouro,@numero,@sistema_base,@cadastro_base,@sistema_comparacao,@cadastro_comparacao,@wkusuario,@cod_contribuinte,@nome)"

            cmd.Parameters.Add("@codigo_logradouro", SqlDbType.Int).Value = codigo_logradouro
            cmd.Parameters.Add("@logradouro", SqlDbType.VarChar, 100).Value = logradouro
            cmd.Parameters.Add("@numero", SqlDbType.VarChar, 30).Value = numero
            cmd.Parameters.Add("@sistema_base", SqlDbType.Int).Value = sistema_base
            cmd.Parameters.Add("@cadastro_base", SqlDbType.BigInt).Value = cadastro_base
            cmd.Parameters.Add("@sistema_comparacao", SqlDbType.Int).Value = sistema_comparacao
            cmd.Parameters.Add("@cadastro_comparacao", SqlDbType.BigInt).Value = cadastro_comparacao
            cmd.Parameters.Add("@wkusuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@cod_contribuinte", SqlDbType.Int).Value = cod_contribuinte
            cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmd.ExecuteNonQuery()
            cmd = Nothing
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Finds the registrations of sistema_comparacao at the given street name and padded number and
    ''' writes each one to the scratch table. An unknown system name leaves sql empty, Fill throws,
    ''' and "Erro" is returned.
    ''' </summary>
    Function GerarComparacao(sistema_comparacao As String, logradouro As String, numero As String, sistema_base As String)
        Try
            Dim cadastro_number As Double = 0
            Dim contribuinte As Integer = 0
            Dim nom_contribuinte As String = ""
            Dim cod_logrado As Integer = 0

            Dim sql As String = ""

            If sistema_comparacao = "AGUA" Then
                ' Matches on the street name, not on the street code. A street is therefore found
                ' even when the two systems use different codes for the same name, and the stored
                ' code comes from the comparison row.
                sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                     " replicate('0',15 - len(dbo.tb_cadlig_agua.numero)) + rtrim(dbo.tb_cadlig_agua.numero) as num, " & _
                     "dbo.tb_cadlig_agua.cadastro,dbo.tb_cadlig_agua.contribuinte,tb_contribuinte.nome as nom_contri FROM dbo.tb_cadlig_agua " & _
                     "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = " & _
                     "dbo.tb_logradouro.codigo inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " & _
                     "where dbo.tb_logradouro.nome = @logradouro and replicate('0',15 - len(dbo.tb_cadlig_agua.numero)) + rtrim(dbo.tb_cadlig_agua.numero) = @numero " & _
                     "ORDER BY NOME, NUM"
            End If

            If sistema_comparacao = "FISCAL" Then
                sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                         " replicate('0',15 - len(dbo.tb_cadastro_fiscal.numero)) + rtrim(dbo.tb_cadastro_fiscal.numero) as num, " & _
                         "dbo.tb_cadastro_fiscal.cadastro,dbo.tb_cadastro_fiscal.contribuinte,tb_contribuinte.nome as nom_contri FROM dbo.tb_cadastro_fiscal " & _
                         "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = " & _
                         "dbo.tb_logradouro.codigo inner join tb_contribuinte on tb_cadastro_fiscal.contribuinte = tb_contribuinte.codigo " & _
                         "where dbo.tb_logradouro.nome = @logradouro and replicate('0',15 - len(dbo.tb_cadastro_fiscal.numero)) + rtrim(dbo.tb_cadastro_fiscal.numero) = @numero " & _
                         "ORDER BY NOME, NUM"
            End If
            If sistema_comparacao = "IPTU" Then
                sql = "SELECT dbo.tb_logradouro.codigo, dbo.tb_logradouro.nome, " & _
                          "replicate('0',15 - len(dbo.tb_cadastro_iptu.numero)) + rtrim(dbo.tb_cadastro_iptu.numero) as num ," & _
                          " dbo.tb_cadastro_iptu.cadastro,dbo.tb_cadastro_iptu.contribuinte,tb_contribuinte.nome as nom_contri FROM dbo.tb_cadastro_iptu " & _
                         "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = " & _
                         "dbo.tb_logradouro.codigo inner join tb_contribuinte on tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo where tb_cadastro_iptu.EXERCICIO=" & WkExercicio & " and dbo.tb_logradouro.nome = @logradouro " & _
                         "and replicate('0',15 - len(dbo.tb_cadastro_iptu.numero)) + rtrim(dbo.tb_cadastro_iptu.numero) = @numero ORDER BY NOME, NUM"

            End If

            Dim ds As New DataSet
            Dim ad As New SqlClient.SqlDataAdapter(sql, conn)
            ' numero arrives already padded by GerarRelatorio's query, so it can be compared with
            ' the same padded expression here.
            ad.SelectCommand.Parameters.Add("@logradouro", SqlDbType.VarChar, 100).Value = logradouro
            ad.SelectCommand.Parameters.Add("@numero", SqlDbType.VarChar, 30).Value = numero
            ad.Fill(ds)

            For Each dr As DataRow In ds.Tables(0).Rows
                cadastro_number = dr("cadastro").ToString
                contribuinte = dr("contribuinte").ToString
                nom_contribuinte = dr("nom_contri").ToString
                cod_logrado = dr("codigo").ToString
                ' Passes sistema_comparacao as both the base and the comparison system. GerarGrid
                ' tells these rows apart from the base rows at the same address by their different
                ' sistema_base code.
                GravaTmp(cod_logrado, logradouro, numero, sistema_comparacao, cadastro_number, sistema_comparacao, 0, contribuinte, nom_contribuinte)
            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

End Class
