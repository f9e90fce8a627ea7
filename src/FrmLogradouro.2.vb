''' <summary>
''' Form for maintaining street (logradouro) records. All data work goes through one dbLogradouro
''' object, which the form clears, loads, navigates, saves and deletes, while the form itself checks
''' input and switches the toolbar with BotaoInicio, BotaoNovoAlterar and BotaoPesquisa. The Status
''' field, set by the New or Alter button, tells Salvar whether the save is an insert. A search
''' panel lists records in DtGrid, and a double-click loads the selected row's code.
''' </summary>
Public Class FrmLogradouro

    Protected objLogradouro As New dbLogradouro
    ''' <summary>
    ''' Holds "N" after New, "A" after Alter and "" when idle or after Cancel. Only "N" runs the
    ''' duplicate checks in Salvar and makes Gravar's last argument True.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objLogradouro.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Starts a new record with the code that codigoautomatico supplies, so the user does not
        ' have to pick a free one.
        TxtCodigo.Text = objLogradouro.codigoautomatico
        TxtCodigo.Focus()
    End Sub
    Private Sub FrmCadSetor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objLogradouro.limpar()
        BotaoInicio(ToolBotoes, Frame)
        ZebrarGrid(DtGrid)
    End Sub
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try


            ' The name is checked first, so an empty name stops the save before any database
            ' lookup.
            If TxtNome.Text = "" Then
                MsgBox("Informe o nome!", vbCritical)
                TxtNome.Focus()
                Exit Sub
            End If
            With objLogradouro
                ' Duplicate checks run only for new records. A code already in use (count > 0)
                ' blocks the save outright. A name already in use only warns, and No is the
                ' default button, so pressing Enter cancels.
                If Status = "N" Then
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Registro Duplicado!", vbOKOnly)
                        Exit Sub

                    Else

                        If .VerificaChaveNome(TxtNome.Text) > 0 Then
                            If MsgBox("Existe um Logradouro Cadastrado com essa Descrição, deseja continuar?", vbYesNo + vbDefaultButton2) = vbNo Then
                                Exit Sub
                            End If
                        End If

                    End If
                End If

                ' The last argument is True only in "N" mode. In "A" mode, and also in "" mode,
                ' the record is saved as an update.
                .Gravar(TxtCodigo.Text, TxtTipo.Text, TxtNome.Text, TxtBairro.Text, TxtCep.Text, Status = "N")
                MsgBox("Logradouro salvo com sucesso!", vbInformation)

                BotaoInicio(ToolBotoes, Frame)
                objLogradouro.limpar()

                TxtCodigo.Focus()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)

        End Try
    End Sub
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' Editing needs a loaded code and an empty TxtDtExclusao, so records that carry an
        ' exclusion date cannot be altered.
        If TxtCodigo.Text = "" Or TxtDtExclusao.Text <> "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If


        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded. Val turns the
            ' first cell into a number, and text that does not start with a number becomes 0.
            Dim codigo = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If codigo > -1 Then
                objLogradouro.Carregar(Val(DtGrid.Rows(codigo).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        ' Uses the same guard as Alter. The user confirms first, and the dependency lookups run
        ' after that.
        If TxtCodigo.Text <> "" And TxtDtExclusao.Text = "" Then
                If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                    ' Checks linked records in order: water connections, then IPTU, then fiscal.
                    ' The first count above 0 ends the handler before DeletaRegistro and before
                    ' BotaoInicio is reached.
                    If objLogradouro.verificaLogradouroAGUA(TxtCodigo.Text) > 0 Then
                        MsgBox("Consta cadastro de Ligação vinculado nesse codigo de logradouro!")
                        Exit Sub
                    End If

                    If objLogradouro.verificaLogradouroIPTU(TxtCodigo.Text) > 0 Then
                        MsgBox("Consta cadastro de IPTU vinculado nesse codigo de logradouro!")
                        Exit Sub
                    End If

                    If objLogradouro.verificaLogradouroFISCAL(TxtCodigo.Text) > 0 Then
                        MsgBox("Consta cadastro FISCAL vinculado nesse codigo de logradouro!")
                        Exit Sub
                    End If

                    objLogradouro.DeletaRegistro(TxtCodigo.Text)
                    objLogradouro.limpar()

                End If
                ' Runs after a deletion and also when the user answers No.
                BotaoInicio(ToolBotoes, Frame)

            Else
                MsgBox("Registro Não Encontrado para Exclusão!")

            End If

    End Sub
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Clearing Status leaves neither New nor Alter mode pending for the next save.
        Status = ""
        objLogradouro.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub


    ''' <summary>
    ''' This runs for BtPrimeiro, and the three handlers below are likewise bound to BtUltimo,
    ''' BtAnterior and BtProximo.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objLogradouro.MovePrimeiro()
    End Sub
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objLogradouro.MoveUltimo()
    End Sub
    ''' <summary>
    ''' The code must parse as an integer; TxtCodigo_KeyPress enforces digits for typed keys.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        Dim codigo As Integer
        ' TryParse fails on an empty or pasted non-numeric code, and then no move is made.
        If Integer.TryParse(TxtCodigo.Text, codigo) Then
            objLogradouro.MoveAnterior(codigo)
        End If
    End Sub
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        Dim codigo As Integer
        If Integer.TryParse(TxtCodigo.Text, codigo) Then
            objLogradouro.MoveProximo(codigo)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        If Not PainelConsulta.Visible Then

            ' Clearing the columns means the grid starts empty each time the panel opens.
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
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The third argument picks the search field. True searches by code, and False searches by
        ' description.
        objLogradouro.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)

    End Sub
    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        ' A 0 returned by SoNumeros marks a rejected key, and setting Handled discards it.
        Dim Keyascii As Short = CInt(Asc(e.KeyChar))
        Keyascii = CShort(ValidaTextBox.SoNumeros(Keyascii))
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' Loads the clicked record, then restores the normal toolbar and hides the panel.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False

    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text. For example, "125" checks OptCodigo and "Rua A"
        ' checks OptDescricao. Empty text leaves the current choice unchanged.
        If Not TxtParam.Text = "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True

            End If
        End If
    End Sub
End Class
