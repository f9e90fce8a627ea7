''' <summary>
''' Lists records for an exercise year in a grid, lets the user mark them, and sends the marked set
''' to a report dialog. One dbFiscalImpressaoAlvara object does all the data work: the search fills
''' the grid, the check-all box marks rows, and the print button checks for a selection, builds a
''' string and passes it to FrmRelRespEmissaoAlvara.
''' </summary>
Public Class FrmFiscalImpressaoAlvara

    Protected objFiscalImpressaoAlvara As dbFiscalImpressaoAlvara
    Sub New()
        objFiscalImpressaoAlvara = New dbFiscalImpressaoAlvara
        InitializeComponent()
    End Sub

    Private Sub FrmFiscalImpressaoAlvara_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objFiscalImpressaoAlvara.Limpar()
    End Sub

    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            TxtExercicio.Focus()
            Exit Sub
        Else

            ' If the box was checked, unchecking it raises CheckedChanged, so Marcar(False) runs
            ' before the grid reloads.
            ChTodos.Checked = False

            objFiscalImpressaoAlvara.ALIMENTA_GRID(GridConsulta, GridView1, CInt(TxtExercicio.Text))

        End If

    End Sub

    Private Sub ChTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChTodos.CheckedChanged

        objFiscalImpressaoAlvara.Marcar(ChTodos.Checked)

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim numero As Int16 = Asc(e.KeyChar)
        numero = Arrecadacao.ValidaTextBox.SoNumeros(numero)
        ' SoNumeros returning zero means the key is rejected, so it is swallowed.
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If objFiscalImpressaoAlvara.VerificaMarcacao() = "" Then
            MsgBox("Operação Cancelada - Nenhum Registro Selecionado para Geração!")
            Exit Sub
        Else
            Dim DadosMontados As String = ""

            DadosMontados = objFiscalImpressaoAlvara.MontarImpressao()

            ' An empty build result ends the click with no message.
            If DadosMontados = "" Then
                Exit Sub
            Else
                ' The dialog's default instance keeps its field values between openings, so they
                ' are reset on each print.
                FrmRelRespEmissaoAlvara.TxtExercicio.Text = ""
                FrmRelRespEmissaoAlvara.TxtNumeroAlvara.Text = ""
                FrmRelRespEmissaoAlvara.TxtTipoAlvara.Text = "0"
                FrmRelRespEmissaoAlvara.TxtId.Text = DadosMontados
                FrmRelRespEmissaoAlvara.ShowDialog()

            End If

        End If
    End Sub

End Class
