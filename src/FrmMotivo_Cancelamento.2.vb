' Drives a maintenance form for cancellation-reason records. Storage, navigation and grid filling
' are delegated to a shared dbMotivo_Cancelamento object, while the form validates input and
' switches toolbar state through CadSis. The Status field carries the edit mode between handlers:
' New sets it to "N", Alter sets it to "A", Cancel clears it, and Save reads it to decide whether
' to check for a duplicate key. Pesquisar opens the search panel, Button1 or Enter in TxtParam
' fills it, and double-clicking a row loads that record and closes the panel.
Imports MySql.Data.MySqlClient
Public Class FrmMotivo_Cancelamento

    ''' <summary>
    ''' One data object is shared by every handler, and all reads, writes and moves go through it.
    ''' </summary>
    Protected objMotivo_Cancelamento As New dbMotivo_Cancelamento
    ''' <summary>
    ''' Edit mode is "N" for a new record, "A" for alteration and empty when idle. Only "N" makes
    ''' BtSalvar_Click check for a duplicate key.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objMotivo_Cancelamento.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' After clearing, the code box receives the value from codigoautomatico, so the user
        ' starts from a proposed code and can still edit it.
        TxtCodigo.Text = objMotivo_Cancelamento.codigoautomatico
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click

        Try
            ' Code is checked before description, so with both empty only the code message appears
            ' and focus goes to TxtCodigo. The observation may be empty.
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            ElseIf TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            Else
                With objMotivo_Cancelamento
                    ' VerificaChave is consulted only for new records. A count above zero stops
                    ' the save before Gravar runs.
                    If Status = "N" Then 'Novo Registro, verificar duplicação
                        If .VerificaChave(TxtCodigo.Text) > 0 Then
                            MsgBox("Registro Duplicado!")
                            Exit Sub
                        End If
                    End If
                    .Gravar(TxtCodigo.Text, TxtDescricao.Text, TxtObservacao.Text)
                    MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                    CadSis.BotaoInicio(ToolBotoes, Frame)
                    objMotivo_Cancelamento.limpar()
                End With
            End If

        Catch ex As Exception
            ' Any exception from the checks or from Gravar ends here and shows its message.
            ' BotaoInicio is not called, so the toolbar stays as it was.
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and in that case nothing is loaded.
            Dim row As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If row > -1 Then
                ' The first cell's value goes through Val before being passed on, so "15" becomes
                ' 15.
                objMotivo_Cancelamento.Carregar(Val(DtGrid.Rows(row).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objMotivo_Cancelamento.DeletaRegistro(TxtCodigo.Text)
                objMotivo_Cancelamento.limpar()
            End If
            ' The toolbar returns to its initial state whether or not the deletion was confirmed.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objMotivo_Cancelamento.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' The Handles clause ties this to BtPrimeiro, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objMotivo_Cancelamento.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objMotivo_Cancelamento.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        ' The move is relative to the code on screen, so nothing happens while the code box is
        ' empty.
        If TxtCodigo.Text <> "" Then objMotivo_Cancelamento.MoveAnterior(TxtCodigo.Text)
    End Sub

    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then objMotivo_Cancelamento.MoveProximo(TxtCodigo.Text)
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns are removed each time the panel opens, so the grid shows nothing until the
            ' next search fills it.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 25
            PainelConsulta.Left = 1
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            ' A second click closes the panel and restores the initial toolbar.
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid whether to search by code or by description.
        ' TxtParam_TextChanged keeps this in step with the typed text.
        objMotivo_Cancelamento.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim iKeyAscii As Int16
        iKeyAscii = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key. Setting Handled then drops that character, so
        ' the code box keeps only accepted keys.
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmMotivo_Cancelamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objMotivo_Cancelamento.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' Text such as "abc" selects description search and "42" selects code search. Clearing
            ' the box keeps the previous choice.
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
                ' Pressing Enter runs the same search as the button.
                Button1.PerformClick()
        End Select
    End Sub

End Class
