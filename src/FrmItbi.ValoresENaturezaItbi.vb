' Two classes share this file: a partial form that works out the amount to collect from amounts
' and rates and keeps contributor codes in step with their combo boxes, and dbNatureza_Itbi, which
' reads and writes tb_natureza_itbi through the shared connection conn. On the form, KeyPress
' handlers filter keystrokes through ValidaTextBox.SoNumeros, and leaving either financing rate
' box recalculates the total. dbNatureza_Itbi opens conn only when it is closed and closes it
' after each command. Its Move methods pick a code and pass it to Carregar, which clears and then
' refills the text boxes of FrmNatureza_Itbi.
Imports System.Data.SqlClient

Partial Public Class FrmItbi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums three taxed parts, each rounded to two decimals before it is added. Example: venal
    ''' 100000, transaction 120000 at 2 gives 2400.00; financed 50000 at 0.5 gives 250.00;
    ''' proportional 70000 at 2 gives 1400.00; total 4050.00. An empty box counts as zero. Non-empty
    ''' text that CDec cannot convert raises an exception out of this Sub.
    ''' </summary>
    Public Sub Valores() 'Calcula os Valores
        ' Only Resultado has to start at zero, because it accumulates. The other three are
        ' overwritten before they are read.
        Dim Aliquota, ValorVenal, Resultado, ValorTransacao As Decimal
        Aliquota = 0
        ValorVenal = 0
        Resultado = 0
        ValorTransacao = 0
        'Sobre Instrumento Publico ou Valor de Transação
        ValorTransacao = If(TxtValor_Transacao.Text = "", 0D, CDec(TxtValor_Transacao.Text))
        Aliquota = If(TxtAliquotaInstrumento.Text = "", 0D, CDec(TxtAliquotaInstrumento.Text))
        ValorVenal = If(TxtValorVenal.Text = "", 0D, CDec(TxtValorVenal.Text))
        ' The larger of the two bases is taxed. When they are equal, the venal value is used.
        ' Example: venal 80000 and transaction 90000 at 3 gives 2700.00.
        If ValorVenal < ValorTransacao Then
            Resultado += Math.Round((ValorTransacao * Aliquota) / 100, 2)
        Else
            Resultado += Math.Round((ValorVenal * Aliquota) / 100, 2)
        End If
        'Sobre Instrumento Particular ou Valor Financiado
        Aliquota = If(TxtAliquotaFinanciado.Text = "", 0D, CDec(TxtAliquotaFinanciado.Text))
        ' ValorVenal is reused here to hold the financed amount, so the first part's venal value
        ' is no longer available after this line.
        ValorVenal = If(TxtValor_Financiado.Text = "", 0D, CDec(TxtValor_Financiado.Text))
        Resultado += Math.Round((ValorVenal * Aliquota) / 100, 2)
        'Sobre a Parte Não Financiadqa
        Aliquota = If(TxtAliquotaNaoFinanciado.Text = "", 0D, CDec(TxtAliquotaNaoFinanciado.Text))
        ' ValorVenal is reused again, this time for the proportional non-financed amount.
        ValorVenal = If(TxtValor_Proporcional.Text = "", 0D, CDec(TxtValor_Proporcional.Text))
        Resultado += Math.Round((ValorVenal * Aliquota) / 100, 2)
        'Imprime Resultado
        TxtValor_Recolher.Text = Resultado
    End Sub

    Private Sub TxtAliquotaInstrumento_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAliquotaInstrumento.TextChanged
        ' Runs on every text change and hands the box itself to Utils.TextBoxMoeda, so whatever
        ' that call does to the text happens while the user is still typing.
        Utils.TextBoxMoeda(TxtAliquotaInstrumento)
    End Sub

    Private Sub TxtAliquotaFinanciado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAliquotaFinanciado.LostFocus
        ' Recalculation runs when this box loses focus, after typing has ended. Valores reads
        ' every amount and rate field, and an empty field counts as zero.
        Call Valores()
    End Sub

    Private Sub TxtAliquotaFinanciado_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAliquotaFinanciado.TextChanged
        Utils.TextBoxMoeda(TxtAliquotaFinanciado)
    End Sub

    Private Sub TxtAliquotaNaoFinanciado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAliquotaNaoFinanciado.LostFocus
        ' Leaving this rate box recalculates too, so Valores runs after either financing rate is
        ' edited.
        Call Valores()
    End Sub

    Private Sub TxtAliquotaNaoFinanciado_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAliquotaNaoFinanciado.TextChanged
        Utils.TextBoxMoeda(TxtAliquotaNaoFinanciado)
    End Sub

    ''' <summary>
    ''' Asc turns the typed character into its code, and ValidaTextBox.SoNumeros returns 0 for a
    ''' rejected key. Setting Handled stops the character from reaching the box. The handlers below
    ''' repeat this pattern for other boxes.
    ''' </summary>
    Private Sub TxtAlqueires_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAlqueires.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtHectares_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHectares.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorVenal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorVenal.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorVenal_Instrumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorVenal_Instrumento.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAliquotaInstrumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAliquotaInstrumento.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Transacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Transacao.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Financiado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Financiado.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAliquotaFinanciado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAliquotaFinanciado.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Proporcional_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Proporcional.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAliquotaNaoFinanciado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAliquotaNaoFinanciado.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only typed keys are filtered here. Valores writes its result into this box through Text,
    ''' which KeyPress does not see.
    ''' </summary>
    Private Sub TxtValor_Recolher_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Recolher.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Corretagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Corretagem.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected code into the text box and looks up the buyer only when a code is
    ''' present. Any exception, including one from the lookup, is ignored, and the boxes keep
    ''' whatever they held.
    ''' </summary>
    Private Sub CmbContribuinte_Comprador_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte_Comprador.TextChanged
        Try
            TxtContribuinte_Comprador.Text = CmbContribuinte_Comprador.SelectedValue
            If TxtContribuinte_Comprador.Text <> "" Then
                objItbi.BuscaContribuinteComprador(TxtContribuinte_Comprador.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' Val reads leading digits, so "12ab" selects code 12. Setting SelectedValue fires
            ' CmbContribuinte's handlers, which write the selected value back into this box.
            CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Emptying the box clears the combo selection. The combo handlers then write its empty
            ' value back, which leaves the box empty.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' When nothing is selected, an exception here is ignored and the text box keeps its
            ' old text.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            ' Unlike the SelectedIndexChanged handler, a failure here blanks the text box.
            TxtContribuinte.Text = ""
        End Try
    End Sub

    Private Sub TxtConsGuia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsGuia.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbContribuinteCons_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        ' Delete clears the selection. Other keys keep their normal behavior.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbNatureza_Transacao_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbNatureza_Transacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbNatureza_Transacao.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Editing needs both TxtCadastro and TxtContribuinte to be filled. After that, only
    ''' TxtMatricula and TxtDados_Imovel stay editable, because the groups, the type combo and the
    ''' notary combo are disabled.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        Dim i As Integer
        If (TxtCadastro.Text = "") Or (TxtContribuinte.Text = "") Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
            CmbTipo_Itbi.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = False
            GroupBox5.Enabled = False
            GroupBox6.Enabled = False
            GroupBox9.Enabled = False
            CmbCartorio.Enabled = False
            TxtMatricula.Enabled = True
            TxtDados_Imovel.Enabled = True
            ' Stores the guide number, matricula and property data as they stand when the button
            ' is clicked, before any edit, together with the user code and the current time. A
            ' return value of 0 is treated as failure.
            i = objItbi.GravarTemporaria(TxtNumero_Guia.Text, TxtMatricula.Text, TxtDados_Imovel.Text, CadSis.WkCodUsuario, Date.Now)
            If i = 0 Then
                MsgBox("Erro ao cadastrar os dados na tabela temporária.")
            End If
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim PesquisaContribuinte As New FrmPesquisaContribuinte
        ' The search form is modal, so codContrib is read only after the user closes it.
        Dim result As DialogResult = PesquisaContribuinte.ShowDialog()
        Dim contribuinte As String = PesquisaContribuinte.codContrib
        ' In VB a String compared with Nothing equals an empty string, so both conditions send a
        ' blank code to focusing the combo.
        If contribuinte = Nothing Or contribuinte = "" Then
            CmbContribuinteCons.Focus()
        Else
            CmbContribuinteCons.SelectedValue = CInt(Val(contribuinte))
        End If
    End Sub
End Class

''' <summary>
''' Each method builds its own SqlCommand on the shared conn, so calls must not overlap on that
''' connection.
''' </summary>
Public Class dbNatureza_Itbi
    ' 1 - Pesquisar se Codigo Existe
    ' 2 - Excluir Natureza
    ' 3 - Gravar
    ' 4 - Carrega Grid
    Public Function codigoautomatico()
        ' Returns the highest code plus one, 1 when the table is empty, and 0 when any step fails.
        ' Example: codes 1, 2 and 5 give 6. Counting first keeps max(codigo) from being read on an
        ' empty table.
        Try
            Dim WkMaior As Integer
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_natureza_itbi"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim reccount As Integer = cm.ExecuteScalar
            conn.Close()
            If reccount > 0 Then
                cm.CommandText = "Select max(codigo) from tb_natureza_itbi"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                WkMaior = cm.ExecuteScalar + 1
                conn.Close()
                codigoautomatico = WkMaior
            Else
                codigoautomatico = 1
            End If
        Catch ex As Exception
            codigoautomatico = 0
        End Try
    End Function

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row, so ordering by code ascending gives
    ''' the smallest code. When the table is empty, Carregar is not called and the form keeps its
    ''' contents.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_natureza_itbi"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim reccount As Integer = cm.ExecuteScalar
            conn.Close()
            If reccount > 0 Then
                cm.CommandText = "Select codigo from tb_natureza_itbi order by codigo"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Call Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ordering the lower codes descending makes the first row the nearest lower code. Example:
    ''' with codes 3, 7 and 9 and current code 7, code 3 is loaded. From the first record, the count
    ''' is 0 and nothing changes.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_natureza_itbi where codigo < " & codigo
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim reccount As Integer = cm.ExecuteScalar
            conn.Close()
            If reccount > 0 Then
                cm.CommandText = "Select codigo from tb_natureza_itbi where codigo < " & codigo & " order by codigo desc"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Call Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveAnterior. With codes 3, 7 and 9 and current code 7, code 9 is loaded. From the
    ''' last record, nothing changes.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_natureza_itbi where codigo > " & codigo
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim reccount As Integer = cm.ExecuteScalar
            conn.Close()
            If reccount > 0 Then
                cm.CommandText = "Select codigo from tb_natureza_itbi where codigo > " & codigo & " order by codigo"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Call Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Descending order puts the largest code first, and ExecuteScalar takes it.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_natureza_itbi"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim reccount As Integer = cm.ExecuteScalar
            conn.Close()
            If reccount > 0 Then
                cm.CommandText = "Select codigo from tb_natureza_itbi Order By codigo desc"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Call Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows with this code. Since codes are looked up one at a time
    ''' elsewhere, callers test it for zero versus non-zero. Errors are not caught here and reach
    ''' the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_natureza_itbi WHERE codigo = " & codigo
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim reccount As Integer = cm.ExecuteScalar
        conn.Close()
        Return reccount
    End Function

    ''' <summary>
    ''' Deleting a code that does not exist affects no rows and raises no error.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "delete from tb_natureza_itbi WHERE codigo = " & codigo
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Acts as an upsert keyed on codigo: insert when the code is absent, update otherwise. The
    ''' INSERT lists no columns, so the table's column order must be codigo, descricao, observacao.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, _
                      ByVal descricao As String, ByVal observacao As String)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_natureza_itbi WHERE codigo = " & codigo
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim reccount As Integer = cm.ExecuteScalar
        conn.Close()
        If reccount = 0 Then
            cm.CommandText = "INSERT INTO tb_natureza_itbi VALUES " _
                            & "(@codigo,@descricao,@observacao)"
            ' @codigo is added only for the insert, because the update puts the code into its
            ' WHERE text.
            cm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            cm.CommandText = "UPDATE tb_natureza_itbi SET " _
            & "descricao = @descricao," _
            & "observacao = @observacao" _
            & " WHERE codigo = " & codigo
        End If
        ' Both branches share these two parameters. Text is sent with declared lengths of 150 and
        ' 250.
        cm.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cm.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the boxes first. If no row matches, Rows(0) throws after the boxes are already empty;
    ''' the Move methods catch that, so the form is left blank.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_natureza_itbi where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        Dim dr As DataRow
        dr = ds.Tables(0).Rows(0)
        ' Writes to FrmNatureza_Itbi through its default instance, so the form shown through that
        ' instance is the one updated.
        FrmNatureza_Itbi.TxtCodigo.Text = dr.Item("codigo").ToString
        FrmNatureza_Itbi.TxtDescricao.Text = dr.Item("descricao").ToString
        FrmNatureza_Itbi.TxtObservacao.Text = dr.Item("observacao").ToString
        ds.Dispose() : da.Dispose()
    End Sub

    Public Sub limpar()
        FrmNatureza_Itbi.TxtCodigo.Text = ""
        FrmNatureza_Itbi.TxtDescricao.Text = ""
        FrmNatureza_Itbi.TxtObservacao.Text = ""
    End Sub

    ''' <summary>
    ''' An empty parametro lists every row by code. Otherwise parametro1 is converted to Boolean:
    ''' True searches for the exact code, and False matches descriptions containing parametro
    ''' anywhere, ordered by description.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim Sql As String
            If parametro = "" Then
                Sql = "SELECT * FROM tb_natureza_itbi ORDER BY codigo"
            Else
                If parametro1 Then
                    Sql = "SELECT * FROM tb_natureza_itbi WHERE codigo = @codigo ORDER BY codigo"
                Else
                    Sql = "SELECT * FROM tb_natureza_itbi WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim cm As New SqlClient.SqlCommand(Sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    If parametro1 = True Then
                        ' parametro is converted to an integer for the parameter. Non-numeric text
                        ' fails and is reported by the message box below.
                        cm.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        cm.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlClient.SqlDataAdapter(cm)
                ' With constraints off, Fill does not enforce constraints on the loaded rows.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch dbEX As OleDb.OleDbException
                Throw New Exception("Erro BD : " & dbEX.Message)
            Catch ex As Exception
                ' After the message box, the code goes on to bind ds, which may still have no
                ' tables. The outer Catch then absorbs the failure from Tables(0).
                MsgBox(ex.Message)
            Finally
                conn.Close() : cm.Dispose()
            End Try
            grid.DataSource = ds
            ' DataMember is set to the name of the table Fill created, so the grid shows that
            ' table.
            grid.DataMember = ds.Tables(0).ToString
            'ajustando propriedades das colunas
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 350
            grid.Columns(2).Width = 100
        Catch ex As Exception
        End Try
    End Sub
End Class
