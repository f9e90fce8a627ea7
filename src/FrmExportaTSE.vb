Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

''' <summary>
''' Imports the candidates and party board file and generates the electoral-court report for a
''' chosen batch and its date range, with every database step delegated to objExporta. The import
''' path runs from BtLocalizar, which fills TxtArquivo, to BtDeletar, which checks and optionally
''' deletes the current WkExercicio records before calling Importar. The report path runs from the
''' batch and type radio buttons, through atualizadatas setting the locked date pickers, to
''' BtConsulta, which calls Consultar.
''' </summary>
Public Class FrmExportaTSE

    ''' <summary>
    ''' One helper instance serves both the import and the report buttons for the life of the form.
    ''' </summary>
    Protected objExporta As New dbExpotacaTSE

    ''' <summary>
    ''' A zero from ValidaTextBox.SoNumeros marks the key as rejected, and setting Handled swallows
    ''' it.
    ''' </summary>
    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click

        Dim ofd As New OpenFileDialog

        ofd.Filter = "All files|*.*" ' Seleciona todos os arquivos
        ofd.Title = "Abrir"
        If ofd.ShowDialog() = DialogResult.OK Then
            TxtArquivo.Text = ofd.FileName
        Else
            ' Cancelling clears the path, so BtDeletar's empty check blocks an import.
            TxtArquivo.Text = ""
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objExporta.Limpar()
        TxtArquivo.Focus()
    End Sub

    ''' <summary>
    ''' If records already exist for WkExercicio, Yes deletes them before importing. No asks whether
    ''' to import over them anyway, and a second No cancels.
    ''' </summary>
    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click

        If TxtArquivo.Text = "" Then
            MsgBox("Favor Selecionar um Arquivo para Importação!")
        Else

            If objExporta.VerificaImportacao(WkExercicio) > 0 Then
                If MsgBox("Consta registros incluidos no exercício de " & WkExercicio & ", deseja substituir?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    PictureCarregando.Visible = True
                    GroupBox1.Enabled = False
                    GroupBox2.Enabled = False
                    objExporta.DeletaRegistro(WkExercicio)
                Else
                    If MsgBox("Deseja Continuar Importação?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        MsgBox("Operação Cancelada!")
                        Exit Sub
                    End If
                End If
            End If

            PictureCarregando.Visible = True
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False

            ' RaTexto.Checked set to False means the CSV format is read.
            If objExporta.Importar(TxtArquivo.Text, RaTexto.Checked) = True Then
                MsgBox("Arquivo importado com sucesso!", MsgBoxStyle.Information)
            Else
                MsgBox("Arquivo não importado!", MsgBoxStyle.Critical)
            End If

            ' Both groups are unlocked again whatever Importar returned.
            PictureCarregando.Visible = False
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
        End If

    End Sub

    Private Sub BtConsulta_Click_1(sender As Object, e As EventArgs) Handles BtConsulta.Click
        Dim Tipo As String = ""

        If RaNotas.Checked Then
            Tipo = "nota"
        Else
            Tipo = "permissionarios"
        End If

        PictureCarregando.Visible = True
        ' Each date is reduced to its short form and padded with a time, so the range covers whole
        ' days from midnight of the first to 23:59:59 of the last.
        objExporta.Consultar(CDate(FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) + " 00:00:00"), CDate(FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) + " 23:59:59"), Tipo)
        PictureCarregando.Visible = False
    End Sub

    ''' <summary>
    ''' These values match the Lote 001 branch of atualizadatas, because RaPrimeiro and RaNotas
    ''' start checked.
    ''' </summary>
    Private Sub FrmExportaTSE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' definir datas;
        TxtDataIni.Value = CDate("2026-07-20")
        TxtDataFin.Value = CDate("2026-10-04")

    End Sub

    Private Sub RaSegundo_CheckedChanged(sender As Object, e As EventArgs) Handles RaSegundo.CheckedChanged
        atualizadatas()
    End Sub

    Private Sub RaPrimeiro_CheckedChanged(sender As Object, e As EventArgs) Handles RaPrimeiro.CheckedChanged
        atualizadatas()
    End Sub

    ''' <summary>
    ''' The pickers are disabled in the designer, so only this method sets the dates, and only while
    ''' RaNotas is checked. For permissionários the last dates stay. Lote 003 has no handler of its
    ''' own, but checking it unchecks another batch button, whose handler then runs the final
    ''' branch.
    ''' </summary>
    Sub atualizadatas()
        ' definir datas;
        If RaPrimeiro.Checked Then
            If RaNotas.Checked Then
                TxtDataIni.Value = CDate("2026-07-20")
                TxtDataFin.Value = CDate("2026-10-04")
            End If
        Else
            If RaSegundo.Checked Then
                If RaNotas.Checked Then
                    TxtDataIni.Value = CDate("2026-10-05")
                    TxtDataFin.Value = CDate("2026-10-31")
                End If
            Else
                If RaNotas.Checked Then
                    TxtDataIni.Value = CDate("2026-07-20")
                    TxtDataFin.Value = CDate("2026-11-30")
                End If
            End If
        End If


    End Sub

    Private Sub RaPermissionarios_CheckedChanged(sender As Object, e As EventArgs) Handles RaPermissionarios.CheckedChanged
        atualizadatas()
    End Sub

    Private Sub RaNotas_CheckedChanged(sender As Object, e As EventArgs) Handles RaNotas.CheckedChanged
        atualizadatas()
    End Sub
End Class
