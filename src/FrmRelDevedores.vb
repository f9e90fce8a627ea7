' Builds and shows a debtor report from the options on this form. On load, the dbRelDevedores
' helper fills the system list and clears the fields. Button1 locks the inputs, has the helper
' fill temporary data for the current user, can trim that data by installment count, then picks a
' Stimulsoft template from the radio buttons. The code that GeraTemp returns is kept in retorno
' and passed to the report. Later clicks reuse it until Button2 clears it and unlocks the inputs.
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Imports DevExpress.XtraSplashScreen
Public Class FrmRelDevedores
    Protected objRelDevedores As New dbRelDevedores
    ''' <summary>
    ''' Empty means nothing has been generated yet. Otherwise it holds the generation code from
    ''' GeraTemp, or "Erro", which lasts until Button2 resets it.
    ''' </summary>
    Dim retorno As String = ""
    Private Sub FrmRelDevedores_Load(sender As Object, e As EventArgs) Handles Me.Load
        objRelDevedores.AlimentaSistema()
        objRelDevedores.limpar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim correcao As String = ""
        Dim multa As String = ""
        Dim juros As String = ""

        ' Paired with Destravar in Button2_Click, which is also the only place retorno is cleared.
        objRelDevedores.Travar()

        SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
        ' Lets the wait form paint before the blocking database work below.
        Application.DoEvents()

        ' Generation runs only on the first click after a reset. Later clicks reopen the report
        ' for the same code.
        If retorno = "" Then
            ' Removes this user's earlier rows before GeraTemp writes new ones.
            objRelDevedores.DeletaDados(WkCodUsuario)

            retorno = objRelDevedores.GeraTemp(CStr(CmbSistema.SelectedValue), TxtVencimento.Value.Date, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, CmbBairro.Text, ChDivida.Checked, TxtCadIni.Text, TxtCadFin.Text, ChExecutados.Checked, TxtExercicioIni.Text, TxtExercicioFin.Text, TxtQtdParcelas.Text, ChParcelamento.Checked, ChSimples.Checked)
            ' Trimming runs only when an installment count was typed and generation worked. For
            ' example, "3" calls DeleteConsulta with 3, while text that fails TryParse sets
            ' retorno to "Erro" and no report opens.
            If TxtQtdParcelas.Text <> "" AndAlso retorno <> "Erro" Then

                Dim qtdParcelas As Integer
                If Integer.TryParse(TxtQtdParcelas.Text, qtdParcelas) Then
                    objRelDevedores.DeleteConsulta(CDbl(retorno), qtdParcelas)
                Else
                    retorno = "Erro"
                End If
            End If
        End If

        ' Closed before either the report or the error message is shown.
        SplashScreenManager.CloseForm(False, True)

        If retorno <> "Erro" Then
            Dim report As New StiReport
            ' Templates are chosen in this order: installment count first (RaNome picks the
            ' address variant), then RaCadTotal, then detailed or by-name, then grouped. For
            ' example, with no count and RaAgrupado plus RaOrdemNome checked,
            ' rel_devedores_agrupado_alfa.mrt is loaded.
            If TxtQtdParcelas.Text <> "" Then
                If RaNome.Checked = True Then
                    report.Load(wk_caminho_rel + "\rel_devedores_parcela_endereco.mrt")
                Else
                    report.Load(wk_caminho_rel + "\rel_devedores_parcela.mrt")
                End If
            Else
                If RaCadTotal.Checked = True Then
                    report.Load(wk_caminho_rel + "\rel_devedores_cadastro.mrt")
                Else
                    If RaAgrupado.Checked = False Then
                        If RaDetalhado.Checked = True Then
                            report.Load(wk_caminho_rel & "\rel_devedores.mrt")
                        Else
                            report.Load(wk_caminho_rel & "\rel_devedores_nome.mrt")
                        End If
                    Else
                        If RaOrdemNome.Checked = True Then
                            report.Load(wk_caminho_rel & "\rel_devedores_agrupado_alfa.mrt")
                        Else
                            report.Load(wk_caminho_rel & "\rel_devedores_agrupado.mrt")
                        End If
                    End If
                End If
            End If
            ' Replaces any connections saved in the template with one connection named
            ' "fonte_dados" built from rel_caminho.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

            ' Each checkbox becomes S or N. Checking correction and interest but not fine gives
            ' "Corre: S Multa: N Juros: S".
            If ChCorrecao.Checked = True Then correcao = "S" Else correcao = "N"
            If ChMulta.Checked = True Then multa = "S" Else multa = "N"
            If ChJuros.Checked = True Then juros = "S" Else juros = "N"

            report.Dictionary.Variables("tipo_consulta").Value = "à Receber"
            report.Dictionary.Variables("atualizado").Value = "Corre: " & correcao & " Multa: " & multa & " Juros: " & juros & "   Valor Atualizado até: " & TxtVencimento.Text

            ' Passes the user code and the numeric generation code, so the report reads the rows
            ' made by this run.
            report("wuser") = WkCodUsuario
            report("wcodigogeracao") = CInt(retorno)
            report.Compile()
            report.Show()
        Else
            MsgBox("Erro na geração do relatório!")
        End If
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        ' Delete clears the selection, which also raises SelectedIndexChanged.
        If e.KeyCode = Keys.Delete Then CmbSistema.SelectedIndex = -1
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            ' Reloads the neighbourhood list for the chosen system. ChSimples shows only for
            ' systems 3 and 4; otherwise it is hidden and unchecked so GeraTemp gets False. Any
            ' exception here is ignored.
            objRelDevedores.AlimentaBairro(CInt(CmbSistema.SelectedValue))
            If CmbSistema.SelectedValue = 3 Or CmbSistema.SelectedValue = 4 Then
                ChSimples.Visible = True
            Else
                ChSimples.Visible = False
                ChSimples.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbBairro_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbBairro.KeyUp
        If e.KeyCode = Keys.Delete Then CmbBairro.SelectedIndex = -1
    End Sub

    Private Sub TxtCadIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadIni.KeyPress
        ' When ValidaTextBox.SoNumeros returns 0, the key is marked handled and the character is
        ' not entered. The same filter guards the other range fields.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadFin.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadIni_TextChanged(sender As Object, e As EventArgs) Handles TxtCadIni.TextChanged

    End Sub

    Private Sub TxtExercicioIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicioIni.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicioIni_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicioIni.TextChanged

    End Sub

    Private Sub TxtExercicioFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicioFin.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicioFin_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicioFin.TextChanged

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Clearing retorno makes the next Button1 click generate fresh data.
        retorno = ""
        objRelDevedores.Destravar()
        CmbSistema.Focus()
    End Sub

    Private Sub RaAgrupado_CheckedChanged(sender As Object, e As EventArgs) Handles RaAgrupado.CheckedChanged
        ' GroupBox8 is enabled only for the grouped layout, the only branch that reads
        ' RaOrdemNome.
        GroupBox8.Enabled = True
    End Sub

    Private Sub RaDetalhado_CheckedChanged(sender As Object, e As EventArgs) Handles RaDetalhado.CheckedChanged
        GroupBox8.Enabled = False
    End Sub

    Private Sub RaNome_CheckedChanged(sender As Object, e As EventArgs) Handles RaNome.CheckedChanged
        GroupBox8.Enabled = False
    End Sub

    Private Sub RaCadTotal_CheckedChanged(sender As Object, e As EventArgs) Handles RaCadTotal.CheckedChanged
        GroupBox8.Enabled = False
    End Sub
End Class
