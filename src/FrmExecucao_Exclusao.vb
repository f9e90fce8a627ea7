''' <summary>
''' Cancels a contiguous range of enforcement certificates for one year, handing all data access to
''' the dbExecucao_Exclusao instance in objExecucao_Exclusao. Typing a certificate number and
''' leaving the box looks up its taxpayer code, and filling that code in turn looks up the
''' taxpayer's name, so the read-only boxes show whether each end of the range exists. Saving checks
''' those boxes, asks for confirmation, records the cancellation and then updates the related debts,
''' in that order. Toolbar buttons move through stored records, and a search panel lists records by
''' year in a grid; double-clicking a row loads it back.
''' </summary>
Public Class FrmExecucao_Exclusao
    ''' <summary>
    ''' Single data-access instance used for every lookup, save, navigation and grid fill on this
    ''' form.
    ''' </summary>
    Protected objExecucao_Exclusao As New dbExecucao_Exclusao
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objExecucao_Exclusao.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Defaults the year to the current calendar year; the user can still overwrite it with
        ' digits.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            If TxtExercicio.Text = "" Then
                MsgBox("Exercício Obrigatório!")
                Exit Sub
            End If
            ' The taxpayer boxes are filled only by the LostFocus lookups, so an empty one here
            ' means the certificate was not found for that year, or its box never lost focus.
            If TxtCertidao_Inicial.Text = "" Or TxtContribuinte_Inicial.Text = "" Then
                MsgBox("N.º Certidão Inicial Inválida!")
                Exit Sub
            End If
            If TxtCertidao_Final.Text = "" Or TxtContribuinte_Final.Text = "" Then
                MsgBox("N.º Certidão Final Inválida!")
                Exit Sub
            End If
            If TxtMotivo.Text = "" Then
                MsgBox("Motivo Obrigatório!")
                Exit Sub
            End If
            ' Compares as integers, not text: with initial 9 and final 10, CInt gives 10 >= 9 and
            ' the range passes, whereas a string comparison would rank "10" below "9". The boxes
            ' allow 10 digits, so a value above 2147483647 makes CInt throw and ends in the Catch
            ' below.
            If CInt(TxtCertidao_Final.Text) < CInt(TxtCertidao_Inicial.Text) Then
                MsgBox("Número da Certidão Final Obrigatória ser maior ou igual a Certidão Inicial!")
                Exit Sub
            End If
            ' DefaultButton2 makes No the default, so pressing Enter on the dialog cancels.
            If MsgBox("Confirma Exclusão?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub

            With objExecucao_Exclusao
                ' Recording the cancellation runs before the debts are updated; if the second call
                ' throws, the Catch reports the error after Gravar has already completed.
                .Gravar(TxtExercicio.Text, TxtCertidao_Inicial.Text, TxtCertidao_Final.Text, TxtMotivo.Text, TxtContribuinte_Inicial.Text, TxtContribuinte_Final.Text)
                ' The same year is passed for both ends of the range, so a range cannot span
                ' years.
                .AtualizaExecucaoDebitos(TxtExercicio.Text, TxtCertidao_Inicial.Text, TxtExercicio.Text, TxtCertidao_Final.Text)
                BotaoInicio(ToolBotoes, Frame)
            End With
            MsgBox("Final da Operação!")
        Catch ex As Exception
            MsgBox("Erro na Gravação!" + Chr(13) + Chr(10) + ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If

    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and the check below then does
            ' nothing.
            Dim i As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' The first grid column is taken as the record key; Val yields 0 for text that is
                ' not numeric.
                objExecucao_Exclusao.Carregar(Val(DtGrid.Rows(i).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objExecucao_Exclusao.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Bound to BtPrimeiro, so the first-record move runs for that button.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objExecucao_Exclusao.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Bound to BtUltimo and calls MoveUltimo.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objExecucao_Exclusao.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Bound to BtAnterior; stepping back needs a loaded record, and the hidden TxtId holds the key
    ''' it moves from.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objExecucao_Exclusao.moveanterior(TxtId.Text)
        End If
    End Sub

    ''' <summary>
    ''' Bound to BtProximo and steps forward from the key in TxtId under the same guard.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objExecucao_Exclusao.moveproximo(TxtId.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' The same button opens and closes the search panel, restoring the normal toolbar state
        ' when it closes.
        If PainelConsulta.Visible = False Then
            ' Columns are cleared so a grid from an earlier search does not show before Consultar
            ' is pressed.
            DtGrid.Columns.Clear()
            ' Moves the panel from its design-time position so it covers the entry frame at the
            ' top of the form.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now)
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        ' KeyPress filtering and MaxLength 4 keep this text to at most four digits, so CInt cannot
        ' overflow here.
        objExecucao_Exclusao.AlimentaGrid(DtGrid, CInt(TxtConsExerc.Text))
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' Closes the panel after loading and returns the toolbar to its idle state.
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmExecucao_Exclusao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objExecucao_Exclusao.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a key that is to be rejected; marking it handled drops the character
    ''' before it reaches the box.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Codigo As Int16
        Codigo = Asc(e.KeyChar)
        Codigo = SoNumeros(Codigo)
        If Codigo = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Editing the year empties the taxpayer boxes, so Save cannot pass with a taxpayer looked up
    ''' for another year.
    ''' </summary>
    Private Sub TxtExercicio_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtExercicio.TextChanged
        If TxtExercicio.Focused Then
            TxtContribuinte_Inicial.Text = ""
            TxtContribuinteIni.Text = ""
            TxtContribuinte_Final.Text = ""
            TxtContribuinteFinal.Text = ""
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim Codigo As Int16
        Codigo = Asc(e.KeyChar)
        Codigo = SoNumeros(Codigo)
        If Codigo = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select e.KeyCode
            Case Windows.Forms.Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtCertidao_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCertidao_Inicial.KeyPress
        Dim Codigo As Int16
        Codigo = Asc(e.KeyChar)
        Codigo = SoNumeros(Codigo)
        If Codigo = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box resolves the certificate to a taxpayer code; writing that code triggers
    ''' TxtContribuinte_Inicial_TextChanged, which fills in the name.
    ''' </summary>
    Private Sub TxtCertidao_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCertidao_Inicial.LostFocus
        If TxtExercicio.Text <> "" And TxtCertidao_Inicial.Text <> "" Then
            Dim TextoCampo As String = ""
            Dim Certidao As Integer
            If Integer.TryParse(TxtCertidao_Inicial.Text, Certidao) Then
                TextoCampo = objExecucao_Exclusao.BuscaContribuinteExecucao(TxtExercicio.Text, Certidao)
            End If
            If TextoCampo <> "" Then
                TxtContribuinte_Inicial.Text = TextoCampo
            Else
                ' Both boxes are cleared explicitly because the TextChanged handler fetches a name
                ' only for non-empty text and would leave a stale name behind.
                TxtContribuinte_Inicial.Text = ""
                TxtContribuinteIni.Text = ""
            End If

        End If
    End Sub

    ''' <summary>
    ''' Emptying the certificate also empties its taxpayer boxes, so Save cannot pass with a
    ''' taxpayer left from an earlier number.
    ''' </summary>
    Private Sub TxtCertidao_Inicial_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCertidao_Inicial.TextChanged
        If TxtCertidao_Inicial.Text = "" Then
            TxtContribuinte_Inicial.Text = ""
            TxtContribuinteIni.Text = ""
        End If

    End Sub

    Private Sub TxtCertidao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCertidao_Final.KeyPress
        Dim Codigo As Int16
        Codigo = Asc(e.KeyChar)
        Codigo = SoNumeros(Codigo)
        If Codigo = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Does the same lookup as for the initial certificate, for the end of the range.
    ''' </summary>
    Private Sub TxtCertidao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCertidao_Final.LostFocus
        If TxtExercicio.Text <> "" And TxtCertidao_Final.Text <> "" Then
            Dim TextoCampo As String = ""
            Dim Certidao As Integer
            If Integer.TryParse(TxtCertidao_Final.Text, Certidao) Then
                TextoCampo = objExecucao_Exclusao.BuscaContribuinteExecucao(TxtExercicio.Text, Certidao)
            End If
            If TextoCampo <> "" Then
                TxtContribuinte_Final.Text = TextoCampo
            Else
                TxtContribuinte_Final.Text = ""
                TxtContribuinteFinal.Text = ""
            End If

        End If
    End Sub

    Private Sub TxtCertidao_Final_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCertidao_Final.TextChanged
        If TxtCertidao_Final.Text = "" Then
            TxtContribuinte_Final.Text = ""
            TxtContribuinteFinal.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Runs whenever the code changes, including when the lookup above writes it, and fetches the
    ''' taxpayer's name for display.
    ''' </summary>
    Private Sub TxtContribuinte_Inicial_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtContribuinte_Inicial.TextChanged
        If TxtContribuinte_Inicial.Text <> "" Then
            TxtContribuinteIni.Text = objExecucao_Exclusao.BuscaNomeContribuinte(TxtContribuinte_Inicial.Text)
        End If

    End Sub

    Private Sub TxtContribuinte_Final_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtContribuinte_Final.TextChanged
        If TxtContribuinte_Final.Text <> "" Then
            TxtContribuinteFinal.Text = objExecucao_Exclusao.BuscaNomeContribuinte(TxtContribuinte_Final.Text)
        End If

    End Sub
End Class
