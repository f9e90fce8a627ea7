' Converts and corrects data in the tax database through button handlers on the conversion form.
' One handler renumbers water-service taxpayers against the main taxpayer table, another copies
' historical land and building areas into IPTU registrations, and a third recomputes book and page
' numbers for debt entries of a typed year. Each handler loads its whole source table into a
' DataSet first, then sends one parameterized command per row through the shared connection conn,
' which each step opens if closed and closes again. A helper strips accented letters from text.
Imports System
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gives every row of tb_contribuinte_agua a code. A row that matches a main taxpayer by
    ''' trimmed name and by each of its non-empty documents takes that taxpayer's code, with
    ''' importar "N". Any other row, including one with no cpf, cnpj or rg, takes the next new code,
    ''' with importar "S".
    ''' </summary>
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        Dim ds As New DataSet
        Dim strsql As String = ""
        Dim codigo As Integer = 0
        Dim cpf As String = ""
        Dim cnpj As String = ""
        Dim rg As String = ""
        Dim nome As String = ""
        ' New codes count up from 2312 and advance after each call that hands one out, whether or
        ' not that update matched a row.
        Dim NovoCodigo As Integer = 2312
        Dim CodigoIptu As Integer = 0
        Dim atualiza As String = ""
        Dim sqlWhere As String = ""
        strsql = "select * from tb_contribuinte_agua order by codigo"
        Dim da As New SqlDataAdapter(strsql, conn)
        da.Fill(ds)
        ' All rows are read before any update, so codigo holds the value as loaded, not as
        ' renumbered by earlier iterations.
        For Each solicitante_row As DataRow In ds.Tables(0).Rows
            codigo = solicitante_row("codigo")
            cpf = Trim(solicitante_row("cpf"))
            cnpj = Trim(solicitante_row("cnpj"))
            rg = Trim(solicitante_row("rg"))
            nome = Trim(solicitante_row("nome"))

            ' A name alone is not enough to match, so a row with no document goes straight to a
            ' new code.
            If cpf <> "" Or cnpj <> "" Or rg <> "" Then
                Dim cm As New SqlCommand("", conn)
                ' Only documents that are filled in become conditions, so an empty cpf never rules
                ' out a taxpayer whose cpf is set.
                sqlWhere = "select count(*) from tb_contribuinte where rtrim(ltrim(nome))=@nome "
                If cpf <> "" Then
                    sqlWhere = sqlWhere & " and cpf=@cpf "
                End If
                If rg <> "" Then
                    sqlWhere = sqlWhere & " and rg=@rg "
                End If
                If cnpj <> "" Then
                    sqlWhere = sqlWhere & " and cnpj=@cnpj "
                End If
                cm.CommandText = sqlWhere
                cm.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
                If cpf <> "" Then
                    cm.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
                End If
                If rg <> "" Then
                    cm.Parameters.Add("@rg", SqlDbType.VarChar).Value = rg
                End If
                If cnpj <> "" Then
                    cm.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
                End If
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' The count query and the select below build the same filter, so a positive count
                ' means the select returns at least one row.
                Dim existe As Integer = cm.ExecuteScalar
                conn.Close()
                If existe > 0 Then
                    Dim ds_iptu As New DataSet
                    sqlWhere = "select codigo from tb_contribuinte where rtrim(ltrim(nome))=@nome "
                    If cpf <> "" Then
                        sqlWhere = sqlWhere & " and cpf=@cpf "
                    End If
                    If rg <> "" Then
                        sqlWhere = sqlWhere & " and rg=@rg "
                    End If
                    If cnpj <> "" Then
                        sqlWhere = sqlWhere & " and cnpj=@cnpj "
                    End If
                    Dim da_iptu As New SqlDataAdapter(sqlWhere, conn)
                    da_iptu.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
                    If cpf <> "" Then
                        da_iptu.SelectCommand.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
                    End If
                    If rg <> "" Then
                        da_iptu.SelectCommand.Parameters.Add("@rg", SqlDbType.VarChar).Value = rg
                    End If
                    If cnpj <> "" Then
                        da_iptu.SelectCommand.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
                    End If
                    da_iptu.Fill(ds_iptu)
                    ' When several taxpayers match, each code is passed in turn, but only the
                    ' first update can apply. That update sets importar, and
                    ' AtualizaContribuinteAgua only touches rows whose importar is still null.
                    For Each solicitante_iptu As DataRow In ds_iptu.Tables(0).Rows
                        CodigoIptu = solicitante_iptu("codigo").ToString()
                        atualiza = "N"
                        AtualizaContribuinteAgua(codigo, atualiza, CodigoIptu)

                    Next
                Else
                    atualiza = "S"
                    AtualizaContribuinteAgua(codigo, atualiza, NovoCodigo)
                    NovoCodigo = NovoCodigo + 1
                End If
            Else
                atualiza = "S"
                AtualizaContribuinteAgua(codigo, atualiza, NovoCodigo)
                NovoCodigo = NovoCodigo + 1
            End If

        Next
        MsgBox("Final da Operação ", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Renumbers one water taxpayer and records how its code was chosen. The "IMPORTAR is null"
    ''' condition means each row changes at most once. For example, a row already given 2312 is not
    ''' hit again when a later row whose original code is 2312 is processed, and a second run leaves
    ''' marked rows as they are.
    ''' </summary>
    Public Sub AtualizaContribuinteAgua(ByVal CodigoAgua As Integer, ByVal atualiza As String, ByVal NovoCodigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_contribuinte_agua set importar = @importar,codigo=@novocodigo where codigo = @codigoagua AND IMPORTAR is null"
        cmd.Parameters.Add("@importar", SqlDbType.VarChar).Value = atualiza
        cmd.Parameters.Add("@novocodigo", SqlDbType.Int).Value = NovoCodigo
        cmd.Parameters.Add("@codigoagua", SqlDbType.Int).Value = CodigoAgua
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Copies land and building areas from the value history, for years up to 2016, into the
    ''' matching exercise and registration of tb_cadastro_iptu, one update per history row.
    ''' Registrations with no matching history row stay unchanged.
    ''' </summary>
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        Dim ds As New DataSet
        Dim strsql As String = ""
        Dim iptu As Double = 0
        Dim exercicio As Integer = 0
        Dim terreno As Decimal = 0
        Dim edificacao As Decimal = 0
        strsql = "SELECT ano_hvv,COD_IPT_HVV,ARETERRI_HVV,AREEDI_HVV from IP_HIS_VVENAL where ANO_HVV <=2016 order by COD_IPT_HVV,ANO_HVV"
        Dim da As New SqlDataAdapter(strsql, conn)
        da.Fill(ds)
        For Each solicitante_row As DataRow In ds.Tables(0).Rows
            iptu = solicitante_row("COD_IPT_HVV")
            ' Trim turns these fields into text, and the assignments convert them back through
            ' implicit conversion.
            exercicio = Trim(solicitante_row("ano_hvv"))
            terreno = Trim(solicitante_row("ARETERRI_HVV"))
            edificacao = Trim(solicitante_row("AREEDI_HVV"))
            AtualizaCadastroIPTU(exercicio, iptu, terreno, edificacao)
        Next
        MsgBox("Final da Operação ", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Overwrites both areas of the single registration and exercise given; the two key parameters
    ''' select the row.
    ''' </summary>
    Public Sub AtualizaCadastroIPTU(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal terreno As Decimal, ByVal edificacao As Decimal)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_iptu set terreno = @terreno,edificacao=@edificacao where exercicio = @exercicio AND cadastro=@cadastro"
        cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("terreno", SqlDbType.Decimal).Value = terreno
        cmd.Parameters.Add("edificacao", SqlDbType.Decimal).Value = edificacao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Recomputes book pages for debts entered in the typed year that already have a book number
    ''' and no data_inclusao_divida. The same book and page are written to tb_cadastro_financeiro
    ''' and to tb_livro_divida.
    ''' </summary>
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0

        ' Pages start at 1. livro_coontador counts the sistema/seqsistema groups placed on the
        ' current page, and 0 means no row has been read yet.
        Dim livro_folha As Integer = 1
        Dim livro_numero As Integer = 0
        Dim livro_coontador As Integer = 0
        Dim ds_dados_receita As New DataSet
        Dim exercicio_verifica As String = ""
        Dim sworddadosreceita As String = ""

        ' The typed year builds both the date range, from its first to its last day, and the
        ' exercicio filter of tb_livro_divida, so it has to be a bare year number.
        exercicio_verifica = InputBox("Digite o exercicio a corrigir:")
        ' The ORDER BY makes the numbering work: rows of one book and one sistema/seqsistema group
        ' must arrive together, or a group would be counted more than once.
        sworddadosreceita = "SELECT * from tb_cadastro_financeiro where data_inscricao_divida BETWEEN @inicio and @fim and data_inclusao_divida is null and not livro_numero is null order by livro_numero,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
        Dim daConta As SqlDataAdapter
        daConta = New SqlDataAdapter(sworddadosreceita, conn)
        daConta.SelectCommand.Parameters.Add("@inicio", SqlDbType.VarChar).Value = exercicio_verifica & "-01-01"
        daConta.SelectCommand.Parameters.Add("@fim", SqlDbType.VarChar).Value = exercicio_verifica & "-12-31"
        daConta.Fill(ds_dados_receita)
        For Each solicitante_row1 As DataRow In ds_dados_receita.Tables(0).Rows

            ' The book number is read on the first row and again where the book changes; a new
            ' book starts at page 1, and its first group counts as the page's first.
            If livro_coontador = 0 Or solicitante_row1("livro_numero").ToString() <> livro_numero Then
                livro_numero = solicitante_row1("livro_numero").ToString()
                livro_coontador = 0
                livro_folha = 1
                ' Setting sistema to 0 makes the first row of a new book differ from the previous
                ' group, so the test below counts it; seqsistema keeps its previous value.
                sistema = 0
            End If

            ' A page holds 11 groups. For example, the first row of group 12 resets the counter,
            ' moves to page 2 and counts as 1; later rows of group 11 stay on page 1.
            If livro_coontador = 11 And (solicitante_row1("sistema").ToString() <> sistema Or solicitante_row1("seqsistema").ToString() <> seqsistema) Then
                livro_coontador = 0
                livro_folha = livro_folha + 1
            End If

            ' A row starts a new group when either sistema or seqsistema differs from the previous
            ' row. Rows of one group with different ano, mes, parcela or debt codes share a page.
            If solicitante_row1("sistema").ToString() <> sistema Or solicitante_row1("seqsistema").ToString() <> seqsistema Then
                livro_coontador = livro_coontador + 1
            End If

            ' These values are kept after the updates so the next row is compared against this
            ' one.
            sistema = solicitante_row1("sistema").ToString()
            seqsistema = solicitante_row1("seqsistema").ToString()
            ano = solicitante_row1("ano").ToString()
            mes = solicitante_row1("mes").ToString()
            parcela = solicitante_row1("parcela").ToString()
            cddivida = solicitante_row1("cddivida").ToString()
            cdsubdivida = solicitante_row1("cdsubdivida").ToString()


            ' Each row is updated by its full key, so every installment of a group receives the
            ' page computed for that group.
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "update tb_cadastro_financeiro set livro_numero=@livro_numero,livro_folha=@livro_folha where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cm.Parameters.Add("@livro_numero", SqlDbType.Int).Value = livro_numero
            cm.Parameters.Add("@livro_folha", SqlDbType.Int).Value = livro_folha
            cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then conn.Open()
            cm.ExecuteNonQuery()
            cm = Nothing
            conn.Close()

            ' tb_livro_divida gets the same book and page, further restricted to the typed
            ' exercicio.
            Dim cmlivro As New SqlCommand("", conn)
            cmlivro.CommandText = "update tb_livro_divida set livro=@livro_numero,folha=@livro_folha where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and exercicio=@exercicio"
            cmlivro.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio_verifica
            cmlivro.Parameters.Add("@livro_numero", SqlDbType.Int).Value = livro_numero
            cmlivro.Parameters.Add("@livro_folha", SqlDbType.Int).Value = livro_folha
            cmlivro.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmlivro.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmlivro.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmlivro.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmlivro.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmlivro.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmlivro.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' The connection was closed just above, so it is opened here without the state check.
            conn.Open()
            cmlivro.ExecuteNonQuery()
            cmlivro = Nothing
            conn.Close()

            ' Processes pending window messages so the form keeps responding during a long run.
            My.Application.DoEvents()
        Next
        MsgBox("fim")
    End Sub

    ''' <summary>
    ''' Replaces each character of consoAcento with the one at the same position in semAcento, so
    ''' both strings must stay the same length and aligned. For example, "Ação" becomes "Acao", Œ
    ''' and Æ shrink to one letter, ß becomes s and º becomes a space. Replace compares
    ''' case-sensitively here, so upper and lower forms each need their own entry.
    ''' </summary>
    Function RemoveAcentos(ByVal texto As String) As String
        Dim consoAcento As String = "ŠŒŽšœžŸ¥µÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖØÙÚÛÜÝßàáâãäåæçèéêëìíîïðñòóôõöøùúûüýÿº"
        Dim semAcento As String = "SOZsozYYuAAAAAAACEEEEIIIIDNOOOOOOUUUUYsaaaaaaaceeeeiiiionoooooouuuuyy "
        For letra As Integer = 0 To consoAcento.Length - 1
            texto = Replace(texto, consoAcento(letra), semAcento(letra), 1)
        Next
        Return (texto)
    End Function


End Class
