Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Records water-bill batches and turns them into a fixed-width print file, reading from and
''' writing to the FrmImpressao_AguaArq form directly. GerarArquivo inserts a batch header through
''' GravarImpressaoArq, using a lote number of the kind BuscaLote proposes. It then lets
''' GravarDetalhes build a barcode and typeable line per bill and store one detail row each through
''' GravarImpressaoArqDet. GerarDisco later reads those detail rows back and joins customer,
''' connection, reading, water-analysis and tax data to write one 4224-character line per bill.
''' Every method works through the same connection conn and opens and closes it itself. LeituraAtual
''' hands its results to GerarDisco through the three class fields rather than a return value, so
''' the two must be called in that order.
''' </summary>
Public Class dbImpressao_AguaArq
    ''' <summary>
    ''' Text of the bill month's reading date, written by LeituraAtual and read by GerarDisco right
    ''' after that call. It is cleared on each call, so a bill with no reading row gets empty text.
    ''' </summary>
    Dim wDataLeitura As String = ""
    ''' <summary>
    ''' Text of the bill month's meter reading, filled by LeituraAtual under the same rule as
    ''' wDataLeitura: it is cleared on each call and set when a reading row is found.
    ''' </summary>
    Dim wLeitura As String = ""
    ''' <summary>
    ''' Text of the bill month's consumption, filled by LeituraAtual and written twice into each
    ''' line by GerarDisco, as consumption and again in the following 10-character field.
    ''' </summary>
    Dim wConsumo As String = ""
    ''' <summary>
    ''' Fills the form from the stored header whose lote equals numero_guia. Limpar runs first so
    ''' that fields not set from the row never show values from the batch shown before. Fill opens
    ''' and closes conn itself when it finds it closed. There is no Try here, so a batch number with
    ''' no header row makes Rows(0) throw to the caller.
    ''' </summary>
    Public Sub Carregar(ByVal numero_guia As Integer)
        Limpar()
        Dim TbImp As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_agua_impressao_arq where lote = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia

        da.Fill(TbImp)
        With TbImp.Tables(0).Rows(0)
            FrmImpressao_AguaArq.TxtLote.Text = .Item("lote").ToString
            FrmImpressao_AguaArq.TxtExercicio.Text = .Item("ano_referente").ToString
            FrmImpressao_AguaArq.TxtMes.Text = .Item("mes_referente").ToString
            ' SelectedValue only finds an item once AlimentaTipoArrecadacao has bound the combo
            ' with ValueMember id, so that method must have run for the collection type to appear.
            FrmImpressao_AguaArq.CmbArrecadacao.SelectedValue = CInt(Val(.Item("tipo_arrecadacao").ToString))
            FrmImpressao_AguaArq.TxtMensagem1.Text = .Item("mensagem1").ToString
            FrmImpressao_AguaArq.TxtMensagem2.Text = .Item("mensagem2").ToString
            FrmImpressao_AguaArq.TxtMensagem3.Text = .Item("mensagem3").ToString
            FrmImpressao_AguaArq.TxtMensagem4.Text = .Item("mensagem4").ToString
        End With
    End Sub
    ''' <summary>
    ''' Binds grid to the batch headers generated between two dates given as dd/mm/yyyy text, oldest
    ''' first. Any failure reaching the outer Catch is swallowed and leaves the grid as it was.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String)
        Try
            Dim TbCx As New DataSet
            Dim instrucao As String
            Dim datafinalE As String = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 3) & Mid(datafinal, 1, 2)

            ' CONVERT style 23 renders data_geracao as yyyy-mm-dd text, so BETWEEN compares
            ' strings. It follows date order only because the parameters below are built in the
            ' same zero-padded form, and both ends are inclusive.
            instrucao = "SELECT * FROM tb_agua_impressao_arq where CONVERT(CHAR(10),data_geracao,23) BETWEEN @datainicial and @datafinal  order by data_geracao"

            Dim cmd As New SqlCommand(instrucao, conn)
            ' Rearranges dd/mm/yyyy into yyyy-mm-dd: characters 7 to 10 are the year, 4 and 5 the
            ' month, 1 and 2 the day. Input with a one-digit day or month, such as d/m/yyyy, gives
            ' text that no longer lines up with the CONVERT output.
            cmd.Parameters.Add("@datainicial", SqlDbType.VarChar, 10).Value = Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2)
            cmd.Parameters.Add("@datafinal", SqlDbType.VarChar, 10).Value = Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2)
            Try
                ' Opening here keeps the connection open across Fill. Since Fill finds it open, it
                ' leaves it open, and the Finally closes it.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim dr As New SqlDataAdapter(cmd)
                ' With constraints off, rows that break keys or constraints on the DataSet do not
                ' make Fill fail.
                TbCx.EnforceConstraints = False
                dr.Fill(TbCx)
            Catch ex As OleDb.OleDbException

                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception

                ' Other errors are only shown to the user, and execution then goes on to bind
                ' TbCx. If Fill failed before creating a table, Tables(0) throws into the silent
                ' outer Catch.
                MsgBox(ex.Message)
            Finally
                ' Runs on every path, so conn is closed after this method even when a caller had
                ' it open before.
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = TbCx
            ' DataMember needs the table's name, and ToString on a DataTable returns its
            ' TableName.
            grid.DataMember = TbCx.Tables(0).ToString
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Binds the collection-type combo. Each item shows the bank code, the bank description and the
    ''' type text joined by " - ", sorted by bank description, and carries tb_tipo_arrecadacao.id as
    ''' its value. The inner join drops types whose bank row is missing. Errors are swallowed and
    ''' leave the combo unbound, which also leaves Carregar unable to select a type.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim da As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id order by tb_cadbanc.descricao", conn)
            Dim TbCombo As New DataSet
            da.Fill(TbCombo)
            FrmImpressao_AguaArq.CmbArrecadacao.DataSource = TbCombo.Tables(0).DefaultView
            FrmImpressao_AguaArq.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmImpressao_AguaArq.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Blanks every header field on the form. Carregar calls it before loading, so one batch's
    ''' values never mix with those of the batch shown before.
    ''' </summary>
    Public Sub Limpar()
        FrmImpressao_AguaArq.TxtExercicio.Text = ""
        FrmImpressao_AguaArq.TxtMes.Text = ""
        FrmImpressao_AguaArq.TxtLote.Text = ""
        FrmImpressao_AguaArq.CmbArrecadacao.SelectedValue = -1
        FrmImpressao_AguaArq.TxtMensagem1.Text = ""
        FrmImpressao_AguaArq.TxtMensagem2.Text = ""
        FrmImpressao_AguaArq.TxtMensagem3.Text = ""
        FrmImpressao_AguaArq.TxtMensagem4.Text = ""
    End Sub
    ''' <summary>
    ''' Proposes the next batch number: 1 when the header table is empty, otherwise the highest lote
    ''' plus one, so lotes 1 to 7 on file give 8. Any error also yields 1. The number is not
    ''' reserved here; it only takes effect once GravarImpressaoArq inserts a header with it.
    ''' </summary>
    Public Function BuscaLote()
        Try
            Dim wtotal As Integer
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_agua_impressao_arq"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The count comes back from ExecuteScalar as an Object and is converted to Integer on
            ' assignment.
            wtotal = cmd.ExecuteScalar
            conn.Close()
            If wtotal > 0 Then
                cmd.CommandText = "Select max(lote) from tb_agua_impressao_arq"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' max(lote) arrives as an Object, and adding 1 converts it numerically before the
                ' result is stored.
                Dim wNum As Integer = cmd.ExecuteScalar + 1
                conn.Close()
                Return wNum
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Creates a batch in two steps: the header row first, then one detail row per bill. Details
    ''' are only written when the header insert returns the empty string that means success.
    ''' Otherwise a message is shown and the header step's "Erro" is returned. On success the result
    ''' is whatever GravarDetalhes returns, so callers test for an empty string. When the details
    ''' fail, the header and the details already written for lote are deleted again.
    ''' </summary>
    Public Function GerarArquivo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal ordem As String, ByVal lote As Integer, ByVal tipo_arrecadacao As Integer, ByVal mens1 As String, ByVal mens2 As String, ByVal mens3 As String, ByVal mens4 As String)
        Try
            Dim lj As String = ""
            lj = GravarImpressaoArq(lote, exercicio, mes, mens1, mens2, mens3, mens4, tipo_arrecadacao)

            If lj = "" Then
                lj = GravarDetalhes(exercicio, mes, lote, tipo_arrecadacao)
                If lj <> "" Then
                    ApagarLote(lote)
                End If
            Else
                MsgBox("Erro na Gravação Header!")
            End If
            Return lj
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    Private Sub ApagarLote(ByVal lote As Integer)
        Try
            Dim cmd As New SqlCommand("DELETE FROM tb_agua_impressao_arq_detalhe WHERE lote = @lote; DELETE FROM tb_agua_impressao_arq WHERE lote = @lote", conn)
            cmd.Parameters.Add("@lote", SqlDbType.Int).Value = lote
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Generates and stores the payment codes for every bill of ano and mes. It reads the bank code
    ''' and account data of the chosen collection type once. It then walks the financial records of
    ''' system 1 that have cddivida and cdsubdivida 0, in delivery-sequence order. For each record
    ''' it builds barcode, typeable line and check digit with the generator that fits the type, then
    ''' inserts a detail row numbered 1, 2, 3 and so on.
    ''' </summary>
    Public Function GravarDetalhes(ByVal ano As Integer, ByVal mes As Integer, ByVal lote As Integer, ByVal tipo_arrecadacao As Integer)
        Try
            Dim rbarra As New dbBarraBBSemRegistro
            Dim rbarraCef As New dbBarraCaixaFederalSR
            Dim rbarra033 As New dbBarra033SemRegistro
            Dim rbarra237 As New dbBarra237SemRegistro
            Dim rarrecadacao As New dbArrecadacao
            Dim rbarra240 As New dbBarra033_240
            Dim arraybo As New ArrayList
            Dim GBARRA As String = ""
            Dim LINHADIGITAVEL As String = ""
            Dim CONVENIO_CEDENTE As String = ""
            Dim CARTADE As String = ""
            Dim AGENCIA As String = ""
            Dim CONTA As String = ""
            Dim CONVENIO_CEDE As String = ""
            Dim Sequencia As Double = 1
            Dim wvalor As Decimal = 0
            Dim wrecebe_apos_vencto As String = ""
            Dim wsegmento As String = ""


            Dim WNOSSONUMERO As String = ""
            Dim WAGENCIA_CONVENIO As String = ""
            Dim wret As String = ""

            Dim wbanc As String = ""
            Dim TbTipoArrecadacao As New DataSet
            ' Rows(0) must exist: an unknown tipo_arrecadacao throws here, and the Catch turns it
            ' into a message plus "Erro" before any detail row is written.
            Dim DaTipoArrecadacao As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = @tipo_arrecadacao", conn)
            DaTipoArrecadacao.SelectCommand.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = tipo_arrecadacao
            DaTipoArrecadacao.Fill(TbTipoArrecadacao)
            With TbTipoArrecadacao.Tables(0).Rows(0)
                wbanc = .Item("banc").ToString 'banco
                ' The tipo text, not an id, selects the code generator below, so renaming a type
                ' in the table changes which branch runs.
                CONVENIO_CEDE = .Item("tipo").ToString 'convenio cedente
                CONVENIO_CEDENTE = .Item("convenio_cedente").ToString
                CARTADE = .Item("carteira").ToString
                AGENCIA = .Item("agencia").ToString
                CONTA = .Item("conta").ToString
                wrecebe_apos_vencto = .Item("recebe_aposvencto").ToString
                wsegmento = .Item("segmento").ToString
            End With
            Dim TbArquivo As New DataSet
            ' The inner join with tb_cadlig_agua means bills without a connection record are
            ' skipped. The sort by sequencia_entrega decides the Sequencia numbers given below.
            Dim daArquivo As New SqlDataAdapter("Select finan.*,tb_cadlig_agua.cod_logradouro,tb_cadlig_agua.numero from tb_cadastro_financeiro as finan inner join tb_cadlig_agua on finan.seqsistema=tb_cadlig_agua.cadastro where finan.sistema=" & 1 & " and finan.ano = @ano and finan.mes=@mes and finan.cddivida=0 and finan.cdsubdivida=0 order by tb_cadlig_agua.sequencia_entrega", conn)
            daArquivo.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            daArquivo.SelectCommand.Parameters.Add("@mes", SqlDbType.BigInt).Value = mes
            daArquivo.Fill(TbArquivo)
            For Each rowi As DataRow In TbArquivo.Tables(0).Rows
                ' Each of these two branches needs both the bank code and the type text to match.
                ' The generator returns a list whose items 0, 1 and 2 are taken as the barcode,
                ' the typeable line and the value stored as dv_nossonumero.
                If wbanc = "033" And CONVENIO_CEDE = "Cobrança Sem Registro" Then
                    ' valor goes through its text form and back to Decimal, so the conversion
                    ' follows the current culture's decimal separator.
                    wvalor = rowi.Item("valor").ToString
                    arraybo = rbarra033.GerarBoleto(rowi.Item("nossonumero").ToString, wvalor, rowi.Item("vencimento").ToString, AGENCIA, CONVENIO_CEDENTE, CARTADE)
                    WNOSSONUMERO = rowi.Item("nossonumero").ToString
                    WNOSSONUMERO = WNOSSONUMERO & " " & arraybo(2).ToString
                    WAGENCIA_CONVENIO = AGENCIA & " / " & CONVENIO_CEDENTE
                    GBARRA = arraybo(0).ToString
                    LINHADIGITAVEL = arraybo(1).ToString
                End If
                ' Same handling as the branch above, for the 240-position type. This generator
                ' takes agency and agreement first and has no carteira argument.
                If wbanc = "033" And CONVENIO_CEDE = "Cobrança 240 Posições" Then
                    wvalor = rowi.Item("valor").ToString
                    arraybo = rbarra240.GERARBOLETO(AGENCIA, CONVENIO_CEDENTE, rowi.Item("nossonumero").ToString, wvalor, rowi.Item("vencimento").ToString)
                    WNOSSONUMERO = rowi.Item("nossonumero").ToString
                    WNOSSONUMERO = WNOSSONUMERO & " " & arraybo(2).ToString
                    WAGENCIA_CONVENIO = AGENCIA & " / " & CONVENIO_CEDENTE
                    GBARRA = arraybo(0).ToString
                    LINHADIGITAVEL = arraybo(1).ToString
                End If

                ' This branch checks only the type text, so any bank whose type is named
                ' "Arrecadação" lands here. The barcode is built from agreement, value, nosso
                ' número and due date, with the after-due-date setting and segment, and the
                ' typeable line is derived from that barcode.
                If CONVENIO_CEDE = "Arrecadação" Then
                    wvalor = rowi.Item("valor").ToString
                    GBARRA = rarrecadacao.GERACODIGODEBARRA(CONVENIO_CEDENTE, wvalor, rowi.Item("nossonumero").ToString, rowi.Item("vencimento").ToString, 1, wrecebe_apos_vencto, wsegmento)
                    LINHADIGITAVEL = rarrecadacao.LinhaDigitavel(GBARRA)
                    WNOSSONUMERO = rowi.Item("nossonumero").ToString
                    WAGENCIA_CONVENIO = (AGENCIA & " / " & CONVENIO_CEDENTE)
                    ' These additions make index 2 exist for the insert below. arraybo is not
                    ' cleared between rows, so on later rows the list just grows while index 2
                    ' stays the 0 added first. The detail row's dv_nossonumero is therefore 0 for
                    ' this type.
                    arraybo.Add(LINHADIGITAVEL)
                    arraybo.Add(0)
                    arraybo.Add(0)
                End If
                ' When no branch matched, arraybo is still empty and arraybo(2) throws, which ends
                ' the whole loop through the Catch with "Erro". String column values are converted
                ' to GravarImpressaoArqDet's parameter types on the way in.
                If GravarImpressaoArqDet(lote, Sequencia, rowi.Item("seqsistema").ToString, rowi.Item("contribuinte").ToString, rowi.Item("cod_logradouro").ToString, rowi.Item("numero").ToString, rowi.Item("valor").ToString, rowi.Item("vencimento").ToString, rowi.Item("nossonumero").ToString, arraybo(2).ToString, WAGENCIA_CONVENIO, LINHADIGITAVEL, GBARRA, wbanc) <> "" Then wret = "Erro"
                ' Counter starting at 1, so the detail rows of a batch are numbered in the
                ' delivery order of the query. GerarDisco later writes the lines in this order.
                Sequencia = Sequencia + 1
                ' Lets the form repaint and handle input between rows during long batches.
                My.Application.DoEvents()
            Next
            ' Any failed insert leaves "Erro" here, even when later rows succeed. A month with
            ' no bills returns the initial empty string.
            Return wret
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts one detail row of a batch and returns "" on success, or "Erro" on any exception,
    ''' with no message. Open is called unconditionally, so conn must be closed on entry, as the
    ''' adapter Fill in GravarDetalhes leaves it. An already-open connection makes Open throw, and
    ''' the row is reported as "Erro".
    ''' </summary>
    Public Function GravarImpressaoArqDet(ByVal lote As Integer, ByVal sequencia As Double, ByVal cadastro As Double, ByVal contribuinte As Double, ByVal logradouro As Integer, ByVal numero As String, ByVal valor As Decimal, ByVal vencimento As Date, ByVal nossonumero As String, ByVal dv_nossonumero As String, ByVal convenio_cedente As String, ByVal linha_digitavel As String, ByVal barra_compensacao As String, ByVal banco As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_agua_impressao_arq_detalhe(lote,sequencia,cadastro,contribuinte,logradouro,numero,valor,vencimento,nossonumero,dv_nossonumero,convenio_cedente,linha_digitavel,barra_compensacao,banco) VALUES (@lote,@sequencia,@cadastro,@contribuinte,@logradouro,@numero,@valor,@vencimento,@nossonumero,@dv_nossonumero,@convenio_cedente,@linha_digitavel,@barra_compensacao,@banco)"
            cmd.Parameters.Add("@lote", SqlDbType.Int).Value = lote
            cmd.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            ' For these VarChar parameters, SqlClient cuts a longer string to the given size. A
            ' numero over 10 characters, a check digit over 1 or a bank code over 3 is therefore
            ' stored shortened rather than rejected.
            cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar, 30).Value = nossonumero
            cmd.Parameters.Add("@dv_nossonumero", SqlDbType.VarChar, 1).Value = dv_nossonumero
            cmd.Parameters.Add("@convenio_cedente", SqlDbType.VarChar, 50).Value = convenio_cedente
            cmd.Parameters.Add("@linha_digitavel", SqlDbType.VarChar, 100).Value = linha_digitavel
            cmd.Parameters.Add("@barra_compensacao", SqlDbType.VarChar, 100).Value = barra_compensacao
            cmd.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Inserts the batch header with the current time as generation date and the logged-in user's
    ''' code from WkCodUsuario. It returns "" on success or "Erro" on any exception, and, as with
    ''' the detail insert, conn must be closed on entry. This row is what AlimentaGrid lists, what
    ''' Carregar reloads and what BuscaLote counts.
    ''' </summary>
    Public Function GravarImpressaoArq(ByVal lote As Integer, ByVal ano_referente As Integer, ByVal mes_referente As Integer, ByVal mens1 As String, ByVal mens2 As String, ByVal mens3 As String, ByVal mens4 As String, ByVal tipo_arrecadacao As Integer)
        Try
            Dim cmdf As New SqlCommand("", conn)
            cmdf.CommandText = "INSERT INTO tb_agua_impressao_arq(lote,data_geracao,id_usuario,ano_referente,mes_referente,mensagem1,mensagem2,mensagem3,mensagem4,tipo_arrecadacao) VALUES (@lote,@data_geracao,@id_usuario,@ano_referente,@mes_referente,@mensagem1,@mensagem2,@mensagem3,@mensagem4,@tipo_arrecadacao)"
            cmdf.Parameters.Add("@lote", SqlDbType.Int).Value = lote
            cmdf.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmdf.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
            cmdf.Parameters.Add("@ano_referente", SqlDbType.Int).Value = ano_referente
            cmdf.Parameters.Add("@mes_referente", SqlDbType.Int).Value = mes_referente
            ' Messages longer than 70 characters are cut by the parameter size, the same width
            ' GerarDisco gives each message in the file.
            cmdf.Parameters.Add("@mensagem1", SqlDbType.VarChar, 70).Value = mens1
            cmdf.Parameters.Add("@mensagem2", SqlDbType.VarChar, 70).Value = mens2
            cmdf.Parameters.Add("@mensagem3", SqlDbType.VarChar, 70).Value = mens3
            cmdf.Parameters.Add("@mensagem4", SqlDbType.VarChar, 70).Value = mens4
            cmdf.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = tipo_arrecadacao
            conn.Open()
            cmdf.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Writes the print file for one batch: one line per detail row in sequence order, each exactly
    ''' 4224 characters of left-aligned, space-padded fields. Per row it queries the contributor,
    ''' the connection record, prior debts, the readings, the sector's water analysis and the tax
    ''' breakdown. It returns a success text with the file name, or "" when the user cancels the
    ''' dialog. There is no Try, so a failing query stops the run with the exception.
    ''' </summary>
    Public Function GerarDisco(ByVal lote As Integer, ByVal exercicio As Integer, ByVal mes As Integer)
        Dim wret As String = ""
        Dim w_linha As String = ""
        Dim wvencopc As String = ""
        Dim wcadastro As String = ""
        Dim ncaracteresC As Integer = 0

        Dim wTotalRegistros As Integer = 0


        Dim wnome As String = ""
        Dim wrg As String = ""
        Dim wcpf As String = ""
        Dim wlogr As String = ""
        Dim wnumero As String = ""
        Dim wcomp As String = ""
        Dim wbairro As String = ""
        Dim wcodsetor As Integer = 0
        Dim wsetor As String = ""
        Dim wrota As String = ""
        Dim wcodsituacao As String = ""
        Dim wsituacao As String = ""
        Dim wseqentrega As String = ""
        Dim wlogrent As String = ""
        Dim wnumeroent As String = ""
        Dim wbairroent As String = ""
        Dim wcepent As String = ""
        Dim wdatainst As String = ""
        Dim wcategoria As String = ""
        Dim wnumhidrometro As String = ""
        Dim wcobraentrega As String = ""
        Dim wesgoto As String = ""
        Dim wdebauto As String = ""
        Dim wnumcontadeb As String = ""
        Dim wbancodeb As String = ""
        Dim wagenciadeb As String = ""

        Dim wseq As String = ""

        Dim Tb As New DataSet
        ' The join is written in the WHERE clause, so detail rows whose logradouro code has no
        ' match in tb_logradouro are left out of the file entirely.
        Dim da As New SqlDataAdapter("Select tb_agua_impressao_arq_detalhe.*,tb_logradouro.nome as descr_logradouro from tb_agua_impressao_arq_detalhe,tb_logradouro where tb_agua_impressao_arq_detalhe.logradouro=tb_logradouro.codigo and tb_agua_impressao_arq_detalhe.lote=@lote order by sequencia", conn)
        da.SelectCommand.Parameters.Add("@lote", SqlDbType.Int).Value = lote
        da.Fill(Tb)

        Dim dlg As New SaveFileDialog
        dlg.InitialDirectory = "C:\"
        ' Suggested name is lote, exercicio and mes joined by underscores plus "_imp_agua.txt";
        ' batch 8 for month 3 gives 8_, then the exercicio, then _3_imp_agua.txt.
        dlg.FileName = CStr(lote) & "_" & CStr(exercicio) & "_" & CStr(mes) & "_imp_agua.txt"
        dlg.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"

        If dlg.ShowDialog = DialogResult.OK Then
            ' Encoding.Default is the system ANSI code page, so an accented letter takes one byte
            ' and widths counted in characters stay fixed in bytes. FileMode.Create overwrites an
            ' existing file of the same name.
            Using sw As New StreamWriter(New FileStream(dlg.FileName, FileMode.Create), System.Text.Encoding.Default)

            For Each row As DataRow In Tb.Tables(0).Rows
                ' Shown and refreshed on every row so the loading picture paints even though the
                ' loop keeps the UI thread busy.
                FrmImpressao_AguaArq.PictureCarregando.Visible = True
                FrmImpressao_AguaArq.PictureCarregando.Refresh()

                ' Every field follows this pattern: Mid takes at most the field width, then Space
                ' adds the missing count, so a cadastro of 1234 gives "1234" plus 21 spaces.
                ' Fields taken without Mid must already fit, because a negative count makes Space
                ' throw.
                wcadastro = Mid(row.Item("cadastro"), 1, 25)
                ncaracteresC = 25 - Len(wcadastro)
                wcadastro = wcadastro + Space(ncaracteresC)
                w_linha = wcadastro


                wseq = Mid(row.Item("contribuinte"), 1, 25)
                ncaracteresC = 25 - Len(wseq)
                wseq = wseq + Space(ncaracteresC)
                w_linha = w_linha & wseq

                Dim TbContrib As New DataSet
                Dim daContrib As New SqlDataAdapter("Select nome,rg,cpf from tb_contribuinte where codigo = @codigo", conn)
                daContrib.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = row.Item("contribuinte")
                daContrib.Fill(TbContrib)

                ' Rows(0) requires the contributor to exist. The whole line build sits inside this
                ' With, and the nested With below switches .Item to the connection record.
                With TbContrib.Tables(0).Rows(0)
                    ' Name is cut to 50. A null rg or cpf becomes blanks of its full width, so the
                    ' positions after it don't shift.
                    wnome = Mid(.Item("nome"), 1, 50)
                    ncaracteresC = 50 - Len(wnome)
                    wnome = wnome + Space(ncaracteresC)


                    w_linha = w_linha & wnome

                    If IsDBNull(.Item("rg")) Then
                        wrg = Space(14)
                    Else
                        wrg = Mid(.Item("rg"), 1, 14)
                        ncaracteresC = 14 - Len(wrg)
                        wrg = wrg + Space(ncaracteresC)
                    End If
                    w_linha = w_linha & wrg
                    If IsDBNull(.Item("cpf")) Then
                        wcpf = Space(18)
                    Else
                        wcpf = Mid(.Item("cpf"), 1, 18)
                        ncaracteresC = 18 - Len(wcpf)
                        wcpf = wcpf + Space(ncaracteresC)
                    End If

                    w_linha = w_linha & wcpf

                    ' Filler of 107 blanks keeps later fields at fixed positions; changing any
                    ' filler changes the total that is checked against 4224.
                    wcomp = Space(107)
                    w_linha = w_linha & wcomp

                    wlogr = Mid(row.Item("descr_logradouro"), 1, 50)
                    ncaracteresC = 50 - Len(wlogr)
                    wlogr = wlogr + Space(ncaracteresC)
                    w_linha = w_linha & wlogr

                    wnumero = Mid(row.Item("numero"), 1, 10)
                    ncaracteresC = 10 - Len(wnumero)
                    wnumero = wnumero + Space(ncaracteresC)
                    w_linha = w_linha & wnumero

                    wcomp = Space(1)
                    w_linha = w_linha & wcomp

                    Dim TbAgua As New DataSet
                    Dim daAgua As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
                    daAgua.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = row.Item("cadastro")
                    daAgua.Fill(TbAgua)
                    ' The connection record must exist for the row. Its fields make up the
                    ' address, sector, route, meter and debit-account part of the line.
                    With TbAgua.Tables(0).Rows(0)
                        ' A missing sector is reported once per affected bill and then treated as
                        ' sector 0 in the water-analysis lookup further down.
                        If IsDBNull(.Item("cod_setor")) Then
                            MsgBox("Falta Cadastrar o Setor Analise da Agua.  Cadastro: " & row.Item("cadastro"))
                            wcodsetor = 0
                        Else
                            wcodsetor = .Item("cod_setor")
                        End If

                        ' Writes 15 blanks here; the same variable is reused further down for the
                        ' 10-character sequence field.
                        wseqentrega = Space(15)
                        w_linha = w_linha & wseqentrega

                        If IsDBNull(.Item("complemento")) Then
                            wcomp = Space(30)
                        Else
                            wcomp = Mid(.Item("complemento"), 1, 30)
                            ncaracteresC = 30 - Len(wcomp)
                            wcomp = wcomp + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wcomp

                        If IsDBNull(.Item("bairro")) Then
                            wbairro = Space(50)
                        Else
                            wbairro = Mid(.Item("bairro"), 1, 50)
                            ncaracteresC = 50 - Len(wbairro)
                            wbairro = wbairro + Space(ncaracteresC)
                        End If

                        w_linha = w_linha & wbairro


                        If IsDBNull(.Item("cod_setor")) Then
                            wsetor = Space(10)
                        Else
                            ' cod_setor is written without Mid, so its text must fit 10
                            ' characters.
                            wsetor = .Item("cod_setor")
                            ncaracteresC = 10 - Len(wsetor)
                            wsetor = wsetor + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wsetor

                        If IsDBNull(.Item("rota")) Then
                            wrota = Space(10)
                        Else
                            wrota = Mid(.Item("rota"), 1, 10)
                            ncaracteresC = 10 - Len(wrota)
                            wrota = wrota + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wrota

                        If IsDBNull(.Item("sequencia")) Then
                            wseqentrega = Space(10)
                        Else
                            wseqentrega = Mid(.Item("sequencia"), 1, 10)
                            ncaracteresC = 10 - Len(wseqentrega)
                            wseqentrega = wseqentrega + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wseqentrega

                        ' Without a delivery address, the service street already padded to 50 is
                        ' reused, which keeps the width. The delivery number and district below
                        ' fall back the same way.
                        If IsDBNull(.Item("endereco_entrega")) Then
                            wlogrent = wlogr
                        Else
                            wlogrent = Mid(.Item("endereco_entrega"), 1, 50)
                            ncaracteresC = 50 - Len(wlogrent)
                            wlogrent = wlogrent + Space(ncaracteresC)
                        End If

                        w_linha = w_linha & wlogrent


                        If IsDBNull(.Item("numero_entrega")) Then
                            wnumeroent = wnumero
                        Else
                            wnumeroent = Mid(.Item("numero_entrega"), 1, 10)
                            ncaracteresC = 10 - Len(wnumeroent)
                            wnumeroent = wnumeroent + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wnumeroent

                        ' A block of 31 blanks sits between the delivery number and the delivery
                        ' district.
                        wcomp = Space(31)
                        w_linha = w_linha & wcomp


                        If IsDBNull(.Item("bairro_entrega")) Then
                            wbairroent = wbairro
                        Else
                            wbairroent = Mid(.Item("bairro_entrega"), 1, 50)
                            ncaracteresC = 50 - Len(wbairroent)
                            wbairroent = wbairroent + Space(ncaracteresC)
                        End If

                        w_linha = w_linha & wbairroent


                        If IsDBNull(.Item("cep_entrega")) Then
                            wcepent = Space(15)
                        Else
                            wcepent = Mid(.Item("cep_entrega"), 1, 15)
                            ncaracteresC = 15 - Len(wcepent)
                            wcepent = wcepent + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wcepent

                        wcomp = Space(72)
                        w_linha = w_linha & wcomp


                        If IsDBNull(.Item("data_instalacao_hidrometro")) Then
                            wdatainst = Space(10)
                        Else
                            wdatainst = Mid(.Item("data_instalacao_hidrometro"), 1, 10)
                            ncaracteresC = 10 - Len(wdatainst)
                            wdatainst = wdatainst + Space(ncaracteresC)
                        End If

                        w_linha = w_linha & wdatainst

                        ' Ten blanks go before the category text, which then gets its own 50
                        ' characters.
                        wcategoria = Space(10)
                        w_linha = w_linha & wcategoria

                        If IsDBNull(.Item("categoria")) Then
                            wcategoria = Space(50)
                        Else
                            wcategoria = Mid(.Item("categoria"), 1, 50)
                            ncaracteresC = 50 - Len(wcategoria)
                            wcategoria = wcategoria + Space(ncaracteresC)
                        End If

                        w_linha = w_linha & wcategoria

                        If IsDBNull(.Item("numero_hidrometro")) Then
                            wnumhidrometro = Space(15)
                        Else
                            wnumhidrometro = Mid(.Item("numero_hidrometro"), 1, 15)
                            ncaracteresC = 15 - Len(wnumhidrometro)
                            wnumhidrometro = wnumhidrometro + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wnumhidrometro


                        ' Always "S" in this position, whatever the record holds.
                        wcobraentrega = "S"
                        w_linha = w_linha & wcobraentrega

                        wcomp = Space(10)
                        w_linha = w_linha & wcomp

                        ' A null esgoto counts as "S". Otherwise only a first character of "1" or
                        ' "S" gives "S"; any other value, such as "0" or "N", gives "N".
                        If IsDBNull(.Item("esgoto")) Then
                            wesgoto = "S"
                        Else
                            If Mid(.Item("esgoto"), 1, 1) = "1" Or Mid(.Item("esgoto"), 1, 1) = "S" Then
                                wesgoto = "S"
                            Else
                                wesgoto = "N"
                            End If
                        End If

                        w_linha = w_linha & wesgoto

                        wcomp = Space(10)
                        w_linha = w_linha & wcomp

                        wcomp = Space(110)
                        w_linha = w_linha & wcomp

                        ' Only the first character of situacao goes into this 5-wide field, and
                        ' the next field takes the text from the fifth character on. For a value
                        ' like "A - xyz" the two fields hold "A" and "xyz", each padded.
                        If IsDBNull(.Item("situacao")) Then
                            wsituacao = Space(5)
                        Else
                            wsituacao = Mid(.Item("situacao"), 1, 1)
                            ncaracteresC = 5 - Len(wsituacao)
                            wsituacao = wsituacao + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wsituacao

                        If IsDBNull(.Item("situacao")) Then
                            wcodsituacao = Space(50)
                        Else
                            wcodsituacao = Mid(.Item("situacao"), 5, 50)
                            ncaracteresC = 50 - Len(wcodsituacao)
                            wcodsituacao = wcodsituacao + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wcodsituacao

                        wcomp = Space(45)
                        w_linha = w_linha & wcomp

                        ' Null and 0 both print two blanks. Other values keep their first two
                        ' characters, so 5 prints as "5 ".
                        If IsDBNull(.Item("vencimento_opc")) Then
                            wvencopc = Space(2)
                        Else
                            If .Item("vencimento_opc") = 0 Then
                                wvencopc = Space(2)
                            Else
                                wvencopc = Mid(.Item("vencimento_opc"), 1, 2)
                                ncaracteresC = 2 - Len(wvencopc)
                                wvencopc = wvencopc + Space(ncaracteresC)
                            End If
                        End If

                        w_linha = w_linha & wvencopc

                        ' Null or empty text prints "N"; otherwise the first character is copied
                        ' as it is, so this field is always one character wide.
                        If IsDBNull(.Item("debito_automatico")) Then
                            wdebauto = "N"
                        Else
                            If .Item("debito_automatico") = "" Then
                                wdebauto = "N"
                            Else
                                wdebauto = Mid(.Item("debito_automatico"), 1, 1)
                            End If
                        End If

                        w_linha = w_linha & wdebauto

                        If IsDBNull(.Item("banco")) Then
                            wbancodeb = Space(3)
                        Else
                            wbancodeb = Mid(.Item("banco"), 1, 3)
                            ncaracteresC = 3 - Len(wbancodeb)
                            wbancodeb = wbancodeb + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wbancodeb

                        If IsDBNull(.Item("agencia_debito")) Then
                            wagenciadeb = Space(10)
                        Else
                            wagenciadeb = Mid(.Item("agencia_debito"), 1, 10)
                            ncaracteresC = 10 - Len(wagenciadeb)
                            wagenciadeb = wagenciadeb + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wagenciadeb

                        If IsDBNull(.Item("numero_conta")) Then
                            wnumcontadeb = Space(20)
                        Else
                            wnumcontadeb = Mid(.Item("numero_conta"), 1, 20)
                            ncaracteresC = 20 - Len(wnumcontadeb)
                            wnumcontadeb = wnumcontadeb + Space(ncaracteresC)
                        End If
                        w_linha = w_linha & wnumcontadeb

                    End With

                    Dim wmens1 As String = ""
                    Dim wmens2 As String = ""
                    Dim wmens3 As String = ""
                    Dim wmens4 As String = ""

                    ' Messages come from the form's text boxes, not from the stored header. The
                    ' form must already hold this batch's messages, as Carregar puts them there,
                    ' before this runs.
                    wmens1 = Mid(FrmImpressao_AguaArq.TxtMensagem1.Text, 1, 70)
                    ncaracteresC = 70 - Len(wmens1)
                    wmens1 = wmens1 + Space(ncaracteresC)

                    wmens2 = Mid(FrmImpressao_AguaArq.TxtMensagem2.Text, 1, 70)
                    ncaracteresC = 70 - Len(wmens2)
                    wmens2 = wmens2 + Space(ncaracteresC)

                    wmens3 = Mid(FrmImpressao_AguaArq.TxtMensagem3.Text, 1, 70)
                    ncaracteresC = 70 - Len(wmens3)
                    wmens3 = wmens3 + Space(ncaracteresC)

                    wmens4 = Mid(FrmImpressao_AguaArq.TxtMensagem4.Text, 1, 70)
                    ncaracteresC = 70 - Len(wmens4)
                    wmens4 = wmens4 + Space(ncaracteresC)

                    w_linha = w_linha & wmens1 & wmens2 & wmens3 & wmens4

                    Dim wcompaqui As String = ""
                    wcompaqui = Space(205)
                    w_linha = w_linha & wcompaqui

                    Dim wcodrel As String = ""
                    wcodrel = ""
                    Dim wtemdebito As String = ""
                    ' Trim removes the 25-character padding of wcadastro before it is passed as
                    ' the cadastro number. Any count above 0 prints the fixed notice; otherwise
                    ' the field is 70 blanks.
                    If BuscaDebitoAnteriorAgua(exercicio, mes, 1, Trim(wcadastro)) > 0 Then
                        wtemdebito = "Consta Débito(s) Anterior(es)"
                    Else
                        wtemdebito = ""
                    End If

                    wtemdebito = Mid(wtemdebito, 1, 70)
                    ncaracteresC = 70 - Len(wtemdebito)
                    wtemdebito = wtemdebito + Space(ncaracteresC)

                    w_linha = w_linha & wtemdebito

                    Dim waguareserv As String = ""
                    waguareserv = Space(126)
                    w_linha = w_linha & waguareserv

                    Dim wdiasleitura As String = ""
                    wdiasleitura = ""
                    ' DiasConsumo gives 0 when there is no reading for the month, so the field
                    ' then shows "0" padded to 10.
                    wdiasleitura = DiasConsumo(exercicio, mes, Trim(wcadastro))
                    Dim wdiasleituraF As String = ""
                    wdiasleituraF = wdiasleitura
                    ncaracteresC = 10 - Len(wdiasleituraF)
                    wdiasleituraF = wdiasleituraF + Space(ncaracteresC)
                    w_linha = w_linha & wdiasleituraF

                    Dim whidandiverso As String = ""
                    whidandiverso = Space(10)
                    w_linha = w_linha & whidandiverso

                    Dim wleituraant As String = ""
                    wleituraant = ""
                    ' Reading of the month before, with January stepping back to December of the
                    ' previous year. Empty text pads to 10 blanks.
                    wleituraant = LeituraAnterior(exercicio, mes, row.Item("cadastro"))
                    ncaracteresC = 10 - Len(wleituraant)
                    wleituraant = wleituraant + Space(ncaracteresC)
                    w_linha = w_linha & wleituraant

                    ' Must run before the next three fields, which read the class fields it fills.
                    ' When no reading exists, those fields hold empty text.
                    LeituraAtual(exercicio, mes, row.Item("cadastro"))

                    Dim wleituraatual As String = ""
                    wleituraatual = ""
                    wleituraatual = Mid(wLeitura, 1, 10)
                    ncaracteresC = 10 - Len(wleituraatual)
                    wleituraatual = wleituraatual + Space(ncaracteresC)
                    w_linha = w_linha & wleituraatual

                    Dim wdatas As String = ""
                    wdatas = ""
                    ' Date of the previous month's reading, kept to the first 10 characters of its
                    ' text form.
                    wdatas = Mid(DataLeituraAnterior(exercicio, mes, row.Item("cadastro")), 1, 10)
                    ncaracteresC = 10 - Len(wdatas)
                    wdatas = wdatas + Space(ncaracteresC)
                    w_linha = w_linha & wdatas

                    Dim wdatas1 As String = ""
                    wdatas1 = ""
                    wdatas1 = Mid(wDataLeitura, 1, 10)
                    ncaracteresC = 10 - Len(wdatas1)
                    wdatas1 = wdatas1 + Space(ncaracteresC)
                    w_linha = w_linha & wdatas1

                    Dim wconsumoF As String = ""
                    wconsumoF = ""
                    wconsumoF = Mid(wConsumo, 1, 10)
                    ncaracteresC = 10 - Len(wconsumoF)
                    wconsumoF = wconsumoF + Space(ncaracteresC)
                    w_linha = w_linha & wconsumoF


                    ' The consumption is written a second time in this field.
                    Dim wmedmedia As String = ""
                    wmedmedia = ""
                    wmedmedia = Mid(wConsumo, 1, 10)
                    ncaracteresC = 10 - Len(wmedmedia)
                    wmedmedia = wmedmedia + Space(ncaracteresC)
                    w_linha = w_linha & wmedmedia


                    ' The value-average field and the seven analysis values start blank. The
                    ' analysis values stay blank when the sector has no analysis for the month.
                    Dim wvalmedia As String = Space(10)
                    Dim wval1 As String = Space(30)
                    Dim wval2 As String = Space(30)
                    Dim wval3 As String = Space(30)
                    Dim wval4 As String = Space(30)
                    Dim wval5 As String = Space(30)
                    Dim wval6 As String = Space(30)
                    Dim wval7 As String = Space(30)
                    w_linha = w_linha & wvalmedia

                    Dim cmd2 As New SqlCommand("", conn)
                    ' Counting first avoids Rows(0) on an empty result. With no analysis for
                    ' exercicio, mes and the sector, the seven value fields keep their blanks.
                    cmd2.CommandText = "Select count(*) from tb_analise_agua where exercicio = @exercicio and mes = @mes and Setor = @setor"
                    cmd2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                    cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    cmd2.Parameters.Add("@setor", SqlDbType.Int).Value = wcodsetor

                    If conn.State = ConnectionState.Closed Then conn.Open()
                    wTotalRegistros = cmd2.ExecuteScalar
                    conn.Close()
                    If wTotalRegistros = 0 Then
                        wval1 = Space(30)
                        wval2 = Space(30)
                        wval3 = Space(30)
                        wval4 = Space(30)
                        wval5 = Space(30)
                        wval6 = Space(30)
                        wval7 = Space(30)
                    Else
                        Dim TbTituloAgua As New DataSet
                        Dim daTituloAgua As New SqlDataAdapter("Select * from tb_analise_agua where exercicio = @exercicio and mes = @mes and Setor = @setor", conn)
                        daTituloAgua.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                        daTituloAgua.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                        daTituloAgua.SelectCommand.Parameters.Add("@setor", SqlDbType.Int).Value = wcodsetor
                        daTituloAgua.Fill(TbTituloAgua)
                        ' Only the first matching analysis row is used. Values are taken whole, so
                        ' each must fit 30 characters. They go into the line in the order valor1,
                        ' valor5, valor2, valor3, valor4, valor6, valor7, each followed by the
                        ' reference texts paired with it below.
                        With TbTituloAgua.Tables(0).Rows(0)
                            wval1 = .Item("valor1")
                            ncaracteresC = 30 - Len(wval1)
                            wval1 = wval1 + Space(ncaracteresC)
                            wval2 = .Item("valor5")
                            ncaracteresC = 30 - Len(wval2)
                            wval2 = wval2 + Space(ncaracteresC)
                            wval3 = .Item("valor2")
                            ncaracteresC = 30 - Len(wval3)
                            wval3 = wval3 + Space(ncaracteresC)
                            wval4 = .Item("valor3")
                            ncaracteresC = 30 - Len(wval4)
                            wval4 = wval4 + Space(ncaracteresC)
                            wval5 = .Item("valor4")
                            ncaracteresC = 30 - Len(wval5)
                            wval5 = wval5 + Space(ncaracteresC)
                            wval6 = .Item("valor6")
                            ncaracteresC = 30 - Len(wval6)
                            wval6 = wval6 + Space(ncaracteresC)
                            wval7 = .Item("valor7")
                            ncaracteresC = 30 - Len(wval7)
                            wval7 = wval7 + Space(ncaracteresC)
                        End With
                    End If
                    ' Fixed reference texts, each padded by hand to 30: "0,2 a 2,0" is 9
                    ' characters plus 21 spaces, and "até 15" is 6 plus 24. Each of the seven
                    ' groups is measured value, reference and unit, 90 characters, 630 in all.
                    Dim wqualval1 As String = ("0,2 a 2,0" & Space(21))
                    Dim wqualval11 As String = ("ppm" & Space(27))
                    Dim wqualval2 As String = ("até 15" & Space(24))
                    Dim wqualval22 As String = ("uH" & Space(28))
                    Dim wqualval3 As String = ("0,6 a 0,8" & Space(21))
                    Dim wqualval33 As String = ("ppm" & Space(27))
                    Dim wqualval4 As String = ("6,0 a 9,5" & Space(21))
                    Dim wqualval44 As String = ("---" & Space(27))
                    Dim wqualval5 As String = ("ate 5,0" & Space(23))
                    Dim wqualval55 As String = ("UT" & Space(28))
                    Dim wqualval6 As String = ("ausencia em 100ml" & Space(13))
                    Dim wqualval66 As String = ("UFC/100ml" & Space(21))
                    Dim wqualval7 As String = ("ausencia em 100ml" & Space(13))
                    Dim wqualval77 As String = ("UFC/100ml" & Space(21))
                    w_linha = w_linha & wval1 & wqualval1 & wqualval11
                    w_linha = w_linha & wval2 & wqualval2 & wqualval22
                    w_linha = w_linha & wval3 & wqualval3 & wqualval33
                    w_linha = w_linha & wval4 & wqualval4 & wqualval44
                    w_linha = w_linha & wval5 & wqualval5 & wqualval55
                    w_linha = w_linha & wval6 & wqualval6 & wqualval66
                    w_linha = w_linha & wval7 & wqualval7 & wqualval77

                    ' Ten history slots, each made of month/year (7), consumption (10), reading
                    ' date (10), a 10-character blank and reading (10). That is 47 characters per
                    ' slot and 470 for all ten; unfilled slots stay blank.
                    Dim wmeses1 As String = Space(7)
                    Dim wexerdoad1 As String = Space(10)
                    Dim wconsumo1 As String = Space(10)
                    Dim wleitura1 As String = Space(10)
                    Dim wdataleitura1 As String = Space(10)

                    Dim wmeses2 As String = Space(7)
                    Dim wexerdoad2 As String = Space(10)
                    Dim wconsumo2 As String = Space(10)
                    Dim wleitura2 As String = Space(10)
                    Dim wdataleitura2 As String = Space(10)

                    Dim wmeses3 As String = Space(7)
                    Dim wexerdoad3 As String = Space(10)
                    Dim wconsumo3 As String = Space(10)
                    Dim wleitura3 As String = Space(10)
                    Dim wdataleitura3 As String = Space(10)

                    Dim wmeses4 As String = Space(7)
                    Dim wexerdoad4 As String = Space(10)
                    Dim wconsumo4 As String = Space(10)
                    Dim wleitura4 As String = Space(10)
                    Dim wdataleitura4 As String = Space(10)

                    Dim wmeses5 As String = Space(7)
                    Dim wexerdoad5 As String = Space(10)
                    Dim wconsumo5 As String = Space(10)
                    Dim wleitura5 As String = Space(10)
                    Dim wdataleitura5 As String = Space(10)

                    Dim wmeses6 As String = Space(7)
                    Dim wexerdoad6 As String = Space(10)
                    Dim wconsumo6 As String = Space(10)
                    Dim wleitura6 As String = Space(10)
                    Dim wdataleitura6 As String = Space(10)

                    Dim wmeses7 As String = Space(7)
                    Dim wexerdoad7 As String = Space(10)
                    Dim wconsumo7 As String = Space(10)
                    Dim wleitura7 As String = Space(10)
                    Dim wdataleitura7 As String = Space(10)

                    Dim wmeses8 As String = Space(7)
                    Dim wexerdoad8 As String = Space(10)
                    Dim wconsumo8 As String = Space(10)
                    Dim wleitura8 As String = Space(10)
                    Dim wdataleitura8 As String = Space(10)

                    Dim wmeses9 As String = Space(7)
                    Dim wexerdoad9 As String = Space(10)
                    Dim wconsumo9 As String = Space(10)
                    Dim wleitura9 As String = Space(10)
                    Dim wdataleitura9 As String = Space(10)

                    Dim wmeses10 As String = Space(7)
                    Dim wexerdoad10 As String = Space(10)
                    Dim wconsumo10 As String = Space(10)
                    Dim wleitura10 As String = Space(10)
                    Dim wdataleitura10 As String = Space(10)

                    Dim tbLeitura As New DataSet
                    ' Sorted newest first, so the loop below fills slot 1 with the latest month
                    ' before the bill's own.
                    Dim dalei As New SqlDataAdapter("Select * from tb_cadleitura_agua where cadastro = @cadastro order by exercicio desc, mes desc", conn)
                    dalei.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = row("cadastro")
                    dalei.Fill(tbLeitura)
                    For Each rowleit As DataRow In tbLeitura.Tables(0).Rows
                        ' Readings of later years, or of the bill's year at or after its month,
                        ' are skipped, and each remaining reading fills the first blank slot. With
                        ' mes 3, month 3 of that year is skipped, month 2 takes slot 1, month 1
                        ' slot 2 and December of the year before slot 3.
                        If rowleit("exercicio") > exercicio Then
                        ElseIf rowleit("exercicio") = exercicio And rowleit("mes") >= mes Then
                        ElseIf Trim(wmeses1) = "" Then
                            ' Month without a leading zero, a slash and the year, cut to 7. Month
                            ' 2 of a four-digit year is 6 characters plus one space; month 12 is
                            ' exactly 7.
                            wmeses1 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses1)
                            wmeses1 = wmeses1 + Space(ncaracteresC)

                            wconsumo1 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo1)
                            wconsumo1 = wconsumo1 + Space(ncaracteresC)

                            ' The date is written only when it is present and valid. Its text is
                            ' not cut, so it must fit 10 characters.
                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura1 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura1)
                                wdataleitura1 = wdataleitura1 + Space(ncaracteresC)
                            End If

                            wleitura1 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura1)
                            wleitura1 = wleitura1 + Space(ncaracteresC)
                        ElseIf Trim(wmeses2) = "" Then
                            wmeses2 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses2)
                            wmeses2 = wmeses2 + Space(ncaracteresC)

                            wconsumo2 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo2)
                            wconsumo2 = wconsumo2 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura2 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura2)
                                wdataleitura2 = wdataleitura2 + Space(ncaracteresC)
                            End If

                            wleitura2 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura2)
                            wleitura2 = wleitura2 + Space(ncaracteresC)
                        ElseIf Trim(wmeses3) = "" Then
                            wmeses3 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses3)
                            wmeses3 = wmeses3 + Space(ncaracteresC)

                            wconsumo3 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo3)
                            wconsumo3 = wconsumo3 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura3 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura3)
                                wdataleitura3 = wdataleitura3 + Space(ncaracteresC)
                            End If

                            wleitura3 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura3)
                            wleitura3 = wleitura3 + Space(ncaracteresC)
                        ElseIf Trim(wmeses4) = "" Then
                            wmeses4 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses4)
                            wmeses4 = wmeses4 + Space(ncaracteresC)

                            wconsumo4 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo4)
                            wconsumo4 = wconsumo4 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura4 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura4)
                                wdataleitura4 = wdataleitura4 + Space(ncaracteresC)
                            End If

                            wleitura4 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura4)
                            wleitura4 = wleitura4 + Space(ncaracteresC)
                        ElseIf Trim(wmeses5) = "" Then
                            wmeses5 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses5)
                            wmeses5 = wmeses5 + Space(ncaracteresC)

                            wconsumo5 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo5)
                            wconsumo5 = wconsumo5 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura5 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura5)
                                wdataleitura5 = wdataleitura5 + Space(ncaracteresC)
                            End If

                            wleitura5 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura5)
                            wleitura5 = wleitura5 + Space(ncaracteresC)
                        ElseIf Trim(wmeses6) = "" Then
                            wmeses6 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses6)
                            wmeses6 = wmeses6 + Space(ncaracteresC)

                            wconsumo6 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo6)
                            wconsumo6 = wconsumo6 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura6 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura6)
                                wdataleitura6 = wdataleitura6 + Space(ncaracteresC)
                            End If

                            wleitura6 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura6)
                            wleitura6 = wleitura6 + Space(ncaracteresC)
                        ElseIf Trim(wmeses7) = "" Then
                            wmeses7 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses7)
                            wmeses7 = wmeses7 + Space(ncaracteresC)

                            wconsumo7 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo7)
                            wconsumo7 = wconsumo7 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura7 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura7)
                                wdataleitura7 = wdataleitura7 + Space(ncaracteresC)
                            End If

                            wleitura7 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura7)
                            wleitura7 = wleitura7 + Space(ncaracteresC)
                        ElseIf Trim(wmeses8) = "" Then
                            wmeses8 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses8)
                            wmeses8 = wmeses8 + Space(ncaracteresC)

                            wconsumo8 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo8)
                            wconsumo8 = wconsumo8 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura8 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura8)
                                wdataleitura8 = wdataleitura8 + Space(ncaracteresC)
                            End If

                            wleitura8 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura8)
                            wleitura8 = wleitura8 + Space(ncaracteresC)
                        ElseIf Trim(wmeses9) = "" Then
                            wmeses9 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses9)
                            wmeses9 = wmeses9 + Space(ncaracteresC)

                            wconsumo9 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo9)
                            wconsumo9 = wconsumo9 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura9 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura9)
                                wdataleitura9 = wdataleitura9 + Space(ncaracteresC)
                            End If

                            wleitura9 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura9)
                            wleitura9 = wleitura9 + Space(ncaracteresC)
                        ElseIf Trim(wmeses10) = "" Then
                            wmeses10 = Mid(rowleit("mes") & "/" & rowleit("exercicio"), 1, 7)
                            ncaracteresC = 7 - Len(wmeses10)
                            wmeses10 = wmeses10 + Space(ncaracteresC)

                            wconsumo10 = Mid(rowleit("consumo"), 1, 10)
                            ncaracteresC = 10 - Len(wconsumo10)
                            wconsumo10 = wconsumo10 + Space(ncaracteresC)

                            If Not IsDBNull(rowleit("dataleitura")) And IsDate(rowleit("dataleitura")) Then
                                wdataleitura10 = CStr(rowleit("dataleitura"))
                                ncaracteresC = 10 - Len(wdataleitura10)
                                wdataleitura10 = wdataleitura10 + Space(ncaracteresC)
                            End If

                            wleitura10 = Mid(rowleit("leitura"), 1, 10)
                            ncaracteresC = 10 - Len(wleitura10)
                            wleitura10 = wleitura10 + Space(ncaracteresC)
                            ' Stops after the tenth slot, so older readings are never looked at.
                            Exit For
                        End If
                    Next

                    ' Slots are written in order with 10 blanks between reading date and reading,
                    ' so the history sits at the same positions for every bill.
                    w_linha = w_linha & wmeses1
                    w_linha = w_linha & wconsumo1
                    w_linha = w_linha & wdataleitura1
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura1
                    w_linha = w_linha & wmeses2
                    w_linha = w_linha & wconsumo2
                    w_linha = w_linha & wdataleitura2
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura2

                    w_linha = w_linha & wmeses3
                    w_linha = w_linha & wconsumo3
                    w_linha = w_linha & wdataleitura3
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura3
                    w_linha = w_linha & wmeses4
                    w_linha = w_linha & wconsumo4
                    w_linha = w_linha & wdataleitura4
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura4

                    w_linha = w_linha & wmeses5
                    w_linha = w_linha & wconsumo5
                    w_linha = w_linha & wdataleitura5
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura5
                    w_linha = w_linha & wmeses6
                    w_linha = w_linha & wconsumo6
                    w_linha = w_linha & wdataleitura6
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura6

                    w_linha = w_linha & wmeses7
                    w_linha = w_linha & wconsumo7
                    w_linha = w_linha & wdataleitura7
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura7
                    w_linha = w_linha & wmeses8
                    w_linha = w_linha & wconsumo8
                    w_linha = w_linha & wdataleitura8
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura8

                    w_linha = w_linha & wmeses9
                    w_linha = w_linha & wconsumo9
                    w_linha = w_linha & wdataleitura9
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura9
                    w_linha = w_linha & wmeses10
                    w_linha = w_linha & wconsumo10
                    w_linha = w_linha & wdataleitura10
                    w_linha = w_linha & Space(10)
                    w_linha = w_linha & wleitura10

                    ' Bill value as text without Mid, so it must fit 10 characters. Its decimal
                    ' separator follows the current culture.
                    Dim wval_agua As String = CStr(row("valor"))
                    ncaracteresC = 10 - Len(wval_agua)
                    wval_agua = wval_agua + Space(ncaracteresC)
                    w_linha = w_linha & wval_agua


                    'ir buscar tributos
                    Dim wcodrec1 As String = Space(5)
                    Dim wdesctrib1 As String = Space(50)
                    Dim wvaltrib1 As String = Space(10)

                    Dim wcodrec2 As String = Space(5)
                    Dim wdesctrib2 As String = Space(50)
                    Dim wvaltrib2 As String = Space(10)

                    Dim wcodrec3 As String = Space(5)
                    Dim wdesctrib3 As String = Space(50)
                    Dim wvaltrib3 As String = Space(10)

                    Dim wcodrec4 As String = Space(5)
                    Dim wdesctrib4 As String = Space(50)
                    Dim wvaltrib4 As String = Space(10)

                    Dim wcodrec5 As String = Space(5)
                    Dim wdesctrib5 As String = Space(50)
                    Dim wvaltrib5 As String = Space(10)

                    Dim wcodrec6 As String = Space(5)
                    Dim wdesctrib6 As String = Space(50)
                    Dim wvaltrib6 As String = Space(10)

                    Dim wcodrec7 As String = Space(5)
                    Dim wdesctrib7 As String = Space(50)
                    Dim wvaltrib7 As String = Space(10)

                    Dim wcodrec8 As String = Space(5)
                    Dim wdesctrib8 As String = Space(50)
                    Dim wvaltrib8 As String = Space(10)

                    Dim wcodrec9 As String = Space(5)
                    Dim wdesctrib9 As String = Space(50)
                    Dim wvaltrib9 As String = Space(10)

                    Dim wcodrec10 As String = Space(5)
                    Dim wdesctrib10 As String = Space(50)
                    Dim wvaltrib10 As String = Space(10)

                    Dim Tbtrib As New DataSet
                    ' Tax lines of the first installment for this connection and month, ordered by
                    ' tax code. At most ten are printed; further rows match no branch and are
                    ' dropped.
                    Dim datrib As New SqlDataAdapter("Select tributo,Valor from tb_cadastro_financeiro_seq where sistema = 1 and SeqSistema = @seqsistema and ano = @ano and mes = @mes and parcela = 1 and cddivida=0 and cdsubdivida=0 order by tributo", conn)
                    datrib.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = row("cadastro")
                    datrib.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                    datrib.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    datrib.Fill(Tbtrib)
                    For Each rowtrib As DataRow In Tbtrib.Tables(0).Rows
                        If Trim(wcodrec1) = "" Then
                            wcodrec1 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec1)
                            wcodrec1 = wcodrec1 + Space(ncaracteresC)
                            ' Description looked up by tax code for the bill's exercicio under
                            ' system 1. A code with no description row pads to 50 blanks, and a
                            ' description is not cut, so it has to fit 50.
                            wdesctrib1 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib1)
                            wdesctrib1 = wdesctrib1 + Space(ncaracteresC)
                            wvaltrib1 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib1)
                            wvaltrib1 = wvaltrib1 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec2) = "" Then
                            wcodrec2 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec2)
                            wcodrec2 = wcodrec2 + Space(ncaracteresC)
                            wdesctrib2 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib2)
                            wdesctrib2 = wdesctrib2 + Space(ncaracteresC)
                            wvaltrib2 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib2)
                            wvaltrib2 = wvaltrib2 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec3) = "" Then
                            wcodrec3 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec3)
                            wcodrec3 = wcodrec3 + Space(ncaracteresC)
                            wdesctrib3 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib3)
                            wdesctrib3 = wdesctrib3 + Space(ncaracteresC)
                            wvaltrib3 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib3)
                            wvaltrib3 = wvaltrib3 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec4) = "" Then
                            wcodrec4 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec4)
                            wcodrec4 = wcodrec4 + Space(ncaracteresC)
                            wdesctrib4 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib4)
                            wdesctrib4 = wdesctrib4 + Space(ncaracteresC)
                            wvaltrib4 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib4)
                            wvaltrib4 = wvaltrib4 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec5) = "" Then
                            wcodrec5 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec5)
                            wcodrec5 = wcodrec5 + Space(ncaracteresC)
                            wdesctrib5 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib5)
                            wdesctrib5 = wdesctrib5 + Space(ncaracteresC)
                            wvaltrib5 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib5)
                            wvaltrib5 = wvaltrib5 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec6) = "" Then
                            wcodrec6 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec6)
                            wcodrec6 = wcodrec6 + Space(ncaracteresC)
                            wdesctrib6 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib6)
                            wdesctrib6 = wdesctrib6 + Space(ncaracteresC)
                            wvaltrib6 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib6)
                            wvaltrib6 = wvaltrib6 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec7) = "" Then
                            wcodrec7 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec7)
                            wcodrec7 = wcodrec7 + Space(ncaracteresC)
                            wdesctrib7 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib7)
                            wdesctrib7 = wdesctrib7 + Space(ncaracteresC)
                            wvaltrib7 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib7)
                            wvaltrib7 = wvaltrib7 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec8) = "" Then
                            wcodrec8 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec8)
                            wcodrec8 = wcodrec8 + Space(ncaracteresC)
                            wdesctrib8 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib8)
                            wdesctrib8 = wdesctrib8 + Space(ncaracteresC)
                            wvaltrib8 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib8)
                            wvaltrib8 = wvaltrib8 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec9) = "" Then
                            wcodrec9 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec9)
                            wcodrec9 = wcodrec9 + Space(ncaracteresC)
                            wdesctrib9 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib9)
                            wdesctrib9 = wdesctrib9 + Space(ncaracteresC)
                            wvaltrib9 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib9)
                            wvaltrib9 = wvaltrib9 + Space(ncaracteresC)
                        ElseIf Trim(wcodrec10) = "" Then
                            wcodrec10 = CStr(rowtrib("tributo"))
                            ncaracteresC = 5 - Len(wcodrec10)
                            wcodrec10 = wcodrec10 + Space(ncaracteresC)
                            wdesctrib10 = BuscaTributo(exercicio, 1, rowtrib("tributo").ToString)
                            ncaracteresC = 50 - Len(wdesctrib10)
                            wdesctrib10 = wdesctrib10 + Space(ncaracteresC)
                            wvaltrib10 = CStr(rowtrib("valor"))
                            ncaracteresC = 10 - Len(wvaltrib10)
                            wvaltrib10 = wvaltrib10 + Space(ncaracteresC)
                        End If
                    Next

                    ' Each tax slot is 5 + 50 + 10 = 65 characters, 650 for the ten slots, filled
                    ' or blank.
                    w_linha = w_linha & wcodrec1
                    w_linha = w_linha & wdesctrib1
                    w_linha = w_linha & wvaltrib1

                    w_linha = w_linha & wcodrec2
                    w_linha = w_linha & wdesctrib2
                    w_linha = w_linha & wvaltrib2


                    w_linha = w_linha & wcodrec3
                    w_linha = w_linha & wdesctrib3
                    w_linha = w_linha & wvaltrib3

                    w_linha = w_linha & wcodrec4
                    w_linha = w_linha & wdesctrib4
                    w_linha = w_linha & wvaltrib4

                    w_linha = w_linha & wcodrec5
                    w_linha = w_linha & wdesctrib5
                    w_linha = w_linha & wvaltrib5

                    w_linha = w_linha & wcodrec6
                    w_linha = w_linha & wdesctrib6
                    w_linha = w_linha & wvaltrib6

                    w_linha = w_linha & wcodrec7
                    w_linha = w_linha & wdesctrib7
                    w_linha = w_linha & wvaltrib7

                    w_linha = w_linha & wcodrec8
                    w_linha = w_linha & wdesctrib8
                    w_linha = w_linha & wvaltrib8

                    w_linha = w_linha & wcodrec9
                    w_linha = w_linha & wdesctrib9
                    w_linha = w_linha & wvaltrib9

                    w_linha = w_linha & wcodrec10
                    w_linha = w_linha & wdesctrib10
                    w_linha = w_linha & wvaltrib10


                    Dim wdatavencimento As String = ""
                    wdatavencimento = ""
                    ' The due date's text form is cut to 10 and not padded, so the line keeps its
                    ' length only while that text is at least 10 characters.
                    wdatavencimento = Mid(row("Vencimento"), 1, 10)
                    w_linha = w_linha & wdatavencimento

                    Dim wmesano As String = ""
                    wmesano = ""
                    Dim wmesA As String = CStr(mes)
                    ' Month is zero-padded to two digits, so mes 3 with a four-digit exercicio
                    ' gives "03/" plus the year, 7 characters, unpadded.
                    If Len(wmesA) = 1 Then
                        wmesA = "0" + wmesA
                    End If
                    wmesano = wmesA & "/" & Exercicio

                    w_linha = w_linha & wmesano

                    Dim wcontacorrente As String = ""
                    ' Hyphen-joined reference of 1, cadastro, exercicio, mes and 1, cut to 20.
                    ' Cadastro 1234 with a four-digit exercicio and mes 5 gives 15 characters plus
                    ' 5 spaces.
                    wcontacorrente = Mid("1-" & row.Item("cadastro") & "-" & exercicio & "-" & mes & "-" & "1", 1, 20)
                    ncaracteresC = 20 - Len(wcontacorrente)
                    wcontacorrente = wcontacorrente + Space(ncaracteresC)

                    w_linha = w_linha & wcontacorrente

                    Dim wcodigobarra As String = ""
                    ' Barcode stored by GravarDetalhes. It is not cut here, so it must be at most
                    ' 44 characters.
                    wcodigobarra = row.Item("barra_compensacao")
                    ncaracteresC = 44 - Len(wcodigobarra)
                    wcodigobarra = wcodigobarra + Space(ncaracteresC)
                    w_linha = w_linha & wcodigobarra

                    Dim wlinhadigitavel As String = ""
                    ' Spaces that group the typeable line are removed before padding to 60.
                    wlinhadigitavel = Replace(row.Item("linha_Digitavel"), " ", "")
                    ncaracteresC = 60 - Len(wlinhadigitavel)
                    wlinhadigitavel = wlinhadigitavel + Space(ncaracteresC)
                    w_linha = w_linha & wlinhadigitavel

                    Dim wcodigonn As String = ""
                    ' Nosso número and its stored check digit joined by a hyphen, padded to 30.
                    wcodigonn = row.Item("NossoNumero") & "-" & row.Item("dv_NossoNumero")
                    ncaracteresC = 30 - Len(wcodigonn)
                    wcodigonn = wcodigonn + Space(ncaracteresC)
                    w_linha = w_linha & wcodigonn

                    Dim wcodigoftc As String = ""
                    ' Holds the "agency / agreement" text built in GravarDetalhes. It can be
                    ' stored with up to 50 characters but must fit 30 here.
                    wcodigoftc = row.Item("convenio_cedente")
                    ncaracteresC = 30 - Len(wcodigoftc)
                    wcodigoftc = wcodigoftc + Space(ncaracteresC)
                    w_linha = w_linha & wcodigoftc

                    Dim wcodbanc As String = ""
                    wcodbanc = row.Item("banco")
                    ncaracteresC = 6 - Len(wcodbanc)
                    wcodbanc = wcodbanc + Space(ncaracteresC)
                    w_linha = w_linha & wcodbanc

                    Dim wcodbanco As String = ""
                    ' A fixed nine-letter bank name plus 41 spaces makes a 50-character name
                    ' field, followed by 10 blanks. It does not depend on the bill's bank code.
                    wcodbanco = "SANTANDER" & Space(41) & Space(10)
                    w_linha = w_linha & wcodbanco


                    Dim wcodbom As String = "N"
                    w_linha = w_linha & wcodbom

                    Dim tamline As Integer = Len(w_linha)
                    ' The widths above add up to 4224, so a different length means some value
                    ' overflowed or fell short. The message shows the length, but the line is
                    ' still written.
                    If tamline <> 4224 Then
                        MsgBox("Problemas na Estrutura do Arquivo, Contate o Suporte! Tamanho: " & CStr(tamline))
                    End If
                    sw.WriteLine(w_linha)
                End With

            Next
            ' Closing flushes the buffered lines to disk; the success text is only set after that.
            End Using
            wret = dlg.FileName & " gerado com sucesso!"
        End If
        Return wret
    End Function


    ''' <summary>
    ''' Returns total_dias of the bill month's reading for the connection. It returns 0 when there
    ''' is no reading or the value can't be converted to a whole number. A null, for example, turns
    ''' into empty text, fails the conversion and lands in the Catch.
    ''' </summary>
    Public Function DiasConsumo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Try
            Dim totalregs As Integer = 0
            Dim tbleit As New DataSet
            Dim dleit As New SqlDataAdapter("Select total_dias from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro=@cadastro", conn)
            dleit.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dleit.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dleit.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dleit.Fill(tbleit)
            If tbleit.Tables(0).Rows.Count > 0 Then
                With tbleit.Tables(0).Rows(0)
                    totalregs = .Item("total_dias").ToString
                End With
            End If

            Return totalregs
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the text of the previous month's reading date, stepping from January back to
    ''' December of exercicio - 1, so mes 1 queries mes 12 of the year before. It returns an empty
    ''' string when no reading exists or on error.
    ''' </summary>
    Public Function DataLeituraAnterior(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Try
            Dim wleitura As String = ""

            If mes = 1 Then
                exercicio = exercicio - 1
                mes = 12
            Else
                mes = mes - 1
            End If

            Dim tbleit As New DataSet
            Dim dleit As New SqlDataAdapter("Select dataleitura from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro=@cadastro", conn)
            dleit.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dleit.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dleit.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dleit.Fill(tbleit)
            If tbleit.Tables(0).Rows.Count > 0 Then
                With tbleit.Tables(0).Rows(0)
                    wleitura = .Item("dataleitura").ToString
                End With
            End If

            Return wleitura
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Uses the same month step as DataLeituraAnterior but returns the previous reading value as
    ''' text. It returns an empty string when the reading is missing or on error.
    ''' </summary>
    Public Function LeituraAnterior(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Try
            Dim wleitura As String = ""

            If mes = 1 Then
                exercicio = exercicio - 1
                mes = 12
            Else
                mes = mes - 1
            End If

            Dim tbleit As New DataSet
            Dim dleit As New SqlDataAdapter("Select leitura from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro=@cadastro", conn)
            dleit.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dleit.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dleit.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dleit.Fill(tbleit)
            If tbleit.Tables(0).Rows.Count > 0 Then
                With tbleit.Tables(0).Rows(0)
                    wleitura = .Item("leitura").ToString
                End With
            End If

            Return wleitura
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Stores the bill month's reading, its date and its consumption as text in the class fields
    ''' instead of returning them. The fields are cleared first and set only when a row is found,
    ''' and errors are swallowed, so after a miss the caller sees empty text.
    ''' </summary>
    Public Sub LeituraAtual(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        wLeitura = ""
        wDataLeitura = ""
        wConsumo = ""
        Try


            Dim tbleit As New DataSet
            Dim dleit As New SqlDataAdapter("Select leitura,dataleitura,consumo from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro=@cadastro", conn)
            dleit.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dleit.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dleit.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dleit.Fill(tbleit)
            If tbleit.Tables(0).Rows.Count > 0 Then
                With tbleit.Tables(0).Rows(0)
                    wLeitura = .Item("leitura").ToString
                    wDataLeitura = .Item("dataleitura").ToString
                    wConsumo = .Item("consumo").ToString
                End With
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns the description of one tax code for exercicio and sistema. No row gives Nothing,
    ''' which string concatenation treats as empty. Errors are not caught, so they propagate into
    ''' GerarDisco and stop the file.
    ''' </summary>
    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)
        Dim retorno As String
        Dim cmd2 As New SqlCommand("", conn)
        cmd2.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        cmd2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd2.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        cmd2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        retorno = cmd2.ExecuteScalar
        conn.Close()
        Return retorno

    End Function
    ''' <summary>
    ''' Counts the connection's entries of the given system with cddivida 0, a due date before today
    ''' and no payment date. GerarDisco prints the debt notice when the count is above 0.
    ''' </summary>
    Public Function BuscaDebitoAnteriorAgua(ByVal exercicio As Integer, ByVal mes As Integer, ByVal sistema As Integer, ByVal cadastro As Double)
        Dim cmd2 As New SqlCommand("", conn)
        Dim wnum As Integer = 0
        exercicio = exercicio - 1

        cmd2.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and vencimento < @data and pagamento is null and cddivida=0"
        cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
        cmd2.Parameters.Add("@data", SqlDbType.Date).Value = Now.Date
        cmd2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        wnum = cmd2.ExecuteScalar
        conn.Close()
        Return wnum
    End Function


End Class
