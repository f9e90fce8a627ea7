' Windows form that maintains records keyed by exercise year, quadra and logradouro code, each
' carrying a description and a monetary value, doing all data work through the objQuadra_Iptu
' object. The Status field carries the mode of the current edit from the Novo, Alterar and Cancela
' buttons to the save handler. The BotaoInicio, BotaoNovoAlterar and BotaoPesquisa calls switch
' the toolbar and frame between browsing, editing and searching. A search panel fills DtGrid
' through AlimentaGrid, and a double-click on the grid loads the selected row through Carregar.
Option Explicit On
Public Class FrmQuadra_Iptu
    ''' <summary>
    ''' The single data-access instance shared by every handler on the form.
    ''' </summary>
    Protected objQuadra_Iptu As New dbQuadra_Iptu
    ''' <summary>
    ''' Holds "N" after Novo, "A" after Alterar and "" after Cancela; only "N" makes BtSalvar run
    ''' the duplicate-key check.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objQuadra_Iptu.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Defaults the exercise to the current year, for example 2024 when the form is used in
        ' that year.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' The checks run in order, so only the first empty field is reported and given focus.
            If TxtExercicio.Text = "" Then
                MsgBox("Exercício Inválido!")
                TxtExercicio.Focus()
                Exit Sub
            ElseIf TxtQuadra.Text = "" Then
                MsgBox("Quadra Inválida!")
                TxtQuadra.Focus()
                Exit Sub
            ElseIf CmbLogradouro.Text = "" Then
                MsgBox("Logradouro Inválido!")
                CmbLogradouro.Focus()
                Exit Sub
            End If
            With objQuadra_Iptu
                If Status = "N" Then
                    ' A count above zero for the same exercise, quadra and logradouro aborts the
                    ' insert. A non-numeric or empty value makes CInt or CDec throw, and the Catch
                    ' below reports it.
                    If .VerificaChave(CInt(TxtExercicio.Text), TxtQuadra.Text, CInt(TxtLogradouro.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                .Gravar(CInt(TxtExercicio.Text), TxtQuadra.Text, CInt(TxtLogradouro.Text), TxtDescricao.Text, CDec(TxtValor.Text))
                BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' All three key fields must be filled before editing is allowed.
        If TxtExercicio.Text = "" Or TxtQuadra.Text = "" Or TxtLogradouro.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    Sub Carregar()
        Dim linha As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                With objQuadra_Iptu
                    ' Cells 0, 1 and 2 hold exercise, quadra and logradouro in that order. Val
                    ' reads leading digits instead of throwing, so "12ab" becomes 12 and "abc"
                    ' becomes 0.
                    .Carregar(CInt(Val(DtGrid.Rows(linha).Cells(0).Value)), DtGrid.Rows(linha).Cells(1).Value, CInt(Val(DtGrid.Rows(linha).Cells(2).Value)))
                End With
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        ' Only the exercise field decides whether a record is present. The toolbar resets whether
        ' or not the deletion is confirmed.
        If TxtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objQuadra_Iptu.DeletaRegistro(CInt(TxtExercicio.Text), TxtQuadra.Text, CInt(TxtLogradouro.Text))
                objQuadra_Iptu.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objQuadra_Iptu.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objQuadra_Iptu.MovePrimeiro()
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objQuadra_Iptu.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            ' Passes the current key as the reference point from which the data object finds the
            ' neighbouring record.
            objQuadra_Iptu.moveanterior(CInt(TxtExercicio.Text), TxtQuadra.Text, CInt(TxtLogradouro.Text))
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objQuadra_Iptu.moveproximo(CInt(TxtExercicio.Text), TxtQuadra.Text, CInt(TxtLogradouro.Text))
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clearing the columns drops the previous result layout before the next search
            ' rebuilds it.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 2
            TxtConsExerc.Text = Year(Now)
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid whether TxtParam holds a code or a description.
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        With objQuadra_Iptu
            .AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, CInt(TxtConsExerc.Text))
        End With
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' A return of 0 from SoNumeros marks the key as rejected, and Handled discards the
        ' keystroke.
        Dim v As Short = Asc(e.KeyChar)
        v = SoNumeros(v)
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLogradouro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLogradouro.KeyPress
        Dim v As Short = Asc(e.KeyChar)
        v = SoNumeros(v)
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmQuadra_Iptu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo is filled before any code is synced into it by the logradouro handlers.
        objQuadra_Iptu.AlimentaLogradouro()
        objQuadra_Iptu.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        ' Reformats the text as currency on every change.
        TextBoxMoeda(TxtValor)
    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            ' Any exception from reading SelectedValue, for example while the list is still
            ' loading, is swallowed and the text box is left unchanged.
            TxtLogradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TxtLogradouro_LostFocus(sender As Object, e As EventArgs) Handles TxtLogradouro.LostFocus
        If TxtLogradouro.Text <> "" Then
            ' Pushes a typed code into the combo, while the combo's SelectedIndexChanged pushes
            ' choices back, so the two controls stay in step.
            CmbLogradouro.SelectedValue = TxtLogradouro.Text
        End If
    End Sub

    Private Sub TxtLogradouro_TextChanged(sender As Object, e As EventArgs) Handles TxtLogradouro.TextChanged
        If TxtLogradouro.Text = "" Then
            ' An emptied code clears the combo selection.
            CmbLogradouro.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim v As Short = Asc(e.KeyChar)
        v = SoNumeros(v)
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim v As Short = Asc(e.KeyChar)
        v = SoNumeros(v)
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text, so "123" selects OptCodigo and "Rua" selects
        ' OptDescricao; empty text leaves the choice unchanged.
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
                ' Enter runs the same search as Button1.
                Button1.PerformClick()
        End Select
    End Sub
End Class
