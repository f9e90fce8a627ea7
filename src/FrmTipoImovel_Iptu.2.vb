''' <summary>
''' Drives a single-record maintenance form for property types. All data access goes through the
''' dbTipoImovel_Iptu object held in objTipoImovel_Iptu, while the handlers switch the toolbar state
''' through BotaoInicio, BotaoNovoAlterar and BotaoPesquisa. The Status field records the edit mode:
''' Novo sets it to "N" and Alterar to "A", Salvar reads it, and Cancela resets it to empty.
''' Navigation buttons and the search panel load records through the data object. The code in
''' TxtCodigo is the anchor for previous/next moves and the key for deletion.
''' </summary>
Public Class FrmTipoImovel_Iptu
    Protected objTipoImovel_Iptu As New dbTipoImovel_Iptu
    ''' <summary>
    ''' Holds "N" for a new record, "A" for alteration and "" when idle; only "N" triggers the
    ''' duplicate-key check in BtSalvar_Click.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objTipoImovel_Iptu.limpar()
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        ' Pre-fills the code with the value proposed by the data object; the user can still edit
        ' it, limited by TxtCodigo_KeyPress.
        TxtCodigo.Text = objTipoImovel_Iptu.codigoautomatico
        TxtCodigo.Focus()
    End Sub
    Private Sub BtSalvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Code and description are checked in that order, so an empty code is reported first
            ' and focus goes to the first missing field.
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
            With objTipoImovel_Iptu
                ' Only a new record is checked against existing keys; in alteration mode the code
                ' already exists, so Gravar is called without this check.
                If Status = "N" Then
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                .Gravar(TxtCodigo.Text, TxtDescricao.Text, TxtObservacao.Text)
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                ' The toolbar is reset only after Gravar succeeds; an exception jumps to the
                ' Catch, leaving the form in edit mode with Status unchanged.
                BotaoInicio(Me.ToolBotoes, Me.Frame)
                objTipoImovel_Iptu.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try

    End Sub
    Private Sub BtAlterar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
    End Sub
    Sub Carregar()
        Dim linha As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, which the check below skips; Val
            ' turns the first cell into a number, so a non-numeric cell yields 0.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                objTipoImovel_Iptu.Carregar(Val(DtGrid.Rows(linha).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub BtExcluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objTipoImovel_Iptu.DeletaRegistro(TxtCodigo.Text)
                objTipoImovel_Iptu.limpar()
            End If
            ' Runs whether or not the user confirmed, so answering No still returns the toolbar to
            ' its initial state.
            BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
    End Sub
    Private Sub BtCancela_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objTipoImovel_Iptu.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    ''' <summary>
    ''' This runs for BtPrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objTipoImovel_Iptu.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objTipoImovel_Iptu.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and next need the current code as their starting point, so they do nothing when
        ' no record is shown.
        If TxtCodigo.Text <> "" Then
            objTipoImovel_Iptu.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objTipoImovel_Iptu.MoveProximo(TxtCodigo.Text)
        End If
    End Sub
    Private Sub BtPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns are cleared each time the panel opens, so AlimentaGrid fills an empty grid
            ' on the next search.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 25
            PainelConsulta.Left = 1
            BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OptCodigo tells AlimentaGrid whether TxtParam holds a code or a description;
        ' TxtParam_TextChanged sets it automatically.
        objTipoImovel_Iptu.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub
    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim keycode As Short = Asc(e.KeyChar)
        ' A result of 0 marks the key as handled, which discards that character from the text box.
        keycode = ValidaTextBox.SoNumeros(keycode)
        If keycode = 0 Then e.Handled = True
    End Sub
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then closes the panel and resets the toolbar just as a second
        ' Pesquisar click would.
        Carregar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
        PainelConsulta.Visible = False
    End Sub
    Private Sub FrmTipoImovel_Iptu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objTipoImovel_Iptu.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' An empty box keeps the current option; otherwise "12" selects search by code and "casa"
        ' selects search by description, following IsNumeric.
        If TxtParam.Text = "" Then Exit Sub
        If IsNumeric(TxtParam.Text) = False Then
            OptDescricao.Checked = True
        Else
            OptCodigo.Checked = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the search as if Button1 were clicked.
                Button1.PerformClick()
        End Select
    End Sub
End Class
