' Runs a date-range synchronization from a button. After the user confirms, it shows a loading
' picture and asks the data object for a connection check. Only when that check returns an empty
' string does it call sincronizar with the two picker dates and then close the shared
' conn_internet.
Imports System.Data.OleDb
Public Class FrmNotaEletronica_PagamentoBoletos

    Protected objNotaEletronica_PagamentoBoletos As New dbNotaEletronica_PagamentoBoletos

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim conexao As String = ""
        Dim resultado As String = ""

        If MsgBox("Esta operação poderá levar alguns minutos, Deseja Continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            MsgBox("Operação Cancelada pelo Usuário!")
            Exit Sub
        End If

        PictureCarregando.Visible = True
        ' Refresh paints the picture immediately, because the synchronous work below blocks the UI
        ' thread and would otherwise delay the repaint.
        PictureCarregando.Refresh()

        conexao = objNotaEletronica_PagamentoBoletos.VerificaConexao()

        If conexao = "" Then
            resultado = objNotaEletronica_PagamentoBoletos.sincronizar(TxtDataIni.Value.Date, TxtDataFin.Value.Date)

            PictureCarregando.Visible = False
            PictureCarregando.Refresh()

            conn_internet.Close()

            MsgBox("Operação Concluida com Sucesso!")
        Else
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            MsgBox("Erro ao conectar ao Servidor, Tente novamente mais tarde!")
        End If

    End Sub

End Class
