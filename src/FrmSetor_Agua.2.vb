' Maintains records made of a numeric code, a description and an observation, passing every
' database operation to one shared objSetor_Agua instance. The Status field records whether the
' form is idle, creating a new record ("N") or altering an existing one ("A"), and saving reads it
' to decide whether to check for duplicates. BotaoInicio, BotaoNovoAlterar and BotaoPesquisa
' switch the toolbar and frame between their idle, edit and search layouts. Searching shows a
' panel whose grid is filled from a typed parameter, and double-clicking a row loads that record
' back into the form and closes the panel.
Imports MySql.Data.MySqlClient


Public Class FrmSetor_Agua

    Protected objSetor_Agua As New dbSetor_Agua
    ''' <summary>
    ''' Holds "" when idle, "N" after BtNovo and "A" after BtAlterar; BtCancela resets it to "".
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click

        ' limpar runs before the code is proposed, so the form starts empty and then only
        ' TxtCodigo is filled, from codigoautomatico.
        Status = "N"
        objSetor_Agua.limpar()

        Call BotaoNovoAlterar(ToolBotoes, Frame)

        TxtCodigo.Text = objSetor_Agua.codigoautomatico
        TxtCodigo.Focus()

    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            '*************************************************************
            'Validação dos Campos na Gravação
            '*************************************************************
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
            '************************************************************
            'Verifica a Chave Primaria e Grava Tabela
            '************************************************************
            With objSetor_Agua
                ' The key check runs only for new records, since an altered record's code already
                ' exists; in "A" mode Gravar is called straight away.
                If Status = "N" Then
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If
                ' CInt throws on text it cannot convert, and the Catch below then reports it as a
                ' save error.
                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, TxtObservacao.Text)

                MsgBox("Setor cadastrado com sucesso!", MsgBoxStyle.Information)

                Call BotaoInicio(ToolBotoes, Frame)
                objSetor_Agua.limpar()
                '*************************************************************
            End With
         Catch ex As Exception
            MsgBox("Erro na Gravação!" + vbNewLine + ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click

        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' The code must already be shown, so altering keeps the loaded record and only switches
        ' the form into edit mode.
        Status = "A"

        Call BotaoNovoAlterar(ToolBotoes, Frame)

    End Sub

    Sub Carregar()

        Dim LinhaDtGrid As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, which the check below skips. Val
            ' reads the first cell as a number, so "12" loads record 12.
            LinhaDtGrid = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If LinhaDtGrid > -1 Then
                objSetor_Agua.Carregar(Val(DtGrid.Rows(LinhaDtGrid).Cells(0).Value))
            End If
            
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' The toolbar is reset after this block whether or not the user confirms, so answering No
        ' also leaves edit mode.
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            '*************************************************************
            'Aqui deleta Registro
            '*************************************************************
            With objSetor_Agua
                .DeletaRegistro(TxtCodigo.Text)
                .limpar()
            End With

            '***************************************************************
        End If
        Call BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click

        Status = ""

        objSetor_Agua.limpar()

        Call BotaoInicio(ToolBotoes, Frame)

    End Sub

    ''' <summary>
    ''' Runs on BtPrimeiro.Click.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objSetor_Agua.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objSetor_Agua.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Moving back or forward needs a current code as the starting point; with an empty box
        ' nothing happens.
        If TxtCodigo.Text <> "" Then
            objSetor_Agua.MoveAnterior(CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objSetor_Agua.MoveProximo(CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        ' One button toggles the search panel. Opening it clears the grid's columns so that
        ' AlimentaGrid builds a fresh layout, and closing it restores the idle toolbar.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3

            Call BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' OptCodigo.Checked tells AlimentaGrid whether TxtParam holds a code or a description, as
        ' set by TxtParam_TextChanged.
        objSetor_Agua.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub DtGrid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick

    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' When SoNumeros returns 0 the key is marked handled and never reaches the text box, which
        ' keeps the code box to the characters it accepts.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Carregar loads the selected row's record before the idle toolbar is restored and the
        ' panel is hidden.
        Carregar()

        Call BotaoInicio(ToolBotoes, Frame)

        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmSetor_Agua_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*************************************************************
        'Inicia a tabela em Branco e Tela
        '*************************************************************
        objSetor_Agua.limpar()
        'aqui é Chamado Rotina de Inicio de Botões
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' Typing chooses the search mode: "15" checks OptCodigo, "Centro" checks OptDescricao, and
        ' an empty box leaves the choice as it was.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub

End Class
