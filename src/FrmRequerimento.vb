Imports MySql.Data.MySqlClient

''' <summary>
''' Every handler shares the single objRequerimento instance for lookups, clearing and saving, and
''' each path ends in a CadSis call on ToolBotoes and Frame.
''' </summary>
Public Class FrmRequerimento
    Protected objRequerimento As New dbRequerimento

    ''' <summary>
    ''' The contributor list is filled on every load, and if TxtCadastro already holds a value when
    ''' the form opens, the form goes straight to BotaoNovoAlterar instead of clearing.
    ''' </summary>
    Private Sub FrmRequerimento_Load(sender As Object, e As EventArgs) Handles Me.Load
        CadSis.BotaoInicio(ToolBotoes, Frame)
        objRequerimento.AlimentaContribuinte()
        If TxtCadastro.Text = "" Then
            objRequerimento.Limpar()
        Else
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' Keys that SoNumeros maps to 0 are discarded by setting Handled, so typing only accepts
        ' what SoNumeros lets through.
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        Dim nome As String
        ' An empty box skips the lookup, and the combo stays as TextChanged left it.
        If TxtContribuinte.Text = "" Then Exit Sub
        nome = objRequerimento.BuscaContribuinte(CDbl(TxtContribuinte.Text))
        If nome = "" Then
            CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
        Else
            ' Msg de contribuinte não existe e limpar o text
            MsgBox("Contribuinte não Cadastrado!")
            TxtContribuinte.Text = ""
            TxtContribuinte.Focus()
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Clearing the code also deselects the combo with -1, so the two controls never show
        ' different contributors.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text = "" Then
            objRequerimento.Limpar()
        Else
            objRequerimento.BuscaDadosIptu(WkExercicio, CDbl(TxtCadastro.Text))
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Selecting in the combo writes its value back into TxtContribuinte. Any exception from a
        ' missing or unconvertible SelectedValue is swallowed and the text is left as it was.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs)
        objRequerimento.Limpar()
        TxtCadastro.Focus()
    End Sub

    Private Sub BtNovo_Click_1(sender As Object, e As EventArgs) Handles BtNovo.Click
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        objRequerimento.Limpar()
        TxtCadastro.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Dim wresult As String = ""
        If TxtContribuinte.Text = "" Or TxtCadastro.Text = "" Then
            MsgBox("Informe o contribuinte e o cadastro!")
            Exit Sub
        End If
        ' Gravar returns the new record id, or the literal "Erro" on failure.
        wresult = objRequerimento.Gravar("REQISENTOIPTU", CDbl(TxtContribuinte.Text), CDbl(TxtCadastro.Text), TxtProtocolo.Text)
        If wresult <> "Erro" Then
            ' TxtID is hidden, and BtImprimir will only print once it holds an id.
            TxtID.Text = wresult
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Erro na gravação do requerimento!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        objRequerimento.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        ' Nothing is printed until a save has filled TxtID.
        If TxtID.Text <> "" Then
            Dim report As New Stimulsoft.Report.StiReport
            report.Load(wk_caminho_rel + "\rel_requerimento_isencao_iptu.mrt")
            ' The report's own connections are replaced by one named fonte_dados built from
            ' rel_caminho, so the template reads from that database.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            ' wexercicio and wid choose the record to print, and Compile must run before Show.
            report("wexercicio") = WkExercicio
            report("wid") = TxtID.Text
            report.Compile()
            report.Show()
        End If
    End Sub


End Class
