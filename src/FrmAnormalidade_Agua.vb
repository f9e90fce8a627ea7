Public Class FrmAnormalidade_Agua
    ''' <summary>
    ''' Every read, write, delete and move goes through this one instance, so all handlers share its
    ''' state for the whole life of the form.
    ''' </summary>
    Protected objAnormalidade_Agua As New dbAnormalidade_Agua
    ''' <summary>
    ''' Holds "N" while a new record is being entered, "A" while one is being edited, and "" after
    ''' cancel; BtSalvar_Click checks it to decide whether to run the duplicate-key check.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objAnormalidade_Agua.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' The suggested code is placed in TxtCodigo only after limpar, so the clearing step cannot
        ' wipe it out.
        TxtCodigo.Text = objAnormalidade_Agua.codigoautomatico
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try

            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If

            If TxtDescricao.Text = "" Then
                MsgBox("Informe a Descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            With objAnormalidade_Agua

                If Status = "N" Then
                    ' The duplicate check runs only for new records ("N"), because an edit keeps
                    ' the existing key and would otherwise always match itself.
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                ' CmbZeraLeitura is passed as its full text, but CmbMedia is cut to its first
                ' character by Mid: "Sim" becomes "S", "Não" becomes "N", and no selection gives
                ' "".
                .Gravar(TxtCodigo.Text, TxtDescricao.Text, TxtObservacao.Text, TxtInicial.Text, TxtProximo.Text, TxtMaximo.Text, CmbZeraLeitura.Text, Mid(CmbMedia.Text, 1, 1))
                ' The toolbar returns to its starting state only when Gravar does not throw; on an
                ' exception the catch shows the message and the form stays in edit mode.
                CadSis.BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and in that case nothing is loaded.
            Dim i As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' Column 0 holds the code; Val reads leading digits, so "12" becomes 12 and a
                ' non-numeric value becomes 0.
                objAnormalidade_Agua.Carregar(CInt(Val(DtGrid.Rows(i).Cells.Item(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' CInt throws if TxtCodigo holds anything other than an integer; the KeyPress
                ' filter is what keeps that text numeric.
                objAnormalidade_Agua.DeletaRegistro(CInt(TxtCodigo.Text))
                objAnormalidade_Agua.limpar()
            End If
            ' The toolbar is reset even when the user answers No, so the form leaves whatever mode
            ' it was in.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objAnormalidade_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This handler is wired to BtPrimeiro, so the first button moves to the first
    ''' record; the next handler does the reverse for BtUltimo.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objAnormalidade_Agua.MovePrimeiro()
    End Sub
    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objAnormalidade_Agua.MoveUltimo()
    End Sub

    ''' <summary>
    ''' This handler is wired to BtAnterior and moves backward from the code currently shown; it
    ''' does nothing when TxtCodigo is empty.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objAnormalidade_Agua.MoveAnterior(CInt(TxtCodigo.Text))
        End If
    End Sub
    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objAnormalidade_Agua.MoveProximo(CInt(TxtCodigo.Text))
        End If
    End Sub
    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clearing the columns removes results from an earlier search so the next AlimentaGrid
            ' call starts from an empty grid. The panel is then moved up over the edit frame.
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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The search mode goes as a string: CStr(True) gives "True" for a search by code and
        ' "False" for a search by name.
        objAnormalidade_Agua.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        ' A return of 0 from SoNumeros means the key is rejected; setting Handled keeps the
        ' character out of the box.
        k = ValidaTextBox.SoNumeros(k)
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' Loading the record comes before the toolbar reset and before hiding the panel, so the
        ' loaded entry shows in the frame.
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmAnormalidade_Agua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objAnormalidade_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' The radio choice follows what is typed: "123" selects Código and "abc" selects Nome.
            ' An empty box leaves the current choice as it is.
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
                ' Pressing Enter runs the same search as clicking Consultar.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtCodigo_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo.TextChanged

    End Sub

    Private Sub TxtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtInicial.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        k = ValidaTextBox.SoNumeros(k)
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtInicial_TextChanged(sender As Object, e As EventArgs) Handles TxtInicial.TextChanged

    End Sub

    Private Sub TxtProximo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtProximo.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        k = ValidaTextBox.SoNumeros(k)
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtProximo_TextChanged(sender As Object, e As EventArgs) Handles TxtProximo.TextChanged

    End Sub

    Private Sub TxtMaximo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMaximo.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        k = ValidaTextBox.SoNumeros(k)
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMaximo_TextChanged(sender As Object, e As EventArgs) Handles TxtMaximo.TextChanged

    End Sub
End Class
