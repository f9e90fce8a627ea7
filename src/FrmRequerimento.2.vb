''' <summary>
''' A data-entry form that takes a taxpayer code and a property registration number, validates them
''' through the shared objRequerimento, saves a request and prints it. Typing is limited to accepted
''' keys, and leaving either box runs a lookup. The taxpayer text box and combo box keep each other
''' in sync. Saving stores the returned ID in TxtID, which printing needs.
''' </summary>
Public Class FrmRequerimento

    ''' <summary>
    ''' Single instance shared by every handler, so lookups, clearing and saving all act on the same
    ''' request.
    ''' </summary>
    Protected objRequerimento As New dbRequerimento

    Private Sub FrmRequerimento_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        BotaoInicio(ToolBotoes, Frame)

        objRequerimento.AlimentaContribuinte()

        ' If a registration number is already filled in at load, the form skips clearing and opens
        ' ready for editing.
        If TxtCadastro.Text = "" Then
            objRequerimento.Limpar()
        Else
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If

    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' A zero from SoNumeros marks the key as rejected, so Handled = True discards it.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus

        If TxtContribuinte.Text <> "" Then
            Dim rivlocal As String = ""

            rivlocal = objRequerimento.BuscaContribuinte(CDbl(TxtContribuinte.Text))

            ' An empty return from BuscaContribuinte means the taxpayer exists; any other text is
            ' treated as not found.
            If rivlocal = "" Then
                ' Setting SelectedValue raises SelectedIndexChanged, which writes the value back
                ' into this text box.
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If


        End If

    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' -1 clears the combo selection whenever the code is erased.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCadastro.LostFocus

        If TxtCadastro.Text <> "" Then
            ' The lookup uses the current fiscal year, WkExercicio, with the number typed; an
            ' empty box clears the form instead.
            objRequerimento.BuscaDadosIptu(WkExercicio, CDbl(TxtCadastro.Text))
        Else
            objRequerimento.Limpar()
        End If


    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Any exception from reading or converting SelectedValue is swallowed, leaving the
            ' text unchanged.
            TxtContribuinte.Text = CStr(CmbContribuinte.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs)

        objRequerimento.Limpar()
        TxtCadastro.Focus()

    End Sub

    Private Sub BtNovo_Click_1(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click

        BotaoNovoAlterar(ToolBotoes, Frame)

        objRequerimento.Limpar()

        TxtCadastro.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As System.EventArgs) Handles BtSalvar.Click

        Dim wretorno As String = ""
        If TxtContribuinte.Text = "" Or TxtCadastro.Text = "" Then
            Call MsgBox("Informe o contribuinte e o cadastro!")
            Exit Sub
        End If
        ' Gravar returns either the new request ID or the literal "Erro", so the check below can
        ' tell them apart.
        wretorno = objRequerimento.Gravar("REQISENTOIPTU", CDbl(TxtContribuinte.Text), CDbl(TxtCadastro.Text), TxtProtocolo.Text)

        ' For example, a return of "57" puts 57 in TxtID, which later enables printing.
        If wretorno <> "Erro" Then
            TxtID.Text = wretorno
            BotaoInicio(ToolBotoes, Frame)
        Else
            Call MsgBox("Erro na gravação do requerimento!")
            Exit Sub
        End If
    End Sub


    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        objRequerimento.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtImprimir_Click(sender As System.Object, e As System.EventArgs) Handles BtImprimir.Click
        ' Nothing prints until a saved request ID is present.
        If TxtID.Text <> "" Then
            Dim rptArrecadacao As New Stimulsoft.Report.StiReport
            rptArrecadacao.Load(wk_caminho_rel & "\rel_requerimento_isencao_iptu.mrt")
            ' The report's own connections are replaced with "fonte_dados" built from rel_caminho.
            rptArrecadacao.Dictionary.Databases.Clear()
            rptArrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            ' The fiscal year and the request ID are passed as report variables to select the
            ' record.
            rptArrecadacao("wexercicio") = WkExercicio
            rptArrecadacao("wid") = TxtID.Text
            rptArrecadacao.Compile()
            rptArrecadacao.Show()
        End If
    End Sub
End Class
