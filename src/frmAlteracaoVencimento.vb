''' <summary>
''' A due-date change screen that routes every action through one dbAlteracaoVencimento object kept
''' for the form's lifetime. On load it fills the system list and resets the fields. The consult
''' button passes the chosen system and the typed filters to AlimentaTributos. Grid edits in column
''' 10 are checked as dates and committed at once. A confirmed Button1 click calls Alterar, and only
''' an empty result clears the grid and fields.
''' </summary>
Public Class FrmAlteracaoVencimento
    Protected objAlteracaoVencimento As New dbAlteracaoVencimento
    Private Sub FrmAlteracaoVencimento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objAlteracaoVencimento.AlimentaSistema()
        objAlteracaoVencimento.Limpar()
    End Sub
    Private Sub TxtSeqSistema_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSeqSistema.KeyPress
        Dim vAscII As Int16
        vAscII = Asc(e.KeyChar)
        ' Only a code that SoNumeros maps to 0 is swallowed; the converted value is never written
        ' back to e.KeyChar, so accepted keys reach the box unchanged.
        vAscII = ValidaTextBox.SoNumeros(vAscII)
        If vAscII = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim vAscII As Int16
        vAscII = Asc(e.KeyChar)
        vAscII = ValidaTextBox.SoNumeros(vAscII)
        If vAscII = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim vAscII As Int16
        vAscII = Asc(e.KeyChar)
        vAscII = ValidaTextBox.SoNumeros(vAscII)
        If vAscII = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim vAscII As Int16
        vAscII = Asc(e.KeyChar)
        vAscII = ValidaTextBox.SoNumeros(vAscII)
        If vAscII = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxTCdDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxTCdDivida.KeyPress
        Dim vAscII As Int16
        vAscII = Asc(e.KeyChar)
        vAscII = ValidaTextBox.SoNumeros(vAscII)
        If vAscII = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSubDivida.KeyPress
        Dim vAscII As Int16
        vAscII = Asc(e.KeyChar)
        vAscII = ValidaTextBox.SoNumeros(vAscII)
        If vAscII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btConsultar_Click(sender As Object, e As EventArgs) Handles btConsultar.Click
        ' Filter boxes go over as raw text, empty ones included, so any rule about which filters
        ' are required lives in AlimentaTributos.
        objAlteracaoVencimento.AlimentaTributos(CStr(CmbSistema.SelectedValue), TxtSeqSistema.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxTCdDivida.Text, TxtSubDivida.Text)
    End Sub
    Private Sub DataGridDetalhes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridDetalhes.CellContentClick
    End Sub
    Private Sub DataGridDetalhes_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridDetalhes.CellValidating
        ' Column 10 is the only column checked here; text such as "abc" clears the cell and
        ' cancels, keeping focus until a date or nothing is entered.
        If e.ColumnIndex = 10 Then
            ' Empty text is accepted, which lets a date be erased.
            If CStr(e.FormattedValue) <> "" Then
                If Not IsDate(e.FormattedValue) Then
                    DataGridDetalhes.CurrentCell.Value = Nothing
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    Private Sub DataGridDetalhes_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridDetalhes.CurrentCellDirtyStateChanged
        If DataGridDetalhes.IsCurrentCellDirty Then
            ' Each change is committed at once so that CurrentCell.Value holds the typed text.
            DataGridDetalhes.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim vRetorno As String = ""
        If MsgBox("Confirma Alteração de Vencimento do(s) Registro(s) Acima?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            ' The result is turned into a string; an empty string means success, and any other
            ' value leaves the grid and fields untouched with no message from this form.
            vRetorno = CStr(objAlteracaoVencimento.Alterar())

            If vRetorno = "" Then
                MsgBox("Operação Concluida com Sucesso!")
                ' The rows are cleared here before Limpar resets the other fields.
                DataGridDetalhes.Rows.Clear()
                objAlteracaoVencimento.Limpar()
            End If
        Else
            MsgBox("Operação Cancelada!")
        End If
    End Sub
End Class
