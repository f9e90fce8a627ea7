' Windows form that imports a chosen file through one shared objExporta and queries stored records
' between two dates. Importing first checks whether records already exist for WkExercicio and lets
' the user replace them, append to them or cancel. Querying passes objExporta a type taken from
' the notes/permit-holders radio pair. The date pickers are preset on load and reset by
' atualizadatas whenever a period or type radio button changes.
Imports MySql.Data.MySqlClient
Imports Arrecadacao.CadSis

Public Class FrmExportaTSE
    ''' <summary>
    ''' Every handler below calls this single instance, so Limpar, Importar and Consultar all act on
    ''' the same object.
    ''' </summary>
    Protected objExporta As New dbExpotacaTSE

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns zero for characters it rejects, and setting Handled then discards the
        ' keystroke.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim openFD As OpenFileDialog = New OpenFileDialog()
        openFD.Filter = "All files|*.*"
        openFD.Title = "Abrir"
        If (openFD.ShowDialog() = DialogResult.OK) Then
            TxtArquivo.Text = openFD.FileName
        Else
            TxtArquivo.Text = ""
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objExporta.Limpar()

        TxtArquivo.Focus()

    End Sub

    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click

        If TxtArquivo.Text = "" Then
            MsgBox("Favor Selecionar um Arquivo para Importação!")
            Return
        End If

        ' A positive count means data already exists for WkExercicio. Yes deletes it before
        ' importing. No asks whether to import on top of the existing rows or stop.
        If objExporta.VerificaImportacao(WkExercicio) > 0 Then
            If MsgBox("Consta registros incluidos no exercício de " & WkExercicio & ", deseja substituir?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                PictureCarregando.Visible = True
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                objExporta.DeletaRegistro(WkExercicio)
            Else

                If MsgBox("Deseja Continuar Importação?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    MsgBox("Operação Cancelada!")
                    Return
                End If

            End If
        End If

        PictureCarregando.Visible = True
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ' RaTexto.Checked is passed to Importar as a flag. The controls are re-enabled after
        ' either result.
        If objExporta.Importar(TxtArquivo.Text, RaTexto.Checked) = True Then
            MsgBox("Arquivo importado com sucesso!", MsgBoxStyle.Information)
        Else
            MsgBox("Arquivo não importado!", MsgBoxStyle.Critical)
        End If

        PictureCarregando.Visible = False
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True

    End Sub

    Private Sub BtConsulta_Click_1(sender As Object, e As EventArgs) Handles BtConsulta.Click
        Dim Tipo As String = ""
        If RaNotas.Checked = True Then
            Tipo = "nota"
        Else
            Tipo = "permissionarios"
        End If
        PictureCarregando.Visible = True
        ' Each picker value is cut to its date and then widened from 00:00:00 to 23:59:59, so
        ' records from the whole final day are included.
        objExporta.Consultar(CDate(FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00"), CDate(FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 23:59:59"), Tipo)
        PictureCarregando.Visible = False

    End Sub

    Private Sub FrmExportaTSE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtDataIni.Value = CDate("2024-07-20")
        TxtDataFin.Value = CDate("2024-10-06")
    End Sub

    Private Sub RaSegundo_CheckedChanged(sender As Object, e As EventArgs) Handles RaSegundo.CheckedChanged
        atualizadatas()
    End Sub

    Private Sub RaPrimeiro_CheckedChanged(sender As Object, e As EventArgs) Handles RaPrimeiro.CheckedChanged
        atualizadatas()
    End Sub
    Sub atualizadatas()
        ' The first period gives permit holders an open start so earlier records are included. The
        ' second period uses the same range for both types.
        If RaPrimeiro.Checked = True Then
            If RaNotas.Checked = True Then
                TxtDataIni.Value = CDate("2024-07-20")
                TxtDataFin.Value = CDate("2024-10-06")
            Else
                TxtDataIni.Value = CDate("1900-01-01")
                TxtDataFin.Value = CDate("2024-10-06")
            End If
        Else
            If RaNotas.Checked = True Then
                TxtDataIni.Value = CDate("2024-10-07")
                TxtDataFin.Value = CDate("2024-10-31")
            Else
                TxtDataIni.Value = CDate("2024-10-07")
                TxtDataFin.Value = CDate("2024-10-31")
            End If
        End If

    End Sub
    ''' <summary>
    ''' In a radio group, both the button being cleared and the one being checked raise
    ''' CheckedChanged. Because atualizadatas only sets fixed values, running it twice gives the
    ''' same result.
    ''' </summary>
    Private Sub RaPermissionarios_CheckedChanged(sender As Object, e As EventArgs) Handles RaPermissionarios.CheckedChanged
        atualizadatas()
    End Sub

    Private Sub RaNotas_CheckedChanged(sender As Object, e As EventArgs) Handles RaNotas.CheckedChanged
        atualizadatas()
    End Sub
End Class
