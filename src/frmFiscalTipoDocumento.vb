''' <summary>
''' Runs the edit cycle for fiscal document type records on top of a dbFiscalTipoDocumento object,
''' which loads, clears, navigates, checks keys, saves and deletes, while this form tracks the mode
''' and the prior key. Each action sets Status and CodigoAntigo, then calls CadSis to switch
''' ToolBotoes and Frame between idle, editing and search states. BtAlterar must record CodigoAntigo
''' before the code is edited, because Gravar receives it. The search panel toggles open, fills
''' DtGrid through AlimentaGrid, and a double-click loads the chosen row.
''' </summary>
Public Class FrmFiscalTipoDocumento
    Protected objFiscalTipoDocumento As New dbFiscalTipoDocumento
    ''' <summary>
    ''' Edit mode: "N" after BtNovo, "A" after BtAlterar, "" after BtCancela; BtSalvar reads it to
    ''' decide on the duplicate-key check.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' Code held when BtAlterar was pressed; it stays "" for a new record and is passed to Gravar
    ''' as its third argument.
    ''' </summary>
    Dim CodigoAntigo As String = ""

    Private Sub FrmFiscalTipoDocumento_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        objFiscalTipoDocumento.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub
 
    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"

        objFiscalTipoDocumento.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

        TxtCodigo.Text = objFiscalTipoDocumento.codigoautomatico()

        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Try
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If

            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            Dim Cadastro As dbFiscalTipoDocumento = objFiscalTipoDocumento

            ' Checks the key only for a new record or for an edit whose code changed. Example:
            ' editing "5" to "7" sets CodigoAntigo to "5", so VerificaChave("7") runs; keeping "5"
            ' skips the check.
            If Status = "N" Or (CodigoAntigo <> "" And CodigoAntigo <> TxtCodigo.Text) Then
                If Cadastro.VerificaChave(TxtCodigo.Text) > 0 Then
                    MsgBox("Código já Cadastrado!!")
                    Exit Sub
                End If
            End If

            ' Any exception from here on goes to the Catch, which exits before BotaoInicio, so the
            ' toolbar stays in edit mode.
            Cadastro.Gravar(TxtCodigo.Text, TxtDescricao.Text, CodigoAntigo)

            CadSis.BotaoInicio(ToolBotoes, Frame)

            objFiscalTipoDocumento.Limpar()
            CodigoAntigo = ""
            Cadastro = Nothing

        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If

        Status = "A"
        CodigoAntigo = TxtCodigo.Text
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim v_linha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If v_linha > -1 Then
                ' The selected row's first cell is passed to Carregar as the key.
                objFiscalTipoDocumento.Carregar(DtGrid.Rows(v_linha).Cells(0).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Suporte Exemplar")
            Exit Sub
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If

        ' Declining keeps the record, but the toolbar is still reset to idle below.
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            objFiscalTipoDocumento.DeletaRegistro(TxtCodigo.Text)

            objFiscalTipoDocumento.Limpar()
        End If

        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        CodigoAntigo = ""

        objFiscalTipoDocumento.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Handles BtPrimeiro's click and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objFiscalTipoDocumento.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Handles BtUltimo's click and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objFiscalTipoDocumento.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Handles BtAnterior's click; does nothing when no code is shown.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objFiscalTipoDocumento.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objFiscalTipoDocumento.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        ' Opening clears old grid columns and moves the panel from its designer spot at (635, 23)
        ' to (3, 30), over Frame.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)

            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        objFiscalTipoDocumento.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' Picks the search mode from the text: "123" checks OptCodigo, "abc" checks
            ' OptDescricao; clearing the box keeps the last choice.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as the Consultar button.
                Button1.PerformClick()
        End Select
    End Sub

End Class
