''' <summary>
''' Maintains records made of a numeric code, a description, a notes field and a selected system
''' value. Storage, clearing, navigation and grid loading go to the objTipoIsencao helper, while
''' CadSis switches the toolbar and frame between the idle, editing and search states. The Status
''' field records whether the current edit began with Novo ("N") or Alterar ("A"), and only "N"
''' triggers the duplicate-key check on save. A search panel fills DtGrid from TxtParam, and
''' double-clicking a row loads that record through Carregar and returns the form to the idle state.
''' </summary>
Public Class FrmTipoIsencao
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' OBJETOS                                                       '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Protected objTipoIsencao As New dbTipoIsencao
    Protected objSistema As New dbSistema
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' VARIÁVEIS                                                     '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' "N" tells BtSalvar to run the duplicate check. Fields are cleared first and the
        ' generated code is written afterward.
        Status = "N"
        objTipoIsencao.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Text = objTipoIsencao.codigoautomatico()
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            With objTipoIsencao
                If Status = "N" Then
                    ' A count above zero for the pair of code and selected system means the key
                    ' exists. This runs before the blank-field check, so an empty code still
                    ' reaches VerificaChave.
                    If .VerificaChave(TxtCodigo.Text, CmbSistema.SelectedValue) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' Or (not OrElse) evaluates all four tests, and any single blank field aborts the
                ' save.
                If TxtCodigo.Text = "" Or TxtDescricao.Text = "" Or TxtObservacao.Text = "" Or CmbSistema.Text = "" Then
                    MsgBox("Preencha todos os campos obrigatórios! *", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' An exception from VerificaChave or Gravar skips the success message and the
                ' clearing, and is shown by the Catch below.
                .Gravar(TxtCodigo.Text, TxtDescricao.Text, TxtObservacao.Text, CmbSistema.SelectedValue)
                MsgBox("Tipo de Isenção salvo com sucesso!", MsgBoxStyle.Information)
                objTipoIsencao.limpar()
                CadSis.BotaoInicio(ToolBotoes, Frame)
                TxtCodigo.Focus()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' Editing needs a record on screen, and a blank code means none is loaded.
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Public Sub Carregar()
        Try
            Dim row As Integer
            ' GetFirstRow returns -1 when no row is selected, in which case nothing is loaded.
            row = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If row > -1 Then
                ' Column 0 holds the code and column 3 the system value. Val then CInt turns text
                ' into a number without throwing: "12abc" becomes 12 and "abc" becomes 0.
                objTipoIsencao.Carregar(CInt(Val(DtGrid.Rows(row).Cells(0).Value)), CInt(Val(DtGrid.Rows(row).Cells(3).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norvale Sistemas")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If Not TxtCodigo.Text = "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The record is deleted by the code alone, and the fields are cleared only if the
                ' user confirms.
                objTipoIsencao.DeletaRegistro(TxtCodigo.Text)
                objTipoIsencao.limpar()
            End If
            ' The toolbar returns to idle whether the user answered Yes or No.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objTipoIsencao.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Wired to BtPrimeiro, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objTipoIsencao.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objTipoIsencao.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and next move relative to the current code, so they do nothing when no record
        ' is loaded.
        If Not TxtCodigo.Text = "" Then
            objTipoIsencao.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Not TxtCodigo.Text = "" Then
            objTipoIsencao.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' The columns are cleared each time the panel opens so that the next AlimentaGrid call
            ' starts empty. A second click hides the panel and restores the idle toolbar.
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid to search by code rather than by description.
        ' TxtParam_TextChanged sets that option automatically.
        objTipoIsencao.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A key that SoNumeros maps to 0 is marked Handled, so the character never reaches the
        ' box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmTipoIsencao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before limpar and before the idle toolbar setup when the form first opens.
        objTipoIsencao.AlimentaSistema()
        objTipoIsencao.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' Empty text leaves the current option unchanged. "15" selects the code option and "abc"
        ' selects description.
        If Not TxtParam.Text = "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
                Exit Sub
            Else
                OptCodigo.Checked = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub
End Class
