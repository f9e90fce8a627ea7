''' <summary>
''' Runs a data-entry form over a dbMensagens object: toolbar buttons call its methods to clear,
''' number, save, delete, move through and load messages. CadSis decides which toolbar buttons and
''' Frame fields are usable for the idle, editing and search states. Status records whether the
''' pending save is a new record or a change to an existing one. The search panel fills DtGrid
''' through AlimentaGrid, and a double-click on the grid loads the chosen row through Carregar.
''' </summary>
Public Class FrmMensagens
    Protected objMensagens As New dbMensagens
    ''' <summary>
    ''' Holds "N" after Novo, "A" after Alterar and "" after Cancela; only BtSalvar_Click reads it,
    ''' and saving does not reset it.
    ''' </summary>
    Private Status As String = ""
    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        'limpar dados
        objMensagens.limpar()
        'Prepara botoes
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' The proposed code can still be edited; duplicates are only caught at save time.
        TxtCodigo.Text = objMensagens.codigoautomatico()
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Try

            With objMensagens
                ' Only new records get the duplicate check, so an edit can rewrite an existing
                ' code. An empty or non-numeric code makes CInt throw, and the Catch below reports
                ' it as a save error.
                If Status = "N" Then
                    'verifica duplicidade
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                'Verifica Obrigatórios 
                If TxtDescricao.Text = "" Then
                    MsgBox("Informe a descrição da Mensagem!", vbCritical)
                    Exit Sub
                End If
                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text)
                MsgBox("Mensagem Padrão salva com sucesso!", MsgBoxStyle.Information)
                'Prepara Inicio
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objMensagens.limpar()
                TxtCodigo.Focus()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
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
            ' Returns -1 when no row is selected, so nothing is loaded.
            Dim Selected As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If Selected > -1 Then
                ' Column 0 holds the code; Val turns "12" into 12 and non-numeric text into 0.
                objMensagens.Carregar(CInt(Val(DtGrid.Rows(Selected).Cells(0).Value)))


            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = vbYes Then
            objMensagens.DeletaRegistro(CInt(TxtCodigo.Text))
            objMensagens.limpar()
        End If
        ' Runs whether or not the deletion was confirmed, so the toolbar always returns to its
        ' start state.
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objMensagens.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This runs for BtPrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objMensagens.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objMensagens.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        ' Skipping an empty code avoids CInt("") throwing.
        If TxtCodigo.Text <> "" Then
            objMensagens.MoveAnterior(CInt(TxtCodigo.Text))
        End If

    End Sub
    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objMensagens.MoveProximo(CInt(TxtCodigo.Text))
        End If
    End Sub
    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clearing the columns lets the next query rebuild them. The panel is designed at Top
            ' 160, below the 158-pixel client area, so moving it to Top 30 brings it over the
            ' Frame (Top 36).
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
        ' The Boolean becomes the string "True" for search by code or "False" for search by text.
        objMensagens.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub DtGrid_CellContentDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick

    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim Tecla As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a key it rejects; marking the event handled drops that
        ' character.
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected row, restores the start toolbar and hides the search panel.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmMensagens_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objMensagens.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' Picks the search mode from the text: "123" selects Código, "abc" selects Nome; empty
            ' text leaves the choice alone.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Enter runs the same search as the Consultar button.
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

End Class
