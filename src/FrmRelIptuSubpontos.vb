' Prints the subpoints report for one chosen point or for all points. On load the form fills
' cmbPonto from dbIPTU_subponto and resets it with Limpar. The print button passes the selected
' code to ImprimirRelatorio, which loads the template, rebinds its connection, rewrites the band
' SQL and shows the preview. The form then resets the combo again.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Public Class FrmRelIptuSubpontos

    Public Sub ImprimirRelatorio(ByVal selectedValue As Integer)
        Dim report As New StiReport

        report.Load(wk_caminho_rel + "\rel_subpontos_iptu.mrt")
        report.Dictionary.Databases.Clear()
        ' Drops the connections stored in the template and adds one named fonte_dados on
        ' rel_caminho, which the band's SQL source then queries through.
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

        Dim Data_band As StiDataBand = report.GetComponentByName("DataBand1")
        Dim data_band_source As StiSqlSource = Data_band.DataSource
        Dim sql As String = ""

        sql = "SELECT sp.*,p.descricao AS descricao_ponto,tc.descricao AS descricao_construcao FROM tb_subpontos_iptu sp LEFT JOIN tb_pontos_iptu p ON sp.codigo_ponto=p.codigo LEFT JOIN tb_tipoconstrucao_iptu tc ON sp.tipo_construcao=tc.codigo WHERE codigo_ponto="

        ' A value of 0, as set by Limpar, yields WHERE codigo_ponto=codigo_ponto, which lists
        ' every subpoint whose point code is not null; a code such as 7 yields WHERE
        ' codigo_ponto=7.
        If selectedValue = 0 Or selectedValue = 0 Then
            sql += "codigo_ponto"
        Else
            sql &= selectedValue
        End If

        data_band_source.SqlCommand = sql

        ' The SQL and the user variable are set before Compile so that the compiled report picks
        ' them up.
        report.Compile()
        report.Show()

    End Sub

    Sub Limpar()
        cmbPonto.SelectedIndex = -1
        cmbPonto.SelectedValue = 0

    End Sub

    Private Sub FrmRelIptuSubpontos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Dbtable As DataTable
        Dbtable = dbIPTU_subponto.AlimentaPonto()
        cmbPonto.DataSource = Dbtable.DefaultView
        cmbPonto.DisplayMember = "descricao"
        cmbPonto.ValueMember = "codigo"
        Limpar()

    End Sub

    Protected dbIPTU_subponto As New dbIptu_subponto

    Private Sub cmbPonto_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbPonto.KeyUp
        If e.KeyCode = Keys.Delete Then cmbPonto.SelectedIndex = -1
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        ImprimirRelatorio(cmbPonto.SelectedValue)
        Limpar()

    End Sub
End Class
