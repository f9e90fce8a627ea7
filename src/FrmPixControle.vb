''' <summary>
''' Windows form that fills its lookup lists through dbPixControle on load, then on Button2 checks
''' that bank, system and exercise are filled before calling Gerar with them. Trava is called before
''' Gerar and DesTrava after it, while a progress panel is shown. The string Gerar returns picks the
''' message: empty means success, "Erro 1" asks the user to repeat, and any other text is shown as
''' it is.
''' </summary>
Public Class FrmPixControle

    Protected objPixControle As New dbPixControle

    'Chamada da tela
    Private Sub FrmPixControle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objPixControle.AlimentaTipoArrecadacao()
        objPixControle.AlimentaSistema()
        objPixControle.Limpar()
    End Sub

    'TEXTBOX
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress

        Dim Trata As Short = CShort(Asc(e.KeyChar))

        ' A zero back from SoNumeros marks the key as rejected, so it is swallowed.
        Trata = ValidaTextBox.SoNumeros(Trata)

        If Trata = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim Criou As String = ""
        Dim Tipo As String = ""

        ' Each check exits before Trava, so no DesTrava is needed on these paths.
        If CmbBanco.Text = "" Then
            MsgBox("Banco \ Tipo Arrecadação Inválido!")
            Exit Sub
        End If

        If CmbSistema.Text = "" Then
            MsgBox("Sistema \ Módulo Inválido!")
            Exit Sub
        End If

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If

        ' Tipo stays empty unless the annual option is checked.
        If Me.RaLancamentoAnual.Checked = True Then
            Tipo = "Anual"
        End If

        objPixControle.Trava()

        PainelGeracao.Visible = True
        PainelGeracao.Refresh()
        ' Lets the panel paint before the blocking Gerar call.
        My.Application.DoEvents()

        LblGeracao.Text = "Carregando"
        LblGeracao.Refresh()

        LblErro.Text = "Erros: "
        LblErro.Refresh()

        Criou = CStr(objPixControle.Gerar(CInt(CmbBanco.SelectedValue), CInt(CmbSistema.SelectedValue), CInt(TxtExercicio.Text), Tipo, ChUnica.Checked))

        PainelGeracao.Visible = False

        If Criou = "" Then
            MsgBox("Geração Concluída com Sucesso!")
        Else
            If Criou = "Erro 1" Then
                MsgBox("Operação concluida com erros, favor REPETIR A OPERAÇÃO!")
            Else
                MsgBox(Criou)
            End If
        End If

        objPixControle.DesTrava()

    End Sub

End Class
