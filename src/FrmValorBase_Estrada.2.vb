''' <summary>
''' Keeps road base-value records keyed by exercise year, driving one shared dbValorBase_Estrada
''' object from toolbar buttons and a search grid. The Status field records whether the user is
''' creating ("N") or altering ("A"), and saving reads it to decide whether to check the key for
''' duplicates before Gravar. Navigation, deletion and loading all pass the key to the data object,
''' taken from TxtExercicio or from the selected grid row. Each mode change calls BotaoInicio,
''' BotaoNovoAlterar or BotaoPesquisa with the toolbar and frame.
''' </summary>
Public Class FrmValorBase_Estrada

    Protected objValorBase_Estrada As New dbValorBase_Estrada
    ''' <summary>
    ''' Empty means browsing; the New and Alter buttons set "N" and "A", and only Cancel sets it
    ''' back to empty.
    ''' </summary>
    Private Status As String = ""
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objValorBase_Estrada.limpar()
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)

        ' A new record's exercise defaults to the current calendar year from the system clock.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            With objValorBase_Estrada
                If Status = "N" Then
                    ' Only new records are checked, so an alteration writes over the stored key. A
                    ' count above zero means the year is already stored, and nothing is written.
                    If .VerificaChave(TxtExercicio.Text) > 0 Then
                        MsgBox("Código do Plano de Contas ja Cadastrado!")
                        Exit Sub
                    End If
                End If
                .Gravar(TxtExercicio.Text, TxtValor_Base.Text)

                ' Reached only when Gravar does not throw; after an exception the toolbar stays in
                ' edit mode.
                BotaoInicio(Me.ToolBotoes, Me.Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click

        ' Alteration needs a loaded key, so an empty exercise field blocks entering edit mode.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        Else
            Status = "A"
            BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        End If

    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim i As Integer = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' The first column holds the key. Val yields 0 for non-numeric text.
                objValorBase_Estrada.Carregar(Val(Me.DtGrid.Rows(i).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Suporte Exemplo")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objValorBase_Estrada.DeletaRegistro(TxtExercicio.Text)
                objValorBase_Estrada.limpar()
            End If
            ' The toolbar resets whether or not the deletion was confirmed.
            BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objValorBase_Estrada.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    ''' <summary>
    ''' This runs for BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objValorBase_Estrada.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objValorBase_Estrada.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Previous and Next move relative to the shown year, so they do nothing until a record is
        ' displayed.
        If TxtExercicio.Text <> "" Then
            objValorBase_Estrada.MoveAnterior(TxtExercicio.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objValorBase_Estrada.MoveProximo(TxtExercicio.Text)
        End If
    End Sub


    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Me.PainelConsulta.Visible = False Then
            ' Columns are cleared each time the panel opens, so the grid stays empty until Button1
            ' fills it through AlimentaGrid.
            DtGrid.Columns.Clear()
            Me.PainelConsulta.Top = 30
            Me.PainelConsulta.Left = 3
            BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            Me.PainelConsulta.Visible = True
        Else
            BotaoInicio(Me.ToolBotoes, Me.Frame)
            Me.PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    objValorBase_Estrada.AlimentaGrid(Me.DtGrid)

    End Sub
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' After loading the double-clicked row, this closes the panel and restores the toolbar, as
        ' a second click on Pesquisar does.
        BotaoInicio(Me.ToolBotoes, Me.Frame)
        Me.PainelConsulta.Visible = False
    End Sub
    Private Sub FrmValorBase_Estrada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objValorBase_Estrada.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim chaveAscII As Int16 = Asc(e.KeyChar)
        ' SoNumeros returning 0 marks the key as rejected, and setting Handled keeps it out of the
        ' box.
        chaveAscII = ValidaTextBox.SoNumeros(chaveAscII)
        If chaveAscII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Base_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_Base.TextChanged
        ' Runs on every text change, including changes made by code.
        TextBoxMoedaDecimal(TxtValor_Base)
    End Sub

    Private Sub TxtValor_Base_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Base.KeyPress
        Dim chaveAscII As Int16 = Asc(e.KeyChar)
        ' Uses the same digit filter as the exercise field.
        chaveAscII = ValidaTextBox.SoNumeros(chaveAscII)
        If chaveAscII = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
