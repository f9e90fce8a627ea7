Public Class FrmConsultaDaf

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected objConsultaDaf As New dbConsultaDaf
    ''' <summary>
    ''' Defaults to "Fiscal" until Load copies origem_daf, and is read only when printing; any value
    ''' other than "Fiscal" selects the taxpayer report layout.
    ''' </summary>
    Dim daf_origem As String = "Fiscal"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Value.Date drops the time of day, so both bounds are passed as midnight of the picked
        ' dates.
        objConsultaDaf.AlimentaGrid(DtGrid, TxtDataInicial.Value.Date, TxtDataFinal.Value.Date)

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim IdNf As Double = 0
        If DtGrid.Rows.Count > 0 Then
            ' Column 0 of the current row is taken as the import id, converted implicitly to
            ' Double.
            IdNf = DtGrid.CurrentRow.Cells(0).Value

            '*** OBJETO DE RELATORIOS ***'
            Dim report As New Stimulsoft.Report.StiReport()
            If daf_origem = "Fiscal" Then
                ' The .mrt file is loaded from the folder in CadSis.wk_caminho_rel.
                report.Load(CadSis.wk_caminho_rel & "\rel_importacao_daf.mrt")
            Else
                report.Load(CadSis.wk_caminho_rel & "\rel_importacao_daf_contribuinte.mrt")
            End If
            '*** LIMPA BANCO DE DADOS ***'
            report.Dictionary.Databases.Clear()
            '*** ADICIONA BANCO DE DADOS ***'
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            '*** ADICIONA VARIAVEIS ***'
            report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            ' Passes the selected id into the report's "id" parameter, after its data source has
            ' been replaced.
            report("id") = IdNf

            '*** EXIBE RELATORIOS ***'
            report.Compile()
            report.Show()
        Else
            MsgBox("Nenhum Arquivo Encontrado para Impressão!")
        End If
    End Sub
    Private Sub FrmConsultaDaf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Origin is read once here, so later changes to origem_daf do not affect reports printed
        ' from this form.
        daf_origem = objConsultaDaf.origem_daf
    End Sub
End Class
