''' <summary>
''' Edits one base value per year through a toolbar whose buttons all call the shared
''' objValorBase_Estrada object, using the year text as the key. Status holds the mode a save runs
''' in: "N" after Novo, "A" after Alterar, and "" after Cancela. Each action ends by passing
''' ToolBotoes and Frame to a CadSis helper, so the toolbar follows the mode. The search panel fills
''' DtGrid on demand, and a double-click on a row loads that row back into the form.
''' </summary>
Public Class FrmValorBase_Estrada
    Protected objValorBase_Estrada As dbValorBase_Estrada = New dbValorBase_Estrada
    ''' <summary>
    ''' Only "N" makes BtSalvar_Click check for an existing key, and saving does not reset it.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objValorBase_Estrada.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' Year returns an Integer, which is converted to text when it is assigned to the box.
        TxtExercicio.Text = Year(Now())
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            With objValorBase_Estrada
                If Status = "N" Then
                    ' A count above zero from VerificaChave means the year already exists, so a
                    ' new entry stops here and nothing is written.
                    If .VerificaChave(TxtExercicio.Text) > 0 Then
                        MsgBox("Código do Plano de Contas ja Cadastrado!")
                        Exit Sub
                    End If
                End If
                ' New entries and edits both reach Gravar with the raw text of both boxes.
                .Gravar(TxtExercicio.Text, TxtValor_Base.Text)
                CadSis.BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    Public Sub Carregar()
        Dim Linha As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, and that skips the load.
            Linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Linha > -1 Then
                ' Val reads the leading digits of the first cell, so "12" gives 12 and text with
                ' no leading digits gives 0.
                objValorBase_Estrada.Carregar(Val(DtGrid.Rows(Linha).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If

        ' The record is deleted and cleared only on Yes, but the toolbar is reset either way.
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            objValorBase_Estrada.DeletaRegistro(TxtExercicio.Text)
            objValorBase_Estrada.limpar()
        End If
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objValorBase_Estrada.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This is wired to BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objValorBase_Estrada.MovePrimeiro()
    End Sub
    ''' <summary>
    ''' This is wired to BtUltimo and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objValorBase_Estrada.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Wired to BtAnterior, it needs a current year to use as the starting key.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then objValorBase_Estrada.MoveAnterior(TxtExercicio.Text)
    End Sub

    ''' <summary>
    ''' Wired to BtProximo, it does nothing while the year box is empty.
    ''' </summary>
    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then objValorBase_Estrada.MoveProximo(TxtExercicio.Text)
    End Sub


    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' Dropping the old columns leaves the grid empty until Consultar is pressed.
            DtGrid.Columns.Clear()
            ' Moves the panel from its designer position to the top left, over Frame.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objValorBase_Estrada.AlimentaGrid(DtGrid)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' The load runs while the grid is still shown, and nothing loads if no row is selected.
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmValorBase_Estrada_Load(sender As Object, e As EventArgs) Handles Me.Load
        objValorBase_Estrada.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        ' A zero from SoNumeros marks a rejected key, and setting Handled keeps it out of the box.
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Base_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_Base.TextChanged
        ' Runs on every text change, including changes made by code.
        Utils.TextBoxMoedaDecimal(TxtValor_Base)
    End Sub

    Private Sub TxtValor_Base_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Base.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
