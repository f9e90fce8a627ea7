''' <summary>
''' Windows Forms screen that creates, edits, deletes and browses records keyed by an exercise year
''' and a code, each with a description and two decimal values. Every data operation goes through
''' the one objSetor_Iptu object, and CadSis switches the toolbar and frame between idle, editing
''' and search states. The Status field is set by New, Alter and Cancel, and Save checks for a
''' duplicate key only when it is "N". A search panel fills DtGrid through AlimentaGrid, and
''' double-clicking a row loads that record through Carregar. KeyPress handlers drop the keys that
''' ValidaTextBox.SoNumeros rejects.
''' </summary>
Public Class FrmSetor_Iptu
    ''' <summary>
    ''' Every handler uses this one data object, but the keys it is given come from the text boxes,
    ''' so navigation and deletion act on whatever those boxes currently show.
    ''' </summary>
    Protected objSetor_Iptu As New dbSetor_Iptu
    ''' <summary>
    ''' Holds "N" after New, "A" after Alter and "" after Cancel; Save reads it to decide whether to
    ''' check for a duplicate key.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objSetor_Iptu.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' Defaults the exercise to the current year, which Year(Now) returns as an integer and the
        ' assignment turns into text.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Both keys are checked before any CInt call, so an empty box shows its own message
            ' instead of a conversion error from the Catch below.
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                TxtExercicio.Focus()
                Exit Sub
            End If
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If
            With objSetor_Iptu
                If Status = "N" Then
                    ' A count above zero means the key already exists. In "A" mode this check is
                    ' skipped because the record being changed is expected to exist under the same
                    ' key.
                    If .VerificaChave(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Código do Plano de Contas ja Cadastrado!")
                        Exit Sub
                    End If
                End If
                ' CDec throws on an empty or non-numeric value box, and the Catch then shows the
                ' error message instead of saving.
                .Gravar(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), TxtDescricao.Text, CDec(TxtValor_Territorial.Text), CDec(TxtValor_Predial.Text))
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objSetor_Iptu.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty exercise box is treated as meaning that no record is loaded.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        ' Setting "A" makes Save skip the duplicate check and pass the existing key to Gravar.
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Public Sub Carregar()
        Dim intRow As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing loads. Otherwise cells 0
            ' and 1 supply the exercise and code, and Val turns non-numeric text into 0 before
            ' CInt.
            intRow = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If intRow > -1 Then
                objSetor_Iptu.Carregar(CInt(Val(DtGrid.Rows(intRow).Cells(0).Value)), _
                                      CInt(Val(DtGrid.Rows(intRow).Cells(1).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Vertex Sistemas")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
        ' The record is deleted and the form cleared only on Yes, but the toolbar returns to its
        ' idle state either way.
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            objSetor_Iptu.DeletaRegistro(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text))
            objSetor_Iptu.limpar()
        End If
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objSetor_Iptu.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This handler is wired to BtPrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        ' First and Last need no current key, unlike Previous and Next below.
        objSetor_Iptu.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objSetor_Iptu.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and Next move relative to the displayed key, so they do nothing until a record
        ' is shown.
        If Not TxtExercicio.Text = "" Then
            objSetor_Iptu.moveanterior(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Not TxtExercicio.Text = "" Then
            objSetor_Iptu.moveproximo(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' Opening the panel clears the grid columns so the next AlimentaGrid call builds them
        ' again, places the panel at fixed coordinates and sets the search year to the current
        ' year. Clicking again closes it.
        If PainelConsulta.Visible = False Then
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
            Exit Sub
        End If
        ' The search text, the code-or-description choice and the year go to AlimentaGrid, which
        ' fills DtGrid.
        objSetor_Iptu.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, CInt(TxtConsExerc.Text))
    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim AscKey As Short
        ' A return of 0 from SoNumeros means the key is rejected, and Handled = True stops it from
        ' reaching the box. The same filter is used for the exercise, value and search-year boxes.
        AscKey = Asc(e.KeyChar)
        AscKey = ValidaTextBox.SoNumeros(AscKey)
        If AscKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then returns the toolbar to idle and hides the panel.
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmSetor_Iptu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts from a cleared form with the toolbar in its idle state.
        objSetor_Iptu.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtValor_Predial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Predial.TextChanged
        ' Runs the currency formatter after every change to the text.
        Call Utils.TextBoxMoedaDecimal(TxtValor_Predial)
    End Sub


    Private Sub TxtValor_Territorial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Territorial.TextChanged
        Call Utils.TextBoxMoedaDecimal(TxtValor_Territorial)
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim AscKey As Short
        AscKey = Asc(e.KeyChar)
        AscKey = ValidaTextBox.SoNumeros(AscKey)
        If AscKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Territorial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Territorial.KeyPress
        Dim AscKey As Short
        AscKey = Asc(e.KeyChar)
        AscKey = ValidaTextBox.SoNumeros(AscKey)
        If AscKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Predial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Predial.KeyPress
        Dim AscKey As Short
        AscKey = Asc(e.KeyChar)
        AscKey = ValidaTextBox.SoNumeros(AscKey)
        If AscKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text: "12" is numeric and checks OptCodigo, while
        ' "centro" checks OptDescricao. Empty text leaves the choice unchanged.
        If Not TxtParam.Text = "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim AscKey As Short
        AscKey = Asc(e.KeyChar)
        AscKey = ValidaTextBox.SoNumeros(AscKey)
        If AscKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter in the search box runs the search, just as clicking Button1 does.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
