''' <summary>
''' Form for editing one ITBI transaction type at a time; the edit fields live in Frame and the
''' search grid lives in PainelConsulta, which is hidden until the search button opens it.
''' </summary>
Public Class FrmNatureza_Itbi
    ''' <summary>
    ''' Every handler goes through objNatureza_Itbi to clear, suggest a code, load, save, delete and
    ''' step through records.
    ''' </summary>
    Protected objNatureza_Itbi As New dbNatureza_Itbi
    ''' <summary>
    ''' Holds "N" while a new record is being entered, "A" while an existing one is being changed,
    ''' and "" after a cancel; only "N" triggers the duplicate-code check on save.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        ' The fields are cleared before codigoautomatico fills TxtCodigo, so the suggested code is
        ' not wiped by the clear.
        objNatureza_Itbi.limpar()
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Text = objNatureza_Itbi.codigoautomatico()
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' Code and description are required, but the observation may be empty; both checks run
            ' before any call to objNatureza_Itbi, so an incomplete record never reaches Gravar.
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", vbCritical)
                TxtCodigo.Focus()
                Exit Sub
            End If
            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", vbCritical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            With objNatureza_Itbi
                ' Only a new record is checked for a duplicate key; in "A" mode the code belongs
                ' to the record being edited, so the save goes straight to Gravar.
                If Status = "N" Then
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                .Gravar(TxtCodigo.Text, TxtDescricao.Text, TxtObservacao.Text)

                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                ' The toolbar returns to idle and the fields are cleared only after a successful
                ' Gravar; if an exception is raised, the form stays in edit mode so the user can
                ' correct the data and retry.
                Call CadSis.BotaoInicio(ToolBotoes, Frame)
                objNatureza_Itbi.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded; otherwise Val
            ' turns the first cell into the number passed to Carregar.
            Dim index As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If index > -1 Then objNatureza_Itbi.Carregar(Val(DtGrid.Rows(index).Cells(0).Value))
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objNatureza_Itbi.DeletaRegistro(TxtCodigo.Text)
                objNatureza_Itbi.limpar()
            End If
            ' The toolbar is reset whether the user confirms the deletion or declines it.
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        If MsgBox("Deseja realmente cancelar?", vbYesNo, "Cancelar") = vbYes Then
            Status = ""
            objNatureza_Itbi.limpar()
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Runs on BtPrimeiro clicks.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objNatureza_Itbi.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objNatureza_Itbi.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Previous and next step from the code currently shown, so with an empty TxtCodigo there is no
    ''' reference point and nothing happens.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objNatureza_Itbi.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objNatureza_Itbi.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then

            ' The columns are cleared on each opening so AlimentaGrid builds the grid afresh, and
            ' the panel is moved up to Top 28, where it covers the edit frame.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 28
            PainelConsulta.Left = 1
            Call CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid to search by code when True or by name when False.
        objNatureza_Itbi.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub


    Private Sub DtGrid_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick

    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' A key for which SoNumeros returns 0 is marked handled, so the character never reaches
        ' the box.
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' A double click loads the selected row, returns the toolbar to idle and hides the search
    ''' panel.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Call Carregar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmNatureza_Itbi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objNatureza_Itbi.limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Typing "12" selects the code option and typing "Compra" selects the name option;
        ' clearing the box leaves the last choice as it was.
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
                ' Pressing Enter runs the same search as the Consultar button.
                Call Me.Button1.PerformClick()
        End Select
    End Sub
End Class
