''' <summary>
''' Loads data through a single dbAguaVincularParcelamento object when the form opens, and again on
''' Button1 using the current parcel, month and year values. Button2 saves through that same object
''' after two checks, and Button3 closes the form.
''' </summary>
Public Class FrmAguaVincularParcelamento

    ''' <summary>
    ''' Every handler shares this one instance, so loading and saving both go through the same
    ''' object.
    ''' </summary>
    Protected objAguaVincularParcelamento As New dbAguaVincularParcelamento

    Private Sub FrmAguaVincularParcelamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objAguaVincularParcelamento.CarregaDados(TxtParcelamento.Text, TxtParcela.Value, TxtMes.Value, TxtAno.Value)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' This repeats the Load call, so the data follows whatever values are in the fields right
        ' now.
        objAguaVincularParcelamento.CarregaDados(TxtParcelamento.Text, TxtParcela.Value, TxtMes.Value, TxtAno.Value)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Me.Close()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim txtReturn As String = ""

        ' Saving stops when the grid has no rows or the parcelamento field is empty, and both
        ' cases show the same message.
        If GridItens.RowCount = 0 Then
            MsgBox("Não foi possivel concluir operação!")
            Exit Sub
        End If

        If TxtParcelamento.Text = "" Then
            MsgBox("Não foi possivel concluir operação!")
            Exit Sub
        End If

        txtReturn = objAguaVincularParcelamento.Gravar(TxtParcelamento.Text, TxtCadastro.Text, TxtQtdParcelas.Text)

        ' An empty return from Gravar counts as success and closes the form, while any other text
        ' shows an error and leaves the form open.
        If txtReturn = "" Then
            MsgBox("Operação Concluida com sucesso!")
            Me.Close()
        Else
            MsgBox("Ocorreu algum erro na gravação. Contate o suporte técnico!")
        End If

    End Sub

End Class
