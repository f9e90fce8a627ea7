''' <summary>
''' Windows form for reversing the payment posting ("baixa") of a DAM. On load, objExclusaoBaixaDam
''' fills the contributor list and clears the screen. Button1 queries debts by DAM number or
''' contributor. btExcluir takes the selected grid row and checks that a movement is open and that
''' the exclusion date falls after the closed date. After the user confirms, it records the
''' reversal, optionally authenticates it through objGeral, and re-runs the same query.
''' </summary>
Public Class FrmExclusaoBaixaDam
    Protected objExclusaoBaixaDam As New dbExclusaoBaixaDam
    Protected objGeral As New dbGeral

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Blocks only when both fields are empty, so either one alone is enough to query.
        If TxtDam.Text = "" And CmbContribuinte.Text = "" Then
            MsgBox("Numero da Dam ou Contribuinte Obrigatório para Consulta!")
            Exit Sub
        Else
            objExclusaoBaixaDam.ConsultaDivida(TxtDam.Text, CmbContribuinte.SelectedValue)
        End If
    End Sub

    Private Sub FrmExclusaoBaixaDam_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objExclusaoBaixaDam.AlimentaContribuinte()
        objExclusaoBaixaDam.Limpar()
    End Sub

    Private Sub btExcluir_Click(sender As Object, e As EventArgs) Handles btExcluir.Click
        Dim Result As String
        Dim idx As Integer
        Dim wid As Integer = 0
        Dim wnumdam As Integer
        Dim wdtpgto As Date
        Dim wvalor As String = ""

        Try
            idx = GridItens.CurrentRow.Index
            ' Cell values pass through ToString and are converted implicitly to Integer or Date,
            ' so unconvertible text throws into the Catch.
            wid = GridItens.Rows(idx).Cells(0).Value.ToString

            wnumdam = GridItens.Rows(idx).Cells(1).Value.ToString
            wdtpgto = GridItens.Rows(idx).Cells(2).Value.ToString
            wvalor = GridItens.Rows(idx).Cells(4).Value.ToString


            Call CadSis.VerificaMovimento()
            If IsNothing(CadSis.WkMovimento) Then
                MsgBox("Favor Abrir Movimento!")
                Exit Sub
            End If


            ' The date must be strictly after WkEncerrado, so a date equal to it is rejected.
            If TxtDataExclusao.Value.Date <= CadSis.WkEncerrado Then
                MsgBox("Data da exclusão inválida!, movimento encerrado!")
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer.
            If MsgBox("Confirma exclusão da baixa?, dam: " & wnumdam & "", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Nothing) = vbYes Then
                Result = objExclusaoBaixaDam.GravarExtornoBaixa(wid, wnumdam, TxtDataExclusao.Value.Date)

                ' An empty string from GravarExtornoBaixa signals success.
                If Result = "" Then
                    MsgBox("Extorno da baixa concluído com sucesso!")

                    ' Both flags must equal 1 for the reversal to be authenticated.
                    If CadSis.wautentic = 1 And CadSis.wIni_AutenticaExt = 1 Then
                        Call objGeral.AutenticarExtorno("DAM", wnumdam, wnumdam, 0, 0, wdtpgto, wdtpgto, wvalor, 0, 0, 0, 0, wvalor)

                    End If

                    ' Re-querying refreshes the grid with the current data.
                    objExclusaoBaixaDam.ConsultaDivida(TxtDam.Text, CmbContribuinte.SelectedValue)
                Else
                    MsgBox("Erro no extorno da baixa, contate o suporte técnico!")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            If GridItens.CurrentRow Is Nothing Then
                MsgBox("Nenhum registro selecionado para exclusão!")
            Else
                MsgBox(ex.Message)
            End If
        End Try
    End Sub
End Class
