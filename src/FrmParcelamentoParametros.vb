''' <summary>
''' Maintains installment parameter records, one set per exercise year. All database work goes
''' through the shared objParcelamentoParametros: the form loads, saves, deletes and fills the grid
''' through it, and it is handed the selected grid row's ID. BtIncluir_Click saves, then refreshes
''' DtGrid for the typed year, then calls limpar. BtDeletar_Click follows the same order.
''' Double-clicking a row goes through Carregar to fill the controls. KeyPress handlers stop
''' non-accepted keys from reaching the numeric boxes, and the TextChanged handlers pass the money
''' and percentage boxes through TextBoxMoeda as they change.
''' </summary>
Public Class FrmParcelamentoParametros

    ''' <summary>
    ''' The single data object is created with the form and reused by every handler, so anything it
    ''' keeps lasts until the form closes.
    ''' </summary>
    Protected objParcelamentoParametros As New dbParcelamento_Parametros


    Private Sub FrmParcelamentoParametros_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' AlimentaSistema runs once at load, before limpar, so the controls are set up before the
        ' screen is cleared.
        objParcelamentoParametros.AlimentaSistema()

        objParcelamentoParametros.limpar()
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' The key is turned into its character code and passed to ValidaTextBox.SoNumeros. A
        ' result of 0 marks it as refused, and setting Handled keeps the character out of the box.
        ' The same filter is repeated for every numeric field below.
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMax_Parcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMax_Parcela.KeyPress
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDesc_correcao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesc_correcao.KeyPress
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDesc_multa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesc_multa.KeyPress
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDesc_juros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesc_juros.KeyPress
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so a double-click on an empty area
            ' does nothing.
            Dim num As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            ' Column 0 of the grid holds the record ID. Val then CInt turns a cell such as "12"
            ' into 12, and a non-numeric cell into 0. Any exception is caught and reported with a
            ' fixed message, without detail.
            If num > -1 Then
                'Aqui é onde você carrega os dados para os controles de tela a partir do grid    
                objParcelamentoParametros.Carregar(CInt(Val(DtGrid.Rows(num).Cells(0).Value)))
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtIncluir_Click(sender As Object, e As EventArgs) Handles BtIncluir.Click

        ' Only exercise, maximum installments and final installment are required here. Every other
        ' field is converted directly in the call to Gravar.
        If TxtExercicio.Text <> "" And TxtMax_Parcela.Text <> "" And TxtParcFinal.Text <> "" Then

            ' The person type is saved as F, J or T. If the combo has no selection, T (all)
            ' is saved.
            Dim pessoatxt As String = "T"
            ' The three comparisons are exact text matches, so at most one can succeed. Any other
            ' combo text keeps the default "T".
            If CmbPessoa.Text = "Física" Then
                pessoatxt = "F"
            End If

            If CmbPessoa.Text = "Jurídica" Then
                pessoatxt = "J"
            End If

            If CmbPessoa.Text = "Todas" Then
                pessoatxt = "T"
            End If

            'chama o função grava no banco
            objParcelamentoParametros.Gravar(TxtID.Text, CInt(TxtExercicio.Text), TxtLei.Text, TxtDataLimite.Value.Date, CInt(TxtMax_Parcela.Text), CDec(TxtDesc_correcao.Text), CDec(TxtDesc_multa.Text), CDec(TxtDesc_juros.Text), CmbCorrente.Text, CmbParcelamento.Text, CDec(TxtValorLimite.Text), CDec(TxtJurosMoratorio.Text), CStr(CmbSistema.SelectedValue), TxtParcMoratorio.Text, TxtParcelaAtraso.Text, pessoatxt, CInt(TxtParcFinal.Text))

            'alimenta grid
            objParcelamentoParametros.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))

            'limpar tela
            objParcelamentoParametros.limpar()

            'posiciona focu
            TxtExercicio.Focus()
        Else
            ' The same three fields are named in this message, so it shows whenever any one of
            ' them is blank.
            MsgBox("Exercicio, número minimo e máximo de parcelas obrigatório!")

            TxtExercicio.Focus()
        End If
       
    End Sub

    ''' <summary>
    ''' Leaving the year box reloads the grid for that year, which lets the user browse existing
    ''' parameters before editing. An empty box leaves the grid as it is.
    ''' </summary>
    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus

        'alimenta grid
        If TxtExercicio.Text <> "" Then
            objParcelamentoParametros.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
    End Sub

    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click
        ' TxtID is filled only by loading a record through Carregar. An empty ID means nothing is
        ' selected to delete.
        If TxtID.Text <> "" Then
            ' DefaultButton2 makes "No" the default, so pressing Enter does not delete.
            If MsgBox("Deseja deletar registro selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ' The grid refresh after the delete reads TxtExercicio, so it has to run before
                ' limpar clears the screen.
                objParcelamentoParametros.DeletaRegistro(CInt(TxtID.Text))

                'alimenta grid
                objParcelamentoParametros.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))

                'limpar tela
                objParcelamentoParametros.limpar()
                TxtExercicio.Focus()
            End If
        Else
            MsgBox("Registro não encontrado para exclusão!")
        End If


    End Sub

    ''' <summary>
    ''' TextBoxMoeda is applied to the same box on each text change, for each money or percentage
    ''' field.
    ''' </summary>
    Private Sub TxtDesc_correcao_TextChanged(sender As Object, e As EventArgs) Handles TxtDesc_correcao.TextChanged
        TextBoxMoeda(TxtDesc_correcao)
    End Sub

    Private Sub TxtDesc_multa_TextChanged(sender As Object, e As EventArgs) Handles TxtDesc_multa.TextChanged
        TextBoxMoeda(TxtDesc_multa)
    End Sub

    Private Sub TxtDesc_juros_TextChanged(sender As Object, e As EventArgs) Handles TxtDesc_juros.TextChanged
        TextBoxMoeda(TxtDesc_juros)
    End Sub

    Private Sub TxtValorLimite_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorLimite.KeyPress

        ' Applies the same digit filter as the other numeric boxes, here to the limit value.
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorLimite_TextChanged(sender As Object, e As EventArgs) Handles TxtValorLimite.TextChanged
        TextBoxMoeda(TxtValorLimite)
    End Sub

    Private Sub TxtJurosMoratorio_TextChanged(sender As Object, e As EventArgs) Handles TxtJurosMoratorio.TextChanged
        TextBoxMoeda(TxtJurosMoratorio)
    End Sub

    Private Sub TxtJurosMoratorio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtJurosMoratorio.KeyPress
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Delete key clears the system selection. With no system selected, the help text in
    ''' Button1_Click says the parameter applies to all systems.
    ''' </summary>
    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Button1, Button2 and Button3 only show help text for the field beside them and change no
    ''' data.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MsgBox("Configurar parâmetro para um sistema específico favor selecionar o sistema no combo abaixo, caso contrário o parâmetro será configurado para todos o sistemas(módulos)!", vbInformation)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MsgBox("Cobrar juros moratório a partir da parcela digitada!", vbInformation)
    End Sub

    Private Sub TxtMax_Parcela_TextChanged(sender As Object, e As EventArgs) Handles TxtMax_Parcela.TextChanged

    End Sub

    Private Sub TxtParcMoratorio_TextChanged(sender As Object, e As EventArgs) Handles TxtParcMoratorio.TextChanged

    End Sub

    ''' <summary>
    ''' Applies the same digit filter to the installment number from which late-payment interest
    ''' starts.
    ''' </summary>
    Private Sub TxtParcMoratorio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcMoratorio.KeyPress
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        MsgBox("Informar a quantidade de parcela(s) em atraso para anular os descontos do parcelamento!", vbInformation)
    End Sub

    Private Sub TxtParcelaAtraso_TextChanged(sender As Object, e As EventArgs) Handles TxtParcelaAtraso.TextChanged

    End Sub

    ''' <summary>
    ''' Applies the same digit filter to the number of overdue installments that cancels the
    ''' discounts.
    ''' </summary>
    Private Sub TxtParcelaAtraso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcelaAtraso.KeyPress
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtParcFinal.TextChanged

    End Sub

    ''' <summary>
    ''' Applies the same digit filter to the final installment number, one of the three fields
    ''' required to save.
    ''' </summary>
    Private Sub TxtParcFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcFinal.KeyPress
        Dim keypressed As Short = CShort(Asc(e.KeyChar))
        keypressed = ValidaTextBox.SoNumeros(keypressed)
        If keypressed = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
