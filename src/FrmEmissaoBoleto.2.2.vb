Partial Public Class FrmEmissaoBoleto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clearing TxtTipoArrecadacao means the next Load falls back to the saved default bank.
    ''' </summary>
    Private Sub FrmEmissaoBoleto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        TxtAno.Text = ""
        TxtCdDivida.Text = ""
        TxtCdSubDivida.Text = ""
        TxtCidade_uf_cep_Sacado.Text = ""
        TxtContribuinte.Text = ""
        TxtDescontoUnica.Text = ""
        TxtDescricao.Text = ""
        TxtDescricao_Debito.Text = ""
        TxtEndereco_Sacado.Text = ""
        txtExpFinanceiro.Text = ""
        TxtMensagem.Text = ""
        TxtMes.Text = ""
        TxtParcela.Text = ""
        TxtSeqSistema.Text = ""
        TxtSeqSistemaFinal.Text = ""
        TxtSistema.Text = ""
        TxtTipo.Text = ""
        TxtTipoArrecadacao.Text = ""

    End Sub
    Private Sub FrmEmissaoBoleto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strCodigo As String

        ' Runs before any SelectedValue assignment below, so the saved bank can be matched against
        ' the loaded collection types.
        objEmissao_Boleto.AlimentaTipoArrecadacao()
        strCodigo = Application.ExecutablePath
        Dim strExe As Integer

        ' Text comparison ignores case, so ".EXE" and ".exe" both match.
        ' Without a match strExe is 0, the full path is kept, and the default settings below
        ' are used.
        strExe = InStr(strCodigo, ".EXE", CompareMethod.Text)
        If strExe > 0 Then
            ' Keeps the four characters before the extension, e.g. "...\BeldaTiaagua.EXE" gives
            ' "agua".
            strCodigo = Mid(strCodigo, strExe - 4, 4)
        End If

        ' The water-billing edition reads its settings from the separate "BeldaTiaagua" application
        ' key.
        If strCodigo <> "agua" Then

            TxtMensagem.Text = GetSetting("BeldaTia", "Padrao", "instrucoes", "")

            ' A collection type already placed in TxtTipoArrecadacao takes precedence over the
            ' saved default bank.
            If TxtTipoArrecadacao.Text = "" Then
                ' The saved bank defaults to "0" here but to "" in the water-billing branch.
                CmbArrecadacao.SelectedValue = GetSetting("BeldaTia", "Padrao", "idbanco", "0")

            Else
                CmbArrecadacao.SelectedValue = TxtTipoArrecadacao.Text
            End If
        Else

            TxtMensagem.Text = GetSetting("BeldaTiaagua", "Padrao", "instrucoes", "")

            If TxtTipoArrecadacao.Text = "" Then
                CmbArrecadacao.SelectedValue = GetSetting("BeldaTiaagua", "Padrao", "idbanco", "")
            Else
                CmbArrecadacao.SelectedValue = TxtTipoArrecadacao.Text
            End If
        End If


        TxtDescricao.Text = ""


    End Sub

End Class
