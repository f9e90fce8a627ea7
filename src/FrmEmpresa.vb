''' <summary>
''' Form code for adding, editing, saving, deleting, browsing and searching entity records, with all
''' database work delegated to the shared objEmpresa instance. Toolbar clicks set the Status field
''' and call the module helpers BotaoNovoAlterar, BotaoInicio and BotaoPesquisa with the toolbar and
''' the Frame panel. Saving reads every field and passes it to objEmpresa.Gravar. The search panel
''' fills DtGrid through objEmpresa.AlimentaGrid, and a double-click loads the selected row's code
''' through objEmpresa.Carregar. Key filters on several text boxes drop any key for which
''' ValidaTextBox.SoNumeros returns 0.
''' </summary>
Public Class FrmEmpresa
    Protected objEmpresa As New dbEmpresa
    ''' <summary>
    ''' Edit mode: "" when idle, "N" after BtNovo, "A" after BtAlterar. Only "N" triggers the
    ''' duplicate-code check in BtSalvar_Click.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click

        Status = "N"
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Focus()
    End Sub
    Private Sub FrmEmpresa_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Load order: limpar first, then the UF and street lists, then the idle toolbar state.
        objEmpresa.limpar()
        objEmpresa.AlimentaUF()
        objEmpresa.AlimentaLogradouro()
        BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        With objEmpresa
            Try
                ' Checks run in order (code, fiscal year, state and city), and the first failure
                ' focuses its field and aborts the save.
                If TxtCodigo.Text = "" Then
                    MsgBox("Informe o código!", MsgBoxStyle.Critical)
                    TxtCodigo.Focus()
                    Exit Sub
                End If


                If TxtExercicio_Corrente.Text = "" Then
                    MsgBox("Exercício Corrente Obrigatório!", MsgBoxStyle.Critical)
                    TxtExercicio_Corrente.Focus()
                    Exit Sub
                End If

                If CmbCidade.Text = "" Or CmbUf.Text = "" Then
                    MsgBox("Estado e Cidade Obrigatório!", MsgBoxStyle.Critical)
                    CmbUf.Focus()
                    Exit Sub
                End If


                If Status = "N" Then
                    ' For a new record, a VerificaChave result above 0 for the typed code stops
                    ' the save. Edits skip this check, so the existing code is written again.
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Código da empresa já cadastrada!")
                        Exit Sub
                    End If
                End If


                ' Argument order must match Gravar's parameter list exactly. UF and city go as the
                ' combos' SelectedValue rather than their text.
                .Gravar(CInt(TxtCodigo.Text), TxtNome.Text, CmbRua.Text, TxtNumero.Text,
                        TxtComplemento.Text, TxtBairro.Text, CInt(CmbUf.SelectedValue),
                        CInt(CmbCidade.SelectedValue), TxtCep.Text, TxtTelefones.Text,
                        TxtCnpj.Text, TxtInscricao.Text, CInt(TxtExercicio_Corrente.Text),
                        TxtPrefeito.Text, TxtDocto_Prefeito.Text, TxtVice_Prefeito.Text,
                        TxtDocto_Vice.Text, TxtResp_Setor.Text, TxtCargo_Resp.Text, TxtResp_Juridico.Text,
                        TxtDocto_Juridico.Text, TxtResp_Juridico1.Text, TxtDocto_Juridico1.Text, TxtIBGE.Text,
                        TxtPraca_Protesto.Text, TxtCodigoBP.Text, TxtIbge_Comarca.Text, TxtURLProtesto.Text,
                        TxtUsuarioProtesto.Text, TxtSenhaProtesto.Text)
                MsgBox("Empresa gravada com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objEmpresa.limpar()
            Catch ex As Exception
                ' Any failure in validation, conversion or Gravar closes the shared conn before
                ' the message is shown.
                conn.Close()
                MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
            End Try
        End With
    End Sub
    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!", MsgBoxStyle.OkOnly)
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub
    Sub Carregar()
        Dim Linha As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded. Column 0
            ' is taken as the code: Val reads its leading number, and CInt turns that into the
            ' key.
            Linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Linha > -1 Then
                objEmpresa.Carregar(CInt(Val(DtGrid.Rows(Linha).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        ' Deletion needs a code on screen. BotaoInicio runs whether the user answers Yes or No.
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objEmpresa.DeletaRegistro(CInt(TxtCodigo.Text))
                objEmpresa.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!", MsgBoxStyle.OkOnly)
        End If

    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objEmpresa.limpar()

        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click

        ' Runs when BtPrimeiro is clicked.
        objEmpresa.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        ' Runs when BtUltimo is clicked.
        objEmpresa.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Runs on BtAnterior. Stepping needs a loaded code and passes the current fiscal year to
        ' MoveAnterior.
        If TxtCodigo.Text <> "" Then
            objEmpresa.MoveAnterior(CInt(TxtExercicio_Corrente.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        ' Runs on BtProximo, with the same guard, passing the fiscal year to MoveProximo.
        If TxtCodigo.Text <> "" Then
            objEmpresa.MoveProximo(CInt(TxtExercicio_Corrente.Text))

        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' The panel is laid out at Left 647, at the form's right edge, so it is moved over
            ' Frame to (3,30) before it is shown. Old grid columns are cleared first so the next
            ' query builds fresh ones.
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

        ' The mode goes as the string form of OptCodigo.Checked, either "True" or "False".
        objEmpresa.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim intASCII As Short
        intASCII = CShort(Asc(e.KeyChar))

        ' A key for which SoNumeros returns 0 is swallowed by setting Handled.
        intASCII = ValidaTextBox.SoNumeros(intASCII)
        If intASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' After loading, the toolbar returns to idle and the search panel hides, just as a second
        ' BtPesquisar click would.
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            ' Refills the city list for the chosen state. Any exception here is discarded.
            objEmpresa.AlimentaCidade(CInt(CmbUf.SelectedValue))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CmbRua_TextChanged(sender As Object, e As EventArgs) Handles CmbRua.TextChanged

        ' Every keystroke in the street combo calls FiltraCmbRua with the current text.
        objEmpresa.FiltraCmbRua(CmbRua.Text)
    End Sub

    Private Sub TxtCodigo_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo.TextChanged

    End Sub

    Private Sub TxtCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCnpj.KeyPress
        Dim intASCII As Short
        intASCII = CShort(Asc(e.KeyChar))
        intASCII = ValidaTextBox.SoNumeros(intASCII)
        If intASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Using open As OpenFileDialog = New OpenFileDialog

            ' Only .jpg files are offered. The picked image replaces the crest, and SizeMode changes
            ' from the designer's StretchImage to Zoom, which keeps the aspect ratio.
            open.Filter = "All Jpg files|*.jpg"
            open.Title = "Abrir Arq. Jpg"
            If open.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim anterior As Image = PBrasao.Image
                PBrasao.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(open.FileName)))
                If anterior IsNot Nothing Then
                    anterior.Dispose()
                End If
                PBrasao.SizeMode = PictureBoxSizeMode.Zoom

            End If
        End Using
    End Sub

    Private Sub TxtExercicio_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio_Corrente.KeyPress
        Dim intASCII As Short
        intASCII = CShort(Asc(e.KeyChar))
        intASCII = ValidaTextBox.SoNumeros(intASCII)
        If intASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTelefones_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTelefones.KeyPress
        Dim intASCII As Short
        intASCII = CShort(Asc(e.KeyChar))
        intASCII = ValidaTextBox.SoNumeros(intASCII)
        If intASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the typed text. For example, "123" selects Código and
        ' "Centro" selects Nome. Empty text leaves the current choice.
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

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

End Class
