Public Class FrmBoletimLeitura_Consulta

    ''' <summary>
    ''' Query helper shared by the form: the Consultar button fills DtGrid through it, and the print
    ''' and export buttons read the selected row.
    ''' </summary>
    Protected objBoletimLeitura_Consulta As New dbBoletimLeitura_Consulta

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only the date parts of the pickers are passed, so any time of day they hold is dropped.
        Call objBoletimLeitura_Consulta.AlimentaGrid(DtGrid, TxtDataInicial.Value.Date, TxtDataFinal.Value.Date)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim wid As Double = 0.0
        Dim tipo As String = ""

        If DtGrid.Rows.Count > 0 Then

            ' Column 0 of the selected row is the bulletin id, sent to the report as "wid"; column
            ' 4 is the type that picks the layout.
            wid = DtGrid.CurrentRow.Cells(0).Value
            tipo = DtGrid.CurrentRow.Cells(4).Value

            Dim rel As New Stimulsoft.Report.StiReport

            ' The "rotaleitura" type and the final branch follow the simplified checkbox,
            ' "sequencia" follows the orientation, and "razaorotasequencia" has one layout. For
            ' example, "sequencia" with Retrato checked loads
            ' rel_boletim_leitura_sequencia_retrato.mrt.
            If tipo = "rotaleitura" Then
                If ChSimplificado.Checked = False Then
                    rel.Load(CadSis.wk_caminho_rel & "\" & "rel_boletim_leitura_rota.mrt")
                Else
                    rel.Load(CadSis.wk_caminho_rel & "\" & "rel_boletim_leitura_simplificado_rota.mrt")
                End If

            ElseIf tipo = "razaorotasequencia" Then
                rel.Load(CadSis.wk_caminho_rel & "\" & "rel_boletim_leitura_razaorotasequencia.mrt")

            ElseIf tipo = "sequencia" Then
                If RaPaisagem.Checked = True Then
                    rel.Load(CadSis.wk_caminho_rel & "\" & "rel_boletim_leitura_sequencia.mrt")
                Else
                    rel.Load(CadSis.wk_caminho_rel & "\" & "rel_boletim_leitura_sequencia_retrato.mrt")
                End If


            Else
                ' When the firm code is 113, the final branch always loads the logradouro layout
                ' and ignores the simplified option.
                If CadSis.WkCodFirma = 113 Then
                    rel.Load(CadSis.wk_caminho_rel & "\" & "rel_boletim_leitura_logradouro.mrt")
                Else
                    If ChSimplificado.Checked = False Then
                        rel.Load(CadSis.wk_caminho_rel & "\" & "rel_boletim_leitura.mrt")
                    Else
                        rel.Load(CadSis.wk_caminho_rel & "\" & "rel_boletim_leitura_simplificado.mrt")
                    End If
                End If

            End If

            ' The layout's saved connections are replaced, so every layout reads from
            ' CadSis.rel_caminho under the name "fonte_dados".
            rel.Dictionary.Databases.Clear()
            rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            rel.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            rel("wid") = wid


            rel.Compile()
            rel.Show()
        Else
            MsgBox("Nenhum Arquivo Encontrado para Impressão!")

        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim id As Double = 0

        If DtGrid.Rows.Count > 0 Then

            id = DtGrid.CurrentRow.Cells(0).Value
            ' The id is handed over through the export form's text box before it opens modally, so
            ' this form waits until it closes.
            FrmExportaLeituraAndroid.TxtIdBoletim.Text = id
            FrmExportaLeituraAndroid.ShowDialog()

        Else
            MsgBox("Nenhum Registro Encontrado!")

        End If

    End Sub

End Class
