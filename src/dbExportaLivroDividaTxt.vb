' Exports one book of the debt register to a fixed-width text file: the tb_livro_divida rows for a
' given year and book number that have no exclusion date. Gerar loads a single joined query that
' yields one row per tribute of each debt, sorted by the debt key and then the tribute. It walks
' those rows as a control break: each change of taxpayer or seven-part debt key starts a new line,
' whose header and first tribute come from that row, and later rows of the same debt fill tribute
' slots 2 to 10. A line is written only when the next debt begins, and each debt's location text
' is fetched from a register table chosen by its system code. All queries share the connection
' conn, and the status label and Limpar reach the form through its default instance, while
' ContarLivro separately counts the live rows of a year and book.
Imports MySql.Data.MySqlClient
Imports System
Imports System.Data.SqlClient
Imports DevExpress.XtraRichEdit.Fields.Expression.Functions
Imports System.IO

Public Class dbExportaLivroDividaTxt

    ''' <summary>
    ''' Clears the year and book boxes on the form's default instance, the one VB creates for the
    ''' form's class name; the form's clear button reaches the boxes this way.
    ''' </summary>
    Public Sub Limpar()
        FrmExportaLivroDividaTxt.TxtExercicio.Text = ""
        FrmExportaLivroDividaTxt.TxtNumeroLivro.Text = ""
    End Sub

    ''' <summary>
    ''' Counts the rows of the year and book that have no exclusion date. With no declared return
    ''' type the function returns Object, holding the Integer count. Both arguments are Integers, so
    ''' the concatenated SQL can only contain their digits; for example year 2020 and book 5 give
    ''' "exercicio = 2020 and livro = 5".
    ''' </summary>
    Public Function ContarLivro(ByVal exercicio As Integer, ByVal livro As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_livro_divida where exercicio = " & exercicio & " and livro = " & livro & " and dt_exclusao is null"
            cmd.Connection = conn
            ' The shared connection is opened only if it is closed, and it is closed after the
            ' count even when it was already open on entry.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' COUNT(*) always yields one value, which is zero when no row matches.
            Dim contalivros As Integer = cmd.ExecuteScalar()
            conn.Close()
            Return contalivros

        Catch ex As Exception
            ' Any failure, whether opening the connection or running the query, is reported as 0,
            ' the same as a book with no rows.
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns an empty string on success and the text Erro on any exception, and the form shows
    ''' either as is. With no matching rows no file is created, and the empty string is still
    ''' returned. The variables below hold the previous debt's key, the header being built and up to
    ''' ten tribute slots, and they live across loop passes, which the control break needs.
    ''' </summary>
    Public Function Gerar(ByVal exercicio As Integer, ByVal livro As Integer)
        Try
            Dim wdados As String = ""
            Dim Wexercicio As Integer = 0
            Dim Wlivro As String = ""
            Dim wfolha As String = ""

            ' wcadastro is the taxpayer part of the break key compared with each row;
            ' wcontribuinte holds the same value and is the register key for system 6. These start
            ' at 0 and the string keys start empty, so the first row starts a record as long as
            ' its key fields are not empty and its taxpayer is not 0.
            Dim wcontribuinte As Integer = 0
            Dim wcadastro As Integer = 0
            Dim WSistema As String = ""
            Dim Wseqsistema As String = ""
            Dim wano As String = ""
            Dim wmes As String = ""
            Dim WParcela As String = ""
            Dim WCDDivida As String = ""
            Dim WCDSubDivida As String = ""
            Dim wring1 As String = ""
            Dim wcpf As String = ""
            Dim wcnpj As String = ""
            Dim wlogradouro As String = ""
            Dim wnumero As String = ""
            Dim wbairro As String = ""
            Dim wcidnome As String = ""
            Dim westadosigla As String = ""
            Dim wcep As String = ""
            Dim wdescricao As String = ""
            Dim wsistema_txt As String = ""
            Dim wseqsistema_txt As String = ""
            Dim wano_txt As String = ""
            Dim wmes_txt As String = ""
            Dim wparcela_txt As String = ""
            Dim wcddivida_txt As String = ""
            Dim wcdsubdivida_txt As String = ""
            Dim Wlocalizacao As String = ""
            Dim wVencimento As String = ""
            Dim wValor As String = ""
            Dim wdata_inscricao_divida As String = ""

            ' Slot 1 is filled from the first row of each debt, and slots 2 to 10 from the later
            ' rows. Values start as 0,00, so an unused slot is written as zero: removing the comma
            ' gives 000, which is then padded to fifteen zeros.
            Dim wtrib1 As String = ""
            Dim wdescr_trib1 As String = ""
            Dim wvlr_trib1 As String = "0,00"

            Dim wtrib2 As String = ""
            Dim wdescr_trib2 As String = ""
            Dim wvlr_trib2 As String = "0,00"

            Dim wtrib3 As String = ""
            Dim wdescr_trib3 As String = ""
            Dim wvlr_trib3 As String = "0,00"

            Dim wtrib4 As String = ""
            Dim wdescr_trib4 As String = ""
            Dim wvlr_trib4 As String = "0,00"

            Dim wtrib5 As String = ""
            Dim wdescr_trib5 As String = ""
            Dim wvlr_trib5 As String = "0,00"

            Dim wtrib6 As String = ""
            Dim wdescr_trib6 As String = ""
            Dim wvlr_trib6 As String = "0,00"

            Dim wtrib7 As String = ""
            Dim wdescr_trib7 As String = ""
            Dim wvlr_trib7 As String = "0,00"

            Dim wtrib8 As String = ""
            Dim wdescr_trib8 As String = ""
            Dim wvlr_trib8 As String = "0,00"

            Dim wtrib9 As String = ""
            Dim wdescr_trib9 As String = ""
            Dim wvlr_trib9 As String = "0,00"

            Dim wtrib10 As String = ""
            Dim wdescr_trib10 As String = ""
            Dim wvlr_trib10 As String = "0,00"

            ' Set to S once a header has been built, meaning a record is pending and must be
            ' written when the key next changes; it is empty before the first row.
            Dim wqual As String = ""

            Dim ds As New DataSet
            ' Gives one row per tribute of each debt, with the taxpayer, city, state, system and
            ' tribute names joined in. The WHERE test on tb_cadastro_financeiro_seq.valor>0 drops
            ' zero tributes, and it also drops debts with no tribute row, since a missing
            ' left-join row fails the test. The ORDER BY on the debt key and then the tribute
            ' keeps each debt's tributes together, which the break loop below relies on to gather
            ' them into one line.
            Dim da As New SqlDataAdapter("SELECT dbo.tb_livro_divida.exercicio, dbo.tb_livro_divida.livro, dbo.tb_livro_divida.folha, dbo.tb_livro_divida.contribuinte,dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, dbo.tb_contribuinte.cnpj, dbo.tb_contribuinte.logradouro, dbo.tb_contribuinte.numero, dbo.tb_contribuinte.bairro, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_contribuinte.cep, dbo.tb_sistemas.descricao, dbo.tb_livro_divida.sistema, dbo.tb_livro_divida.seqsistema, dbo.tb_livro_divida.ano, dbo.tb_livro_divida.mes, dbo.tb_livro_divida.parcela, dbo.tb_livro_divida.cddivida, dbo.tb_livro_divida.cdsubdivida,dbo.tb_livro_divida.vencimento, dbo.tb_livro_divida.valor, dbo.tb_livro_divida.data_inscricao_divida, dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_tributos.descricao AS trib_descr, dbo.tb_cadastro_financeiro_seq.valor AS valor_tributo FROM dbo.tb_livro_divida left JOIN dbo.tb_cadastro_financeiro_seq ON dbo.tb_livro_divida.sistema = dbo.tb_cadastro_financeiro_seq.sistema AND dbo.tb_livro_divida.seqsistema = dbo.tb_cadastro_financeiro_seq.seqsistema AND dbo.tb_livro_divida.ano = dbo.tb_cadastro_financeiro_seq.ano AND dbo.tb_livro_divida.mes = dbo.tb_cadastro_financeiro_seq.mes AND dbo.tb_livro_divida.parcela = dbo.tb_cadastro_financeiro_seq.parcela AND dbo.tb_livro_divida.cddivida = dbo.tb_cadastro_financeiro_seq.cddivida AND dbo.tb_livro_divida.cdsubdivida = dbo.tb_cadastro_financeiro_seq.cdsubdivida left JOIN dbo.tb_contribuinte ON dbo.tb_livro_divida.contribuinte = dbo.tb_contribuinte.codigo left JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID left JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID left JOIN dbo.tb_sistemas ON dbo.tb_livro_divida.sistema = dbo.tb_sistemas.codigo left JOIN dbo.tb_tributos ON dbo.tb_cadastro_financeiro_seq.ano = dbo.tb_tributos.exercicio AND dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_tributos.sistema AND dbo.tb_cadastro_financeiro_seq.tributo = dbo.tb_tributos.tributo WHERE dbo.tb_livro_divida.dt_exclusao IS NULL and dbo.tb_cadastro_financeiro_seq.valor>0 and dbo.tb_livro_divida.exercicio=@exercicio and dbo.tb_livro_divida.livro=@livro ORDER BY dbo.tb_cadastro_financeiro_seq.sistema ASC, dbo.tb_cadastro_financeiro_seq.seqsistema ASC, dbo.tb_cadastro_financeiro_seq.ano ASC, dbo.tb_cadastro_financeiro_seq.mes ASC, dbo.tb_cadastro_financeiro_seq.parcela ASC, dbo.tb_cadastro_financeiro_seq.cddivida ASC, dbo.tb_cadastro_financeiro_seq.cdsubdivida ASC, dbo.tb_cadastro_financeiro_seq.tributo ASC", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@livro", SqlDbType.BigInt).Value = livro
            da.Fill(ds)
            ' With no rows, nothing is written and Gerar still returns an empty string.
            If ds.Tables(0).Rows.Count > 0 Then
                ' A record is written when the next one starts, so a copy of the last row under
                ' another taxpayer closes the loop and the last record is written too.
                Dim fim As DataRow = ds.Tables(0).NewRow()
                fim.ItemArray = ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1).ItemArray
                fim("contribuinte") = -1
                ' The copied row also becomes the header of a final record, but no later row
                ' follows to write it, so it only costs its location lookup.
                ds.Tables(0).Rows.Add(fim)
                Dim saveFileDialog_Renamed As SaveFileDialog
                ' Gera txt
                saveFileDialog_Renamed = New SaveFileDialog
                ' The dialog is never shown; FileName only carries the output path, in the
                ' program's folder. Year and book are appended with no separator, so year 2020,
                ' book 5 gives ...LivroDivida20205.txt.
                saveFileDialog_Renamed.InitialDirectory = "C:\NorlevoSoftware\LivroDivida" & exercicio & livro & ".txt"
                saveFileDialog_Renamed.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"
                ' FileMode.Create below replaces any earlier file of the same name, so exporting
                ' the same year and book twice keeps only the latest run.
                saveFileDialog_Renamed.FileName = Application.StartupPath & "\LivroDivida" & exercicio & livro & ".txt"
                Dim ArqSaida As StreamWriter = _
                    New StreamWriter(New IO.FileStream(saveFileDialog_Renamed.FileName, _
                                                       FileMode.Create), System.Text.Encoding.Default)

                ' Walks the rows in query order, including the closing copy added above.
                For Each row As DataRow In ds.Tables(0).Rows
                    ' Each row is compared with the key of the debt being built: taxpayer, system,
                    ' sequence, year, month, instalment, debt code and sub-code. Any difference
                    ' starts a new record, while equal keys mean another tribute of the same debt.
                    ' For example, two rows of one debt with tributes 1 and 7 put tribute 1 in
                    ' slot 1 through this branch and tribute 7 in slot 2 through the Else branch.
                    If wcadastro <> row("contribuinte").ToString() Or _
                       WSistema <> row("sistema").ToString() Or _
                       Wseqsistema <> row("seqsistema").ToString() Or _
                       wano <> row("ano").ToString() Or _
                       wmes <> row("mes").ToString() Or _
                       WParcela <> row("parcela").ToString() Or _
                       WCDDivida <> row("cddivida").ToString() Or _
                       WCDSubDivida <> row("cdsubdivida").ToString() Then
                        ' Writes the pending record before starting the next one; on the first row
                        ' nothing is pending yet, so nothing is written.
                        If wqual = "S" Then
                            ' Shows the padded sequence number of the record being written and
                            ' lets the form repaint during a long export.
                            FrmExportaLivroDividaTxt.LblStatus.Text = wseqsistema_txt
                            FrmExportaLivroDividaTxt.Refresh()
                            My.Application.DoEvents()
                            ' Slots 2 to 10 are padded here, at write time, because the Else
                            ' branch stores raw values. Codes get zeros on the left to five
                            ' digits, descriptions get spaces to 50 columns, and values lose the
                            ' comma and get zeros on the left to 15, so 123,45 becomes 12345 and
                            ' then 000000000012345. PadLeft and PadRight do not cut, so unlike
                            ' slot 1 a description longer than 50 characters widens the line.
                            wtrib2 = wtrib2.PadLeft(5, "0")
                            wdescr_trib2 = wdescr_trib2.PadRight(50, " ")
                            wvlr_trib2 = Replace(wvlr_trib2.ToString(), ",", "").PadLeft(15, "0")

                            wtrib3 = wtrib3.PadLeft(5, "0")
                            wdescr_trib3 = wdescr_trib3.PadRight(50, " ")
                            wvlr_trib3 = Replace(wvlr_trib3.ToString(), ",", "").PadLeft(15, "0")

                            wtrib4 = wtrib4.PadLeft(5, "0")
                            wdescr_trib4 = wdescr_trib4.PadRight(50, " ")
                            wvlr_trib4 = Replace(wvlr_trib4.ToString(), ",", "").PadLeft(15, "0")

                            wtrib5 = wtrib5.PadLeft(5, "0")
                            wdescr_trib5 = wdescr_trib5.PadRight(50, " ")
                            wvlr_trib5 = Replace(wvlr_trib5.ToString(), ",", "").PadLeft(15, "0")

                            wtrib6 = wtrib6.PadLeft(5, "0")
                            wdescr_trib6 = wdescr_trib6.PadRight(50, " ")
                            wvlr_trib6 = Replace(wvlr_trib6.ToString(), ",", "").PadLeft(15, "0")

                            wtrib7 = wtrib7.PadLeft(5, "0")
                            wdescr_trib7 = wdescr_trib7.PadRight(50, " ")
                            wvlr_trib7 = Replace(wvlr_trib7.ToString(), ",", "").PadLeft(15, "0")

                            wtrib8 = wtrib8.PadLeft(5, "0")
                            wdescr_trib8 = wdescr_trib8.PadRight(50, " ")
                            wvlr_trib8 = Replace(wvlr_trib8.ToString(), ",", "").PadLeft(15, "0")

                            wtrib9 = wtrib9.PadLeft(5, "0")
                            wdescr_trib9 = wdescr_trib9.PadRight(50, " ")
                            wvlr_trib9 = Replace(wvlr_trib9.ToString(), ",", "").PadLeft(15, "0")

                            wtrib10 = wtrib10.PadLeft(5, "0")
                            wdescr_trib10 = wdescr_trib10.PadRight(50, " ")
                            wvlr_trib10 = Replace(wvlr_trib10.ToString(), ",", "").PadLeft(15, "0")

                            ' Slots 2 to 10 follow the header in order, each as code, description
                            ' and value, taking 70 columns per slot (5 + 50 + 15).
                            wdados = wdados & wtrib2

                            wdados = wdados & wdescr_trib2

                            wdados = wdados & wvlr_trib2

                            wdados = wdados & wtrib3

                            wdados = wdados & wdescr_trib3

                            wdados = wdados & wvlr_trib3

                            wdados = wdados & wtrib4

                            wdados = wdados & wdescr_trib4

                            wdados = wdados & wvlr_trib4

                            wdados = wdados & wtrib5

                            wdados = wdados & wdescr_trib5

                            wdados = wdados & wvlr_trib5

                            wdados = wdados & wtrib6

                            wdados = wdados & wdescr_trib6

                            wdados = wdados & wvlr_trib6

                            wdados = wdados & wtrib7

                            wdados = wdados & wdescr_trib7

                            wdados = wdados & wvlr_trib7

                            wdados = wdados & wtrib8

                            wdados = wdados & wdescr_trib8

                            wdados = wdados & wvlr_trib8

                            wdados = wdados & wtrib9

                            wdados = wdados & wdescr_trib9

                            wdados = wdados & wvlr_trib9

                            wdados = wdados & wtrib10

                            wdados = wdados & wdescr_trib10

                            wdados = wdados & wvlr_trib10

                            ' VB names ignore case, so wlocalizacao is the Wlocalizacao declared
                            ' above. Padding and then Mid gives exactly 200 columns, cutting
                            ' longer text, and the location ends the line.
                            wdados = wdados & Mid(wlocalizacao.PadRight(200, " "), 1, 200)

                            ' One line is written per debt.
                            ArqSaida.WriteLine(wdados)

                            ' Every slot starts free again, as declared: the Else branch fills the
                            ' first slot whose code is empty, so leftover codes would push the next
                            ' record's items toward slot 10, and a slot the next record leaves free
                            ' is written with a blank description and a zero value. The location
                            ' starts blank too, for a record whose register has none.
                            wdados = ""
                            wqual = ""
                            wlocalizacao = ""

                            wtrib1 = ""
                            wtrib2 = ""
                            wtrib3 = ""
                            wtrib4 = ""
                            wtrib5 = ""
                            wtrib6 = ""
                            wtrib7 = ""
                            wtrib8 = ""
                            wtrib9 = ""
                            wtrib10 = ""
                            wdescr_trib2 = "" : wdescr_trib3 = "" : wdescr_trib4 = "" : wdescr_trib5 = "" : wdescr_trib6 = "" : wdescr_trib7 = "" : wdescr_trib8 = "" : wdescr_trib9 = "" : wdescr_trib10 = ""
                            wvlr_trib2 = "0,00" : wvlr_trib3 = "0,00" : wvlr_trib4 = "0,00" : wvlr_trib5 = "0,00" : wvlr_trib6 = "0,00" : wvlr_trib7 = "0,00" : wvlr_trib8 = "0,00" : wvlr_trib9 = "0,00" : wvlr_trib10 = "0,00"


                        End If

                        ' Builds the new record's header in the order of the file layout. The year
                        ' is written as the integer's text, without padding.
                        wexercicio = row("exercicio").ToString()
                        wdados = wexercicio

                        ' The book is zero-padded to three digits, so book 5 becomes 005. The
                        ' sheet that follows is right-padded to at least 15 columns but is not
                        ' cut.
                        wlivro = row("livro").ToString().PadLeft(3, "0")
                        wdados = wdados & wlivro

                        wfolha = row("folha").ToString().PadRight(15, " ")
                        wdados = wdados & wfolha

                        wcontribuinte = row("contribuinte").ToString()
                        wcadastro = row("contribuinte").ToString()

                        ' PadRight followed by Mid(1, n) yields exactly n columns, filling short
                        ' text with spaces and cutting long text, so the name always takes 150
                        ' columns. CPF and CNPJ below are only padded to 20 and are not cut.
                        wring1 = row("nome").ToString().PadRight(150, " ")
                        wdados = wdados & Mid(wring1, 1, 150)

                        wcpf = row("cpf").ToString().PadRight(20, " ")
                        wdados = wdados & wcpf

                        wcnpj = row("cnpj").ToString().PadRight(20, " ")
                        wdados = wdados & wcnpj

                        wlogradouro = row("logradouro").ToString().PadRight(200, " ")
                        wdados = wdados & Mid(wlogradouro, 1, 200)

                        wnumero = row("numero").ToString().PadRight(10, " ")
                        wdados = wdados & Mid(wnumero, 1, 10)

                        wbairro = row("bairro").ToString().PadRight(80, " ")
                        wdados = wdados & Mid(wbairro, 1, 80)

                        wcidnome = row("cidnome").ToString().PadRight(100, " ")
                        wdados = wdados & Mid(wcidnome, 1, 100)

                        ' The state takes two columns and the postal code nine, and both are cut
                        ' by Mid.
                        westadosigla = row("estadosigla").ToString().PadRight(2, " ")
                        wdados = wdados & Mid(westadosigla, 1, 2)

                        wcep = row("cep").ToString().PadRight(9, " ")
                        wdados = wdados & Mid(wcep, 1, 9)

                        ' These 50 columns hold the system name from tb_sistemas.
                        wdescricao = row("descricao").ToString().PadRight(50, " ")
                        wdados = wdados & Mid(wdescricao, 1, 50)


                        ' Each key part is kept twice: the raw text in the break-key variable for
                        ' the comparison at the top of the loop, and a zero-padded copy for the
                        ' file. The widths are system 3, sequence 9, year 4, month 2, instalment
                        ' 3, debt code 2 and sub-code 2. For example, system 2 with sequence 1234
                        ' is written as 002000001234.
                        WSistema = row("sistema").ToString()
                        wsistema_txt = row("sistema").ToString().PadLeft(3, "0")
                        wdados = wdados & wsistema_txt


                        Wseqsistema = row("seqsistema").ToString()
                        wseqsistema_txt = row("seqsistema").ToString().PadLeft(9, "0")
                        wdados = wdados & wseqsistema_txt

                        wano = row("ano").ToString()
                        wano_txt = row("ano").ToString().PadLeft(4, "0")
                        wdados = wdados & wano_txt

                        wmes = row("mes").ToString()
                        wmes_txt = row("mes").ToString().PadLeft(2, "0")
                        wdados = wdados & wmes_txt

                        WParcela = row("parcela").ToString()
                        wparcela_txt = row("parcela").ToString().PadLeft(3, "0")
                        wdados = wdados & wparcela_txt

                        WCDDivida = row("cddivida").ToString()
                        wcddivida_txt = row("cddivida").ToString().PadLeft(2, "0")
                        wdados = wdados & wcddivida_txt


                        WCDSubDivida = row("cdsubdivida").ToString()
                        wcdsubdivida_txt = row("cdsubdivida").ToString().PadLeft(2, "0")
                        wdados = wdados & wcdsubdivida_txt


                        ' Takes the first ten characters of the value's text form, which for a
                        ' date with a time drops the time; the order of day, month and year
                        ' follows the machine's culture. A null due date cannot be converted to
                        ' text by Mid, so it raises an error and Gerar returns Erro.
                        wVencimento = Mid(row("vencimento"), 1, 10)

                        wdados = wdados & wVencimento
                        ' The amount loses its comma and is zero-padded on the left to 15, so the
                        ' digits after the comma become implied decimals: 1500,00 is written as
                        ' 000000000150000.
                        wvalor = Replace(row("valor").ToString(), ",", "").PadLeft(15, "0")
                        wdados = wdados & wvalor

                        ' The inscription date is taken the same way as the due date, as its first
                        ' ten characters.
                        wdata_inscricao_divida = Mid(row("data_inscricao_divida"), 1, 10)
                        wdados = wdados & wdata_inscricao_divida

                        ' The first row of each debt puts slot 1 straight into the header, already
                        ' padded; the later rows of the debt go to slots 2 to 10 through the Else
                        ' branch.
                        wtrib1 = row("tributo").ToString().PadLeft(5, "0")
                        wdados = wdados & wtrib1

                        wdescr_trib1 = row("trib_descr").ToString().PadRight(50, " ")

                        wdados = wdados & Mid(wdescr_trib1, 1, 50)

                        ' The tribute value is formatted like the debt amount above.
                        wvlr_trib1 = Replace(row("valor_tributo").ToString(), ",", "").PadLeft(15, "0")
                        wdados = wdados & wvlr_trib1

                        ' The location text comes from a register chosen by the system code: codes
                        ' 1 to 6 and 8 have lookups, and any other code leaves the location blank.
                        ' WSistema holds text, so VB converts it for these numeric comparisons.
                        ' Every lookup takes only the first row found, and when no row is found
                        ' the location stays blank from the reset.
                        If WSistema = 1 Then
                            '*******************************************
                            Dim ds1 As New DataSet
                            Dim row1 As DataRow
                            Dim da1 As New SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.complemento from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", conn)
                            da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                            ' The debt's sequence number is the register code that is looked up.
                            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Wseqsistema
                            da1.Fill(ds1)
                            If ds1.Tables(0).Rows.Count > 0 Then
                                row1 = ds1.Tables(0).Rows(0)
                                ' Joins the street code, street name, number, district and
                                ' complement into one text, which is cut to 200 columns when
                                ' written.
                                wlocalizacao = row1("cod_logradouro").ToString() & "-" & row1("nome").ToString() & ", N.º " & row1("numero").ToString() & _
                                                        "   Bairro: " & row1("bairro").ToString() & "   Compl: " & row1("complemento").ToString()
                            End If
                            ds1 = Nothing
                            row1 = Nothing
                            da1 = Nothing
                            '***********************************************
                        End If
                        If WSistema = 2 Then
                            '*******************************************
                            Dim ds1 As New DataSet
                            Dim row1 As DataRow
                            ' This register is also filtered by year, but the year comes from
                            ' WkExercicio rather than from the exercicio argument, so the location
                            ' is taken from the register row for that year.
                            Dim da1 As New SqlDataAdapter("select tb_cadastro_iptu.compromissario,tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao,tb_cadastro_iptu.lote_escritura,tb_cadastro_iptu.complemento,tb_cadastro_iptu.compromissario from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                            da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Wseqsistema
                            da1.Fill(ds1)
                            If ds1.Tables(0).Rows.Count > 0 Then
                                row1 = ds1.Tables(0).Rows(0)
                                ' When WkCodFirma is 62, the lot fields are written in a different
                                ' order and with different labels: the deed lot comes before the
                                ' inscription, instead of the inscription lot coming first.
                                If WkCodFirma = 62 Then
                                    wlocalizacao = row1("codigo_logradouro").ToString() & "-" & row1("nome").ToString() & ", N.º " & row1("numero").ToString() & _
                                        "   Bairro: " & row1("bairro").ToString() & "  Quadra: " & row1("quadra").ToString() & " Lote Escr.: " & row1("lote_escritura").ToString() & _
                                        "  Inscr.: " & row1("lote_inscricao").ToString() & "  Compl.: " & row1("complemento").ToString()
                                Else
                                    wlocalizacao = row1("codigo_logradouro").ToString() & "-" & row1("nome").ToString() & ", N.º " & row1("numero").ToString() & _
                                           "   Bairro: " & row1("bairro").ToString() & "  Quadra: " & row1("quadra").ToString() & "  Lote: " & row1("lote_inscricao").ToString() & _
                                           " Lote Escr.: " & row1("lote_escritura").ToString() & "  Compl.: " & row1("complemento").ToString()
                                End If
                            End If
                            ds1 = Nothing
                            row1 = Nothing
                            da1 = Nothing
                            '***********************************************
                        End If
                        ' Systems 3, 4 and 8 share the same register lookup, keyed by the sequence
                        ' number.
                        If WSistema = 3 Or WSistema = 4 Or WSistema = 8 Then
                            '*******************************************
                            Dim ds1 As New DataSet
                            Dim row1 As DataRow
                            Dim da1 As New SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro,tb_cadastro_fiscal.complemento from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Wseqsistema
                            da1.Fill(ds1)
                            If ds1.Tables(0).Rows.Count > 0 Then
                                row1 = ds1.Tables(0).Rows(0)
                                wlocalizacao = row1("logradouro").ToString() & "-" & row1("nome").ToString() & ", N.º " & row1("numero").ToString() & _
                                                        "   Bairro: " & row1("bairro").ToString() & "   Compl: " & row1("complemento").ToString()
                            End If
                            ds1 = Nothing
                            row1 = Nothing
                            da1 = Nothing
                            '***********************************************
                        End If
                        If WSistema = 5 Then
                            '*******************************************
                            Dim ds1 As New DataSet
                            Dim row1 As DataRow
                            ' This register gives the property name and its location text, which
                            ' are joined by a hyphen.
                            Dim da1 As New SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)

                            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Wseqsistema
                            da1.Fill(ds1)
                            If ds1.Tables(0).Rows.Count > 0 Then
                                row1 = ds1.Tables(0).Rows(0)
                                wlocalizacao = row1("nome_propriedade").ToString() & "-" & row1("localizacao").ToString()
                            End If
                            ds1 = Nothing
                            row1 = Nothing
                            da1 = Nothing
                            '***********************************************
                        End If
                        If WSistema = 6 Then
                            '*******************************************
                            Dim ds1 As New DataSet
                            Dim row1 As DataRow
                            ' System 6 reads the taxpayer's own address, keyed by the taxpayer
                            ' code rather than the sequence number. There is no street-name join,
                            ' so the street is written as stored.
                            Dim da1 As New SqlDataAdapter("select logradouro,numero,bairro,complemento from tb_contribuinte where codigo=@cadastro", conn)

                            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcontribuinte
                            da1.Fill(ds1)
                            If ds1.Tables(0).Rows.Count > 0 Then
                                row1 = ds1.Tables(0).Rows(0)
                                wlocalizacao = row1("logradouro").ToString() & ", N.º " & row1("numero").ToString() & _
                                                        "   Bairro: " & row1("bairro").ToString() & "   Compl: " & row1("complemento").ToString()
                            End If
                            ds1 = Nothing
                            row1 = Nothing
                            da1 = Nothing
                            '***********************************************
                        End If

                        ' Marks the header as pending, so it is written when the key next changes.
                        wqual = "S"

                    Else
                        ' The row belongs to the same debt as the previous one, so its tribute
                        ' goes, unpadded, into the first slot from 2 to 9 whose code is still
                        ' empty.
                        If wtrib2 = "" Then
                            wtrib2 = row("tributo").ToString()
                            wdescr_trib2 = row("trib_descr").ToString()
                            wvlr_trib2 = row("valor_tributo").ToString()

                        Else
                            If wtrib3 = "" Then
                                wtrib3 = row("tributo").ToString()
                                wdescr_trib3 = row("trib_descr").ToString()
                                wvlr_trib3 = row("valor_tributo").ToString()

                            Else
                                If wtrib4 = "" Then
                                    wtrib4 = row("tributo").ToString()
                                    wdescr_trib4 = row("trib_descr").ToString()
                                    wvlr_trib4 = row("valor_tributo").ToString()

                                Else
                                    If wtrib5 = "" Then
                                        wtrib5 = row("tributo").ToString()
                                        wdescr_trib5 = row("trib_descr").ToString()
                                        wvlr_trib5 = row("valor_tributo").ToString()

                                    Else
                                        If wtrib6 = "" Then
                                            wtrib6 = row("tributo").ToString()
                                            wdescr_trib6 = row("trib_descr").ToString()
                                            wvlr_trib6 = row("valor_tributo").ToString()

                                        Else

                                            If wtrib7 = "" Then
                                                wtrib7 = row("tributo").ToString()
                                                wdescr_trib7 = row("trib_descr").ToString()
                                                wvlr_trib7 = row("valor_tributo").ToString()

                                            Else
                                                If wtrib8 = "" Then
                                                    wtrib8 = row("tributo").ToString()
                                                    wdescr_trib8 = row("trib_descr").ToString()
                                                    wvlr_trib8 = row("valor_tributo").ToString()

                                                Else
                                                    If wtrib9 = "" Then
                                                        wtrib9 = row("tributo").ToString()
                                                        wdescr_trib9 = row("trib_descr").ToString()
                                                        wvlr_trib9 = row("valor_tributo").ToString()

                                                    Else
                                                        ' Every tribute past the ninth lands in slot 10 and
                                                        ' overwrites it, so a debt with 11 tributes keeps
                                                        ' only the 11th in slot 10.
                                                        wtrib10 = row("tributo").ToString()
                                                        wdescr_trib10 = row("trib_descr").ToString()
                                                        wvlr_trib10 = row("valor_tributo").ToString()
                                                    End If

                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If


                        End If

                    End If
                Next
                ' Flushes and closes the file; the last real debt has already been written, when
                ' the closing copy broke the key.
                ArqSaida.Close()
            End If
            ' Success, which includes the case with no rows.
            Return ""

        Catch ex As Exception
            ' Any exception, whether from the query, a lookup, a conversion or the file, ends the
            ' export with Erro, and the exception's message is not passed on.
            Return "Erro"

        End Try

    End Function

End Class
