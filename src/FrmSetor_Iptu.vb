''' <summary>
''' Drives the sector register: toolbar clicks set the mode held in Status and pass the field values
''' to objSetor_Iptu, which loads, saves, deletes, navigates and fills the grid. Each mode change
''' also calls CadSis (BotaoNovoAlterar, BotaoInicio or BotaoPesquisa) with the toolbar and the
''' field panel. BtNovo must run before BtSalvar for the duplicate-key check to happen. The search
''' panel lists one fiscal year's sectors in DtGrid, and a double-click loads the selected row
''' through Carregar.
''' </summary>
Public Class FrmSetor_Iptu
    ''' <summary>
    ''' Every data operation on this form goes through this object.
    ''' </summary>
    Protected objSetor_Iptu As New dbSetor_Iptu
    ''' <summary>
    ''' "N" after BtNovo, "A" after BtAlterar, empty after BtCancela; only "N" makes BtSalvar test
    ''' for an existing key.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objSetor_Iptu.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' Year(Now) is stored as text, so a new record starts in the current fiscal year.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            With Me.objSetor_Iptu
                ' Exercise and code together are the key later given to VerificaChave and
                ' DeletaRegistro, so both are required; description and values are not checked.
                If TxtExercicio.Text = "" Then
                    MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                    Me.TxtExercicio.Focus()
                    Exit Sub
                End If
                If TxtCodigo.Text = "" Then
                    MsgBox("Informe o código!", MsgBoxStyle.Critical)
                    Me.TxtCodigo.Focus()
                    Exit Sub
                End If
                If Status = "N" Then
                    ' A count above zero means the exercise/code pair already exists; editing
                    ' skips this because the saved record is that pair itself.
                    If .VerificaChave(TxtExercicio.Text, TxtCodigo.Text) > 0 Then
                        MsgBox("Código do Plano de Contas ja Cadastrado!")
                        Exit Sub
                    End If
                End If
                ' CDec parses the value boxes with the current culture; text it cannot convert
                ' throws before Gravar is called, and the Catch reports it.
                .Gravar(TxtExercicio.Text, Me.TxtCodigo.Text, TxtDescricao.Text, CDec(TxtValor_Territorial.Text), CDec(TxtValor_Predial.Text))
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                Me.objSetor_Iptu.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty exercise box means no record is loaded, so there is nothing to edit.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    Public Sub Carregar()
        Try
            Dim Indice As Integer
            ' GetFirstRow gives -1 when no row is selected, which skips the load.
            Indice = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Indice > -1 Then
                With DtGrid
                    ' Val turns the first two cells into numbers, giving 0 for text that does not
                    ' start with digits.
                    objSetor_Iptu.Carregar(Val(.Rows(Indice).Cells(0).Value), Val(.Rows(Indice).Cells(1).Value))
                End With
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Vetrix Sistemas")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" Then
            Dim resp As Integer
            resp = MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo)

            ' On No only the toolbar is reset.
            If resp = MsgBoxResult.Yes Then
                objSetor_Iptu.DeletaRegistro(TxtExercicio.Text, TxtCodigo.Text)
                objSetor_Iptu.limpar()
            End If
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objSetor_Iptu.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Runs on BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objSetor_Iptu.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Runs on BtUltimo and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objSetor_Iptu.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Runs on BtAnterior; the loaded exercise and code are the starting point, so with no record
    ''' loaded nothing happens.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objSetor_Iptu.moveanterior(TxtExercicio.Text, Me.TxtCodigo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs on BtProximo, using the same starting point as the previous handler.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objSetor_Iptu.moveproximo(TxtExercicio.Text, Me.TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Removing the old columns lets the next search fill an empty grid; moving the panel
            ' to (3, 30) lays it over the field panel.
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
        ' A fiscal year is required, but an empty search text is passed through as is.
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        objSetor_Iptu.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, TxtConsExerc.Text)
    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects, and marking the event handled drops that
        ' keystroke.
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmSetor_Iptu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objSetor_Iptu.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtValor_Predial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Predial.TextChanged
        ' Each edit reformats the box through Utils.TextBoxMoedaDecimal.
        Utils.TextBoxMoedaDecimal(TxtValor_Predial)
    End Sub

    Private Sub TxtValor_Territorial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Territorial.TextChanged
        Utils.TextBoxMoedaDecimal(TxtValor_Territorial)
    End Sub

    ''' <summary>
    ''' Same key filter as the code box, applied to the exercise.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The value boxes get the same key filter before the TextChanged reformatting runs.
    ''' </summary>
    Private Sub TxtValor_Territorial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Territorial.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValor_Predial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Predial.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub


    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text: "12" selects code, "Centro" selects description;
        ' clearing the box keeps the last choice.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same query as the Consultar button.
    ''' </summary>
    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
