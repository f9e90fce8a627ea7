''' <summary>
''' Records the exclusion of a range of execution certificates within one fiscal year. The user
''' enters a year, a start and end certificate number and a reason. Leaving a certificate field
''' looks up its contributor code, and setting that code in turn looks up the contributor's name.
''' Saving checks the range, asks for confirmation, then calls Gravar and after it
''' AtualizaExecucaoDebitos. A search panel fills a grid by year, and double-clicking a row loads
''' that record; CadSis switches the toolbar between start, edit and search modes.
''' </summary>
Public Class FrmExecucao_Exclusao
    ''' <summary>
    ''' Every lookup, load, navigation and write in the form goes through this one instance.
    ''' </summary>
    Protected objExecucao_Exclusao As New dbExecucao_Exclusao
    ''' <summary>
    ''' Edit mode: "N" after BtNovo, "A" after BtAlterar, empty after BtCancela.
    ''' </summary>
    Dim Status As String = ""


    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click

        Status = "N"
        Me.objExecucao_Exclusao.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)


        ' The exercise field defaults to the current year, so a new entry starts with today's
        ' year.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click


        Try


            If (TxtExercicio.Text = "") Then
                MsgBox("Exercício Obrigatório!")
                Exit Sub
            Else
                ' A contributor code is only filled when the lookup on leaving the certificate
                ' field succeeds, so a certificate with no match is reported here as invalid.
                If TxtCertidao_Inicial.Text = "" Or TxtContribuinte_Inicial.Text = "" Then
                    MsgBox("N.º Certidão Inicial Inválida!")
                    Exit Sub
                ElseIf TxtCertidao_Final.Text = "" Or TxtContribuinte_Final.Text = "" Then
                    MsgBox("N.º Certidão Final Inválida!")
                    Exit Sub
                ElseIf TxtMotivo.Text = "" Then
                    MsgBox("Motivo Obrigatório!")
                    Exit Sub
                ElseIf CInt(TxtCertidao_Final.Text) < CInt(TxtCertidao_Inicial.Text) Then
                    MsgBox("Número da Certidão Final Obrigatória ser maior ou igual a Certidão Inicial!")
                    Exit Sub
                End If


                Dim Resposta As MsgBoxResult
                ' vbDefaultButton2 makes "No" the default, so pressing Enter does not confirm the
                ' exclusion.
                Resposta = MsgBox("Confirma Exclusão?", vbYesNo + vbDefaultButton2)
                If Resposta = vbNo Then
                    Exit Sub
                End If

                With objExecucao_Exclusao

                    ' Gravar stores the exclusion first, with the range, the reason and both
                    ' contributor codes converted to Double.
                    .Gravar(CInt(TxtExercicio.Text), CDbl(TxtCertidao_Inicial.Text), _
                           CDbl(TxtCertidao_Final.Text), TxtMotivo.Text, _
                           CDbl(TxtContribuinte_Inicial.Text), CDbl(TxtContribuinte_Final.Text))

                    ' The year is passed as both start and end year, e.g. (2024, 15, 2024, 20), so
                    ' the update covers certificates 15 to 20 of that year only. The toolbar
                    ' returns to start mode only if both calls succeed; if either throws, the form
                    ' stays in edit mode.
                    .AtualizaExecucaoDebitos(CDbl(TxtExercicio.Text), CDbl(TxtCertidao_Inicial.Text), CDbl(TxtExercicio.Text), CDbl(TxtCertidao_Final.Text))
                    CadSis.BotaoInicio(ToolBotoes, Frame)

                End With
                MsgBox("Final da Operação!")
            End If

        Catch ex As Exception

            ' Also catches CInt and CDbl conversion errors from the fields above, not only
            ' database errors.
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try


    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click

        ' An empty exercise field is taken to mean that no record is loaded.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub


    Public Sub Carregar()
        Try
            Dim lnIndex As Integer

            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            lnIndex = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If (lnIndex > -1) Then
                ' The first cell holds the record key. Val yields 0 for text that is not numeric.
                objExecucao_Exclusao.Carregar(Val(DtGrid.Rows(lnIndex).Cells(0).Value))
            End If
        Catch ex As Exception

            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub


    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        ' limpar clears the loaded record before the toolbar returns to start mode.
        Me.objExecucao_Exclusao.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        Me.objExecucao_Exclusao.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        Me.objExecucao_Exclusao.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            ' The current id is passed so the step is relative to the displayed record. The guard
            ' skips navigation when no record is shown.
            Me.objExecucao_Exclusao.moveanterior(TxtId.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            Me.objExecucao_Exclusao.moveproximo(TxtId.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Drops the previous result's columns each time the panel opens.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now)
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
        Else
            ' The KeyPress filter on TxtConsExerc keeps this field to digits before CInt converts
            ' it.
            Me.objExecucao_Exclusao.AlimentaGrid(DtGrid, CInt(TxtConsExerc.Text))
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then leaves search mode and hides the panel.
        Call Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmExecucao_Exclusao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.objExecucao_Exclusao.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)


    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim x As Short

        ' SoNumeros returns 0 for a key it rejects; setting Handled then discards the character.
        x = Microsoft.VisualBasic.Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)   'Apenas números
        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim x As Short

        x = Microsoft.VisualBasic.Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)   'Apenas números
        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)


        ' Enter acts like clicking the search button.
        Select Case (e.KeyCode)

            Case Keys.Enter
                Button1.PerformClick()

        End Select

    End Sub

    Private Sub TxtCertidao_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCertidao_Inicial.KeyPress
        Dim x As Short

        x = Microsoft.VisualBasic.Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)   'Apenas números
        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The lookup result goes into the disabled code field, which in turn fills the name. A
    ''' certificate number above 2147483647, which the 10-character field allows, is not found.
    ''' </summary>
    Private Sub TxtCertidao_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCertidao_Inicial.LostFocus

        ' A lookup needs both the year and the certificate. And evaluates both sides.
        If TxtExercicio.Text <> "" And TxtCertidao_Inicial.Text <> "" Then
            Dim Retorno As String = ""

            Dim Certidao As Integer
            ' TryParse avoids an exception on text beyond Integer range. On failure Retorno stays
            ' empty, so the fields are cleared below.
            If Integer.TryParse(TxtCertidao_Inicial.Text, Certidao) Then
                Retorno = objExecucao_Exclusao.BuscaContribuinteExecucao(CInt(TxtExercicio.Text), Certidao)
            End If
            If Retorno <> "" Then
                ' Setting the code raises its TextChanged event, which fetches the contributor
                ' name.
                TxtContribuinte_Inicial.Text = Retorno
            Else
                TxtContribuinte_Inicial.Text = ""
                ' The name is cleared here because the code's TextChanged handler does nothing
                ' when the code is empty.
                TxtContribuinteIni.Text = ""
            End If
        End If

    End Sub

    Private Sub TxtCertidao_Inicial_TextChanged(sender As Object, e As EventArgs) Handles TxtCertidao_Inicial.TextChanged
        ' Stops the code and name from still describing a certificate that was erased.
        If TxtCertidao_Inicial.Text = "" Then
            TxtContribuinte_Inicial.Text = ""
            TxtContribuinteIni.Text = ""
        End If
    End Sub


    Private Sub TxtCertidao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCertidao_Final.KeyPress
        Dim x As Short

        x = Microsoft.VisualBasic.Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)   'Apenas números
        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCertidao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCertidao_Final.LostFocus
        ' Same lookup as for the start certificate, writing to the end contributor fields.
        If TxtExercicio.Text <> "" And TxtCertidao_Final.Text <> "" Then
            Dim Retorno As String = ""

            Dim Certidao As Integer
            If Integer.TryParse(TxtCertidao_Final.Text, Certidao) Then
                Retorno = objExecucao_Exclusao.BuscaContribuinteExecucao(CInt(TxtExercicio.Text), Certidao)
            End If
            If Retorno <> "" Then
                TxtContribuinte_Final.Text = Retorno
            Else
                TxtContribuinte_Final.Text = ""
                TxtContribuinteFinal.Text = ""
            End If
        End If
    End Sub

    Private Sub TxtCertidao_Final_TextChanged(sender As Object, e As EventArgs) Handles TxtCertidao_Final.TextChanged
        If TxtCertidao_Final.Text = "" Then
            TxtContribuinte_Final.Text = ""
            TxtContribuinteFinal.Text = ""
        End If
    End Sub


    Private Sub TxtContribuinte_Inicial_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte_Inicial.TextChanged
        Dim Nome As String = ""

        If TxtContribuinte_Inicial.Text <> "" Then
            ' The code comes from the certificate lookup, and CInt converts it for the name query.
            ' It is skipped when the code was cleared.
            Nome = objExecucao_Exclusao.BuscaNomeContribuinte(CInt(TxtContribuinte_Inicial.Text))
            TxtContribuinteIni.Text = Nome
        End If
    End Sub

    Private Sub TxtContribuinte_Final_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte_Final.TextChanged
        Dim Nome As String = ""

        If TxtContribuinte_Final.Text <> "" Then
            ' Same name lookup as for the start contributor, filling the end name field.
            Nome = objExecucao_Exclusao.BuscaNomeContribuinte(CInt(TxtContribuinte_Final.Text))
            TxtContribuinteFinal.Text = Nome
        End If
    End Sub

End Class
