' Lets the user pick a state, presenter code and movement date, run a query through a shared
' dbProtestoConfirmacaoRemessa object, then import records for that date. Load resets the object
' and fills the presenter code; the first button queries; the second imports.
Imports System.Windows.Forms

Public Class FrmProtestoConfirmacaoRemessa


    ''' <summary>
    ''' The one object shared by Load, the query button and the import button, so all three act on
    ''' the same state.
    ''' </summary>
    Protected objProtestoConfirmacao As New dbProtestoConfirmacaoRemessa


    Private Sub dtDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged
        ' Picking a date copies its text into TxtDataMovimento, which is the value both buttons
        ' read.
        TxtDataMovimento.Text = dtDataInicial.Text
    End Sub

    Private Sub TxtDataMovimento_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataMovimento.TextChanged

    End Sub

    Private Sub TxtDataMovimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataMovimento.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' SoNumeros returning 0 marks a rejected key, and setting Handled stops it from reaching
        ' the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Adds the date slashes as the user types, e.g. after "12" (length 2) a digit key first
        ' appends "/", giving "12/3"; the same happens at length 5. Backspace (8) and rejected
        ' keys add nothing.
        If (Len(TxtDataMovimento.Text) = 2 Or Len(TxtDataMovimento.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataMovimento.Text = TxtDataMovimento.Text + "/"
            TxtDataMovimento.SelectionStart = Len(TxtDataMovimento.Text) + 1
        End If
    End Sub
    Private Sub TxtDataMovimento_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtDataMovimento.LostFocus
        Call CadSis.ValidaData(TxtDataMovimento, TxtDataMovimento.Text)
    End Sub


    Private Sub FrmProtestoConfirmacaoRemessa_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        objProtestoConfirmacao.Limpar()
        TxtApresentante.Text = objProtestoConfirmacao.BuscaCodigoBP
        TxtUF.Text = "SP"

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtUF.Text = "" Or TxtApresentante.Text = "" Or TxtDataMovimento.Text = "" Then
            MsgBox("Favor Preencher Todos os Campos para Efetuar o Consumo WEBService!")
            Exit Sub
        End If


        ' The grid is cleared before each new query.
        GridItens.DataSource = Nothing
        objProtestoConfirmacao.ConsultaConfirmacaoRemessa(TxtUF.Text, TxtApresentante.Text, TxtDataMovimento.Text)


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim MsgRetorno As String = ""

        ' Disabled during import; Finally re-enables it on every exit, including the empty-grid
        ' return and exceptions.
        Button2.Enabled = False
        Try

            'SE NÃO HOUVER LINHAS
            If GridItens.Rows.Count = 0 Then
                MsgBox("Nenhum Registro encontrado para importação!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'CONFIRMAR IMPORTAÇÃO
            If MsgBox("Deseja Iniciar a Importação dos Registros?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' CDate throws if the text is not a date. An empty return means success; anything
                ' else is shown as the message.
                MsgRetorno = objProtestoConfirmacao.importar(CDate(TxtDataMovimento.Text))

                If MsgRetorno = "" Then
                    MsgBox("Importação Realizada com Sucesso!")
                Else
                    MsgBox(MsgRetorno)
                End If

            Else
                MsgBox("Operação Cancelada!")
            End If

        Finally
            Button2.Enabled = True
        End Try

    End Sub
End Class
