''' <summary>
''' Lets the user attach logradouros to a leiturista's rota with an order number, and remove them.
''' Every data call goes through the single objAguaRotaLeitura instance: on load it fills the lists,
''' and after each add or delete it reloads the grid for the chosen leiturista and rota. The code
''' box and the logradouro combo update each other, so either one can be used to pick a street. Key
''' filters limit the code, rota and sequence boxes to the keys ValidaTextBox.SoNumeros accepts.
''' </summary>
Public Class FrmAguaRotaLeitura

    ''' <summary>
    ''' Every handler in the form goes through this one instance, and no data sources are assigned
    ''' anywhere else in the form's code.
    ''' </summary>
    Protected objAguaRotaLeitura As New DbAguaRotaLeitura

    Private Sub TxtCod_Logradouro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress

        Dim nKey As Short

        ' Any key that SoNumeros maps to 0 is dropped by setting Handled, so it never reaches the
        ' box.
        nKey = Asc(e.KeyChar)
        nKey = ValidaTextBox.SoNumeros(nKey)
        If (nKey = 0) Then e.Handled = True

    End Sub

    Private Sub TxtCod_Logradouro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Logradouro.LostFocus

        If TxtCod_Logradouro.Text <> "" Then
            ' Leaving the box with a code selects that logradouro; the combo's change handlers
            ' then write its value back into the box.
            CmbLogradouro.SelectedValue = CInt(TxtCod_Logradouro.Text)
        End If

    End Sub

    Private Sub TxtCod_Logradouro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Logradouro.TextChanged

        If TxtCod_Logradouro.Text = "" Then
            ' Emptying the code clears the combo selection with -1.
            CmbLogradouro.SelectedValue = -1
        End If

    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogradouro.SelectedIndexChanged

        Try
            ' The implicit conversion of SelectedValue to text can fail, for example while nothing
            ' is selected; the error is ignored and the box keeps its text.
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbLogradouro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogradouro.TextChanged

        Try
            ' Text typed into the combo syncs the code box in the same way.
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmAguaRotaLeitura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both lists are filled before Limpar resets the fields.
        objAguaRotaLeitura.AlimentaLeiturista()
        objAguaRotaLeitura.AlimentaLogradouro()
        objAguaRotaLeitura.Limpar()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim nseq As Integer = 0

        ' The required fields are checked in order, and the first empty one gets focus and stops
        ' the add.
        If CmbCodigo_Leiturista.Text = "" Then
            MsgBox("Favor Selecionar Leiturista!")
            CmbCodigo_Leiturista.Focus()
            Return
        End If
        If TxtRota.Text = "" Then
            MsgBox("Código da Rota Obrigatória!")
            TxtRota.Focus()
            Return
        End If
        If CmbLogradouro.Text = "" Then
            MsgBox("Logradouro Inválido para Inclusão!")
            CmbLogradouro.Focus()
            Return
        End If

        ' Duplicates are matched on leiturista and logradouro only, so a logradouro can't sit on
        ' two rotas of the same leiturista.
        If objAguaRotaLeitura.BuscaDuplicidade(CmbCodigo_Leiturista.SelectedValue, CmbLogradouro.SelectedValue) > 0 Then
            MsgBox("Logradouro já cadastrado para Leiturista Selecionado!")
            Return
        End If

        Try
            If TxtSequencia.Text = "" Then
                ' An empty sequence means append: if BuscaSequencia returns 7, the new entry gets
                ' 8.
                nseq = objAguaRotaLeitura.BuscaSequencia(CmbCodigo_Leiturista.SelectedValue, TxtRota.Text) + 1
            Else
                'alterar sequencia na rota
                objAguaRotaLeitura.AlterarSequencia(CmbCodigo_Leiturista.SelectedValue, TxtRota.Text, TxtSequencia.Text)
                ' With a sequence given, AlterarSequencia runs at that position first, and then
                ' the new entry takes that number.
                nseq = TxtSequencia.Text
            End If
        Catch ex As Exception
            ' A failed lookup or shift adds nothing, so no sequence is given twice.
            MsgBox(ex.Message)
            Return
        End Try

        'inclui logradouro na rota
        objAguaRotaLeitura.Incluir(CmbCodigo_Leiturista.SelectedValue, CmbLogradouro.SelectedValue, nseq, TxtRota.Text)

        'alimenta grid
        objAguaRotaLeitura.AlimentaGrid(CmbCodigo_Leiturista.SelectedValue, TxtRota.Text)

        ' Clearing the code also clears the combo through its TextChanged handler, ready for the
        ' next entry.
        TxtCod_Logradouro.Text = ""
        TxtSequencia.Text = ""
        TxtCod_Logradouro.Focus()

    End Sub

    Private Sub CmbCodigo_Leiturista_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCodigo_Leiturista.SelectedIndexChanged
        Try
            ' The grid reloads only when the leiturista value is 0 or more and a rota is typed;
            ' any error while the combo is changing is ignored.
            If CmbCodigo_Leiturista.SelectedValue >= 0 And TxtRota.Text <> "" Then
                objAguaRotaLeitura.AlimentaGrid(CmbCodigo_Leiturista.SelectedValue, TxtRota.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbCodigo_Leiturista_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCodigo_Leiturista.TextChanged
        Try
            If CmbCodigo_Leiturista.SelectedValue >= 0 And TxtRota.Text <> "" Then
                objAguaRotaLeitura.AlimentaGrid(CmbCodigo_Leiturista.SelectedValue, TxtRota.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        'Verificar se tem linha selecionada
        If GridRota.RowCount > 0 Then
            If MsgBox("Deseja Excluir registro Selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ' The row to delete is identified by the current leiturista plus cells 0, 1 and 3
                ' of the first selected row, and the grid is reloaded afterwards.
                objAguaRotaLeitura.Excluir(CmbCodigo_Leiturista.SelectedValue, GridRota.Rows(GridRota.SelectedRows(0).Index).Cells(0).Value.ToString, GridRota.Rows(GridRota.SelectedRows(0).Index).Cells(1).Value.ToString, GridRota.Rows(GridRota.SelectedRows(0).Index).Cells(3).Value.ToString)
                objAguaRotaLeitura.AlimentaGrid(CmbCodigo_Leiturista.SelectedValue, TxtRota.Text)
            End If
        End If
    End Sub

    Private Sub TxtRota_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRota.TextChanged

    End Sub

    Private Sub TxtRota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim nKey As Short

        nKey = Asc(e.KeyChar)
        ' This applies the same key filter to the rota.
        nKey = ValidaTextBox.SoNumeros(nKey)
        If (nKey = 0) Then e.Handled = True
    End Sub

    Private Sub GridRota_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridRota.CellContentClick

    End Sub

    Private Sub TxtRota_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRota.LostFocus
        ' Leaving the rota box reloads the grid under the same condition as the leiturista
        ' handlers, but here any error is not caught.
        If CmbCodigo_Leiturista.SelectedValue >= 0 And TxtRota.Text <> "" Then
            objAguaRotaLeitura.AlimentaGrid(CmbCodigo_Leiturista.SelectedValue, TxtRota.Text)
        End If
    End Sub

    Private Sub TxtSequencia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSequencia.TextChanged

    End Sub

    Private Sub TxtSequencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSequencia.KeyPress
        Dim nKey As Short

        nKey = Asc(e.KeyChar)
        ' This applies the same key filter to the sequence, so the text can be converted to a
        ' number on add.
        nKey = ValidaTextBox.SoNumeros(nKey)
        If (nKey = 0) Then e.Handled = True
    End Sub

End Class
