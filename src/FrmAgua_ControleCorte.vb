' A form for filtering records, reporting on them and saving notifications for checked grid rows,
' all through one shared objAgua_ControleCorte instance. Button1 validates the date range and
' minimum count, then calls ConsultaDivida with the filter fields. Button2 calls DeletaDados and
' GravaExtrato and, unless the result is "Erro", shows a Stimulsoft report keyed by the returned
' code. BtnGerarNotificacao calls GravarNotificacao for each checked row and stores the resulting
' id range in id_inicial and id_final, which Button3 later passes to ImprimirNotificacao.
Imports DevExpress.XtraSplashScreen

Public Class FrmAgua_ControleCorte
    Protected objAgua_ControleCorte As New dbAgua_ControleCorte
    ''' <summary>
    ''' Writes opcao into the "seleciona" cell of every row; ChTodos_Click uses it so one checkbox
    ''' checks or clears the whole grid.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each dgRow As Windows.Forms.DataGridViewRow In GridItens.Rows
            If opcao = True Then
                dgRow.Cells("seleciona").Value = True
            Else
                dgRow.Cells("seleciona").Value = False
            End If
        Next
    End Sub
    Private Sub FrmAgua_ControleCorte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objAgua_ControleCorte.limpar()
    End Sub

    Private Sub TxtQtd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtQtd.KeyPress
        ' SoNumeros returns 0 for a rejected key, and setting Handled drops that character, so
        ' typed input stays numeric for the CInt in Button1_Click.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only the date parts are compared, so equal days pass whatever the time.
        If TxtDataIni.Value.Date > TxtDataFin.Value.Date Then
            MsgBox("Erro - Data Inicial Menor que Data Final!")
            Exit Sub
        End If
        If TxtQtd.Text = "" Then
            MsgBox("Quantidade Mímina de Parcelas Vencidas Obrigatório!")
            Exit Sub
        End If
        ' The query runs on the UI thread, so Refresh is needed to paint the loading picture
        ' before the call blocks.
        BtnGerarNotificacao.Enabled = False
        ' Setting Checked in code does not raise Click, so this line does not call MarcarTodos.
        ChTodos.Checked = True
        Grupo1.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        objAgua_ControleCorte.ConsultaDivida(TxtDataIni.Value.Date, TxtDataFin.Value.Date, CInt(TxtQtd.Text), TxtRazao.Text, TxtRota.Text)
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        BtnGerarNotificacao.Enabled = True
        Grupo1.Enabled = True
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If GridItens.Rows.Count > 0 Then
            Dim gr As String = ""
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            ' Clears this user's previous data before GravaExtrato writes new data; gr is either
            ' "Erro" or a code that must parse with CInt below.
            objAgua_ControleCorte.DeletaDados(WkCodUsuario)
            gr = objAgua_ControleCorte.GravaExtrato(TxtDataIni.Value.Date, TxtDataFin.Value.Date)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            If gr <> "Erro" Then
                Dim rel As New Stimulsoft.Report.StiReport()
                rel.Load(wk_caminho_rel & "\rel_agua_controlecorte.mrt")
                rel.Dictionary.Databases.Clear()
                rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                rel.Dictionary.Variables("tipo_consulta").Value = TxtDataIni.Value.Date & " até " & TxtDataFin.Value.Date
                rel.Dictionary.Variables("atualizado").Value = TxtQtd.Text
                rel("wuser") = WkCodUsuario
                rel("wcodigogeracao") = CInt(gr)

                rel.Compile()
                rel.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Bounds of the last saved batch of notifications, reset to 1 at each run and read by
    ''' Button3_Click.
    ''' </summary>
    Dim id_inicial As Integer = 1
    Dim id_final As Integer = 1
    Private Sub BtnGerarNotificacao_Click(sender As Object, e As EventArgs) Handles BtnGerarNotificacao.Click
        Try
            BtnGerarNotificacao.Enabled = False
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Application.DoEvents()

            id_inicial = 1
            id_final = 1
            Dim cadastro As Integer = 0 : Dim count As Integer = 0
            For Each row As Windows.Forms.DataGridViewRow In GridItens.Rows
                ' The loop stops at the first -1, and count only counts saved rows, so rows saved
                ' before a failure stay saved.
                If row.Cells("seleciona").Value = True Then
                    cadastro = objAgua_ControleCorte.GravarNotificacao(CDbl(row.Cells("cadastro").Value), TxtDataIni.Value, TxtDataFin.Value, Date.Now, WkCodUsuario)
                    If cadastro = -1 Then
                        Exit For
                    Else
                        count += 1
                    End If
                End If
            Next
            Application.DoEvents()
            SplashScreenManager.CloseForm()
            ' If no row was checked cadastro stays 0, and after a failure it is -1, so in both
            ' cases the range keeps its reset value of 1 to 1.
            If cadastro > 0 Then

                ' Assumes the returned ids are consecutive: with three saved rows and a last id of
                ' 120, the range is 118 to 120.
                id_inicial = cadastro - count + 1
                id_final = cadastro

                If MsgBox("Deseja emitir notificações?", vbYesNo) = MsgBoxResult.Yes Then
                    GrupoImprimir.Visible = True
                    BtnGerarNotificacao.Enabled = False
                End If
            End If
        Catch ex As Exception
            ' Re-enables the button so the user can retry; on success it stays disabled until a
            ' new query.
            SplashScreenManager.CloseForm(False)
            BtnGerarNotificacao.Enabled = True
            MsgBox("Erro ao gravar notificações! Parte das notificações pode ter sido gravada." & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub ChTodos_Click(sender As Object, e As EventArgs) Handles ChTodos.Click
        MarcarTodos(ChTodos.Checked)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Prints the range from the last successful run, or 1 to 1 if none was saved.
        objAgua_ControleCorte.ImprimirNotificacao(id_inicial, id_final, RaResumida.Checked)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        GrupoImprimir.Visible = False
    End Sub

End Class
