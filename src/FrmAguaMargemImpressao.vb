''' <summary>
''' Shows and saves four print margins and a tray flag for the water bill in the per-user VB
''' settings store. Loading fills the fields from saved values or, if none were saved, from a report
''' layout's margins; the button writes all five back.
''' </summary>
Public Class FrmAguaMargemImpressao

    Private Sub FrmAguaMargemImpressao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing key returns -1, which the final check reads as nothing saved yet.
        TxtTopo.Text = GetSetting("BWarrecadacao", "Padrao", "agua_m_topo", -1)
        TxtFundo.Text = GetSetting("BWarrecadacao", "Padrao", "agua_m_fundo", -1)
        TxtDireita.Text = GetSetting("BWarrecadacao", "Padrao", "agua_m_direta", -1)
        TxtEsquerda.Text = GetSetting("BWarrecadacao", "Padrao", "agua_m_esquerda", -1)
        ChBandeja.Checked = GetSetting("BWarrecadacao", "Padrao", "agua_bandeja", False)
        If TxtTopo.Text = "-1" Then BuscaValores()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only emptiness is checked, so any non-empty text, numeric or not, is stored.
        If TxtTopo.Text = "" Or TxtFundo.Text = "" Or TxtDireita.Text = "" Or TxtEsquerda.Text = "" Then
            MsgBox("Favor preencher todos os campos para gravação!")
            Exit Sub
        End If
        SaveSetting("BWarrecadacao", "Padrao", "agua_m_topo", TxtTopo.Text)
        SaveSetting("BWarrecadacao", "Padrao", "agua_m_fundo", TxtFundo.Text)
        SaveSetting("BWarrecadacao", "Padrao", "agua_m_direta", TxtDireita.Text)
        SaveSetting("BWarrecadacao", "Padrao", "agua_m_esquerda", TxtEsquerda.Text)
        SaveSetting("BWarrecadacao", "Padrao", "agua_bandeja", ChBandeja.Checked)
        MsgBox("Gravação Realizada com Sucesso!")
    End Sub

    Sub BuscaValores()
        Dim REP As New Stimulsoft.Report.StiReport
        ' The layout file is loaded only when the pre-printed option is selected.
        If RaPreImpressa.Checked Then
            REP.Load(wk_caminho_rel & "\arrecadacao_fatura_agua_dados.mrt")
        End If
        ' The margins come from the first page alone.
        Dim pag = REP.Pages(0)
        TxtTopo.Text = pag.Margins.Top
        TxtFundo.Text = pag.Margins.Bottom
        TxtDireita.Text = pag.Margins.Right
        TxtEsquerda.Text = pag.Margins.Left
    End Sub
End Class
