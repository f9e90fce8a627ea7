''' <summary>
''' A screen for maintaining cartório records that hands every load, clear, save, delete and
''' navigation step to one shared objCartorio instance, while the form itself only validates input
''' and switches toolbar states. The Status field links the handlers: BtNovo sets "N", BtAlterar
''' sets "A", and cancel resets it to "". BtSalvar runs its duplicate-code check only under "N". A
''' toggleable search panel fills DtGrid through AlimentaGrid, and double-clicking a row loads that
''' record back into the form.
''' </summary>
Public Class FrmCartorio
    Protected objCartorio As New dbCartorio
    ''' <summary>
    ''' Save and delete leave Status as it is; only confirming cancel clears it.
    ''' </summary>
    Dim Status As String = ""
    Public Sub Carregar()
        Try
            Dim i As Integer
            ' GetFirstRow returns -1 when no row is selected, so the guard below skips loading in
            ' that case.
            i = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' The first grid column's value is passed as the record key.
                objCartorio.Carregar(DtGrid.Rows(i).Cells(0).Value)
            End If
        Catch ex As Exception
            ' Any failure shows one fixed message, and the exception text is not displayed.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub CmbEndereco_TextChanged(sender As Object, e As EventArgs) Handles CmbEndereco.TextChanged
        ' Every text change, including each keystroke, re-filters the street list.
        objCartorio.FiltraCmbRua(CmbEndereco.Text)
    End Sub

    Private Sub FrmCartorio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lists are cleared and then filled with UF and logradouro entries before the toolbar
        ' enters its initial state.
        objCartorio.limpar()
        objCartorio.AlimentaUF()
        objCartorio.AlimentaLogradouro()

        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' "N" must be set here so that BtSalvar later rejects a code that already exists.
        Status = "N"
        objCartorio.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Focus()
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' An empty code means no record is loaded, so editing is refused.
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try

            With objCartorio
                ' Checks run in this order: code, then description, then duplicates for new
                ' records only. For example, with Status "A" and an existing code, VerificaChave
                ' is skipped and Gravar receives that code as it is.
                If TxtCodigo.Text = "" Then
                    MsgBox("Informe o código!", MsgBoxStyle.Critical)
                    TxtCodigo.Focus()
                    Exit Sub
                End If
                If TxtDescricao.Text = "" Then
                    MsgBox("Informe o cartório!", MsgBoxStyle.Critical)
                    TxtDescricao.Focus()
                    Exit Sub
                End If
                If Status = "N" Then
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Código ja Cadastrado!")
                        Exit Sub
                    End If
                End If
                ' City and UF are passed as the combos' SelectedValue, while the street is passed
                ' as its typed text.
                .Gravar(TxtCodigo.Text, TxtDescricao.Text, CmbEndereco.Text, TxtNumero.Text, TxtBairro.Text, TxtComplemento.Text, CmbCidade.SelectedValue, CmbUf.SelectedValue, TxtCep.Text, TxtTelefone.Text, TxtContato.Text, TxtCnpj.Text)

                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objCartorio.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The toolbar below returns to its initial state even when the user answers No.
                objCartorio.DeletaRegistro(TxtCodigo.Text)
                objCartorio.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Answering No leaves Status and every field untouched.
        If MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar") = MsgBoxResult.Yes Then
            Status = ""
            objCartorio.limpar()
            BotaoInicio(ToolBotoes, Frame)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Moving back is relative to the current code and needs a loaded record, while BtPrimeiro
        ' and BtUltimo do not.
        If TxtCodigo.Text <> "" Then
            objCartorio.moveanterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objCartorio.MoveUltimo()
    End Sub

    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            ' Any exception raised while refilling cities for the chosen UF is ignored.
            objCartorio.AlimentaCidade(CmbUf.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' The grid columns are cleared so that AlimentaGrid starts from an empty grid. A
            ' second click hides the panel again.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked chooses a search by code rather than by description.
        objCartorio.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' The record is loaded first, and then the panel is hidden and the toolbar reset.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objCartorio.MovePrimeiro()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objCartorio.moveproximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        ' Any key that SoNumeros maps to 0 is marked as handled, so it never reaches the text box.
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTelefone_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTelefone.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' "123" selects a code search and "abc" selects a description search. Empty text
            ' leaves the current option unchanged.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub
End Class
