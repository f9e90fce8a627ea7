''' <summary>
''' The form checks the direct-debit header fields and passes every read, write, delete, move and
''' search to the shared objConfiguracao_DebitoAuto instance; it reads no values back from that
''' object itself. Status marks whether the record is new ("N") or being edited ("A"), and only "N"
''' triggers the duplicate-key check on save. The bank combo drives the disabled bank-code box
''' through SelectedValue, so the bank list is filled first at load. A search panel over the grid
''' lets a row be picked and loaded by double-click.
''' </summary>
Public Class FrmConfiguracao_DebitoAuto
    Protected objConfiguracao_DebitoAuto As New dbConfiguracao_DebitoAuto
    ''' <summary>
    ''' "" when idle, "N" after the new button and "A" after the edit button; the cancel button
    ''' resets it to "".
    ''' </summary>
    Dim Status As String = ""


    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Status is set before the fields are reset, so a later save treats the record as an
        ' insert.
        Status = "N"
        objConfiguracao_DebitoAuto.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo_Convenio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        Try
            ' The checks run in a fixed order, and the first failure shows its message and returns
            ' without calling Gravar. Length is counted in characters, so "001" passes but "1"
            ' fails; the layout version likewise needs two characters, such as "05".
            If Len(TxtCodigo_Banco.Text) <> 3 Then
                MsgBox("Código do Banco Inválido!")
                Return
            End If
            If Len(TxtVersao_Layout.Text) <> 2 Then
                MsgBox("Versão do Layout Inválida!")
                Return
            End If
            If TxtNome_Empresa.Text = "" Then
                MsgBox("Nome da Empresa Obrigatório!")
                Return
            End If
            If TxtCodigo_Convenio.Text = "" Then
                MsgBox("Código do Convênio Obrigatório!")
                Return
            End If

            If CmbNome_Banco.Text = "" Then
                MsgBox("Favor Selecionar um banco!")
                Return
            End If
            With objConfiguracao_DebitoAuto

                ' Only new records are checked, and any nonzero count from VerificaChave for the
                ' agreement code blocks the save; edits skip this check.
                If Status = "N" Then
                    If .VerificaChave(TxtCodigo_Convenio.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Return
                    End If
                End If
                ' All values are passed as the raw text of the controls, including the sequence
                ' number and layout version.
                .Gravar(TxtCodigo_Convenio.Text, TxtNome_Empresa.Text, TxtCodigo_Banco.Text, CmbNome_Banco.Text, TxtSequencial.Text, TxtVersao_Layout.Text)
                BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            ' Any exception from the checks or from Gravar lands here, and BotaoInicio is then
            ' skipped; conn, left open by a failed write, is closed.
            conn.Close()
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' An empty agreement code is taken to mean that no record is loaded.
        If TxtCodigo_Convenio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub
    Public Sub Carregar()
        Try
            Dim linha As Integer
            ' GetFirstRow returns -1 when no row is selected; otherwise the second column's value
            ' is passed to Carregar.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                objConfiguracao_DebitoAuto.Carregar(DtGrid.Rows(linha).Cells(1).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo_Convenio.Text <> "" Then
            ' Fields are cleared only on Yes, but the toolbar is reset after either answer.
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objConfiguracao_DebitoAuto.DeletaRegistro(TxtCodigo_Convenio.Text)
                objConfiguracao_DebitoAuto.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
            Return
        End If
        MsgBox("Registro Não Encontrado para Exclusão!")
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objConfiguracao_DebitoAuto.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This handler is wired to BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objConfiguracao_DebitoAuto.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Wired to BtUltimo, so it moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objConfiguracao_DebitoAuto.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Wired to BtAnterior; the move is relative to the current agreement code and is skipped when
    ''' none is loaded.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCodigo_Convenio.Text <> "" Then
            objConfiguracao_DebitoAuto.MoveAnterior(TxtCodigo_Convenio.Text)
        End If
    End Sub

    ''' <summary>
    ''' Wired to BtProximo, with the same guard as the previous-record move.
    ''' </summary>
    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo_Convenio.Text <> "" Then
            objConfiguracao_DebitoAuto.MoveProximo(TxtCodigo_Convenio.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Opening clears old grid columns and moves the panel from its designer position,
            ' outside the client area, to the top-left over Frame.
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
        ' OptCodigo.Checked selects a search by code rather than by name.
        objConfiguracao_DebitoAuto.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmConfiguracao_DebitoAuto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objConfiguracao_DebitoAuto.AlimentaBanco()
        objConfiguracao_DebitoAuto.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtSequencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSequencial.KeyPress
        ' SoNumeros returning 0 marks the key as rejected, and Handled drops it.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVersao_Layout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVersao_Layout.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbNome_Banco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbNome_Banco.SelectedIndexChanged
        Try
            ' Any error from assigning SelectedValue is swallowed, leaving the previous code in
            ' place.
            TxtCodigo_Banco.Text = CmbNome_Banco.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' The search mode is picked automatically: "123" selects code and "abc" selects name,
        ' while empty text leaves the choice as it was.
        If TxtParam.Text <> "" Then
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
                ' Enter runs the same query as the Consultar button.
                Button1.PerformClick()
        End Select

    End Sub
End Class
