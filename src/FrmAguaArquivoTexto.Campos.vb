' Prepares and validates the inputs of a form that builds a water text file. On load it fills the
' lists, primes the reading route and restores the last saved type, folder and message. The
' handlers then keep the controls consistent: choosing "Inovação" clears and locks the folder
' fields, Delete empties a combo, and keypress filters keep the numeric boxes numeric and keep
' Enter out of the message.
Option Explicit On
Imports Arrecadacao.Utilitarios
Imports MySql.Data.MySqlClient

Partial Public Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

    Private Sub FrmAguaArquivoTexto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarregarLeituristas()
        CarregarDataProximaFatura()
        CarregarTipoArrecadacao()

        'Alimentando a rota para o controlar a sequência
        objArquivoTexto.AlimentaRotaLeitura(0)

        ' The combo is filled by CarregarTipoArrecadacao above, so this selection has to run after
        ' that call to find a matching item.
        CmbArrecadacao.SelectedValue = objArquivoTexto.BuscarIDTipoArrecadacao()

        ' GetSetting reads per-user settings under section "Padrao" of "BeldaTia". The default
        ' string "0" is converted to an index, so the first entry is selected until a value has
        ' been saved.
        cmbTipo.SelectedIndex = GetSetting("BeldaTia", "Padrao", "empresa_leitor", "0")

        txtCaminho.Text = GetSetting("BeldaTia", "Padrao", "caminho_remessa_agua_termica", "")
        txtMensagem1.Text = GetSetting("BeldaTia", "Padrao", "instrucoes_carga_agua", "")   ' linha (1)

        'Verificar o exercicio de acordo com o ano para não ficar trocando com os meses que não tem débitos
        txtExercicio.Text = Now.Date.Year

        ' For this firm code the type chosen from BuscarIDTipoArrecadacao stays fixed and cannot
        ' be changed by the user.
        If CadSis.WkCodFirma = 113 Then
            CmbArrecadacao.Enabled = False
        End If
    End Sub

    Private Sub cmbTipo_DropDownClosed(sender As Object, e As EventArgs) Handles cmbTipo.DropDownClosed
        ' The folder is cleared as well as disabled, so the "Inovação" case never sends a stale
        ' path onward. Any other choice unlocks the folder controls again.
        If cmbTipo.SelectedItem = "Inovação" Then
            txtCaminho.Clear()
            txtCaminho.Enabled = False
            btnLocalizar.Enabled = False
            btnLimpar.Enabled = False
        Else
            txtCaminho.Enabled = True
            btnLocalizar.Enabled = True
            btnLimpar.Enabled = True
        End If
    End Sub

    Private Sub cmbTipo_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbTipo.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Pressing Delete assigns -1 to SelectedValue, which is how each combo here is emptied
            ' from the keyboard.
            cmbTipo.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbArrecadacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbArrecadacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbArrecadacao.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbLeiturista_KeyUp_1(sender As Object, e As KeyEventArgs) Handles CmbLeiturista.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbLeiturista.SelectedValue = -1
        End If
    End Sub

    Private Sub btnLocalizar_Click(sender As Object, e As EventArgs) Handles btnLocalizar.Click
        ' SelectedPath means the dialog picks a folder, not a file. Cancelling also empties the
        ' box instead of keeping the old path.
        If openDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtCaminho.Text = openDlg.SelectedPath
        Else
            txtCaminho.Text = ""
        End If
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        txtCaminho.Clear()
    End Sub

    Private Sub CmbLeiturista_KeyUp(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            CmbLeiturista.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim wkOpc As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key code. Marking the event handled then stops that
        ' character from reaching the box.
        wkOpc = ValidaTextBox.SoNumeros(wkOpc)
        If wkOpc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRazao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtRazao.KeyPress
        Dim wkOpc As Short = Asc(e.KeyChar)
        wkOpc = ValidaTextBox.SoNumeros(wkOpc)
        If wkOpc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRota_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim wkOpc As Short = Asc(e.KeyChar)
        wkOpc = ValidaTextBox.SoNumeros(wkOpc)
        If wkOpc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMes.KeyPress
        Dim wkOpc As Short = Asc(e.KeyChar)
        wkOpc = ValidaTextBox.SoNumeros(wkOpc)
        If wkOpc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtMensagem1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMensagem1.KeyPress
        Dim wkOpc As Short = Asc(e.KeyChar)
        ' Code 13 is Enter, so suppressing it keeps the instruction text on one line.
        If wkOpc = 13 Then
            e.Handled = True
        End If
    End Sub

End Class
