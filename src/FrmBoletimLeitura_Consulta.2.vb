''' <summary>
''' Lists reading bulletins for a date range and lets the user print or export the one selected in
''' the grid. Button1 fills the grid through the shared data object, passing only the date part of
''' the two pickers. Button2 and Button3 act only when the grid has rows, and both read the current
''' row. Printing chooses a report layout from the row's fifth column and the form's options, binds
''' it to the configured database and shows it. Exporting hands the row's id to the export form and
''' opens it modally.
''' </summary>
Public Class FrmBoletimLeitura_Consulta

    Protected objBoletimLeitura_Consulta As New dbBoletimLeitura_Consulta

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Filtrar o Grid de Acordo com os Parametros

        objBoletimLeitura_Consulta.AlimentaGrid(DtGrid, TxtDataInicial.Value.Date, TxtDataFinal.Value.Date)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim idleitura As Double = 0
        Dim sript_relatorio As String = ""

        ' Imprimir o Boletim de leitura selecionado

        If DtGrid.Rows.Count > 0 Then

            ' ir para o Grid pegar a Coluna 
            idleitura = DtGrid.CurrentRow.Cells(0).Value
            ' Column 0 holds the bulletin id and column 4 holds the key that selects the layout.
            sript_relatorio = DtGrid.CurrentRow.Cells(4).Value

            ' Ler o arquivo de impressão de Boletim

            Dim impressao_boletim As New Stimulsoft.Report.StiReport

            ' "rotaleitura" uses the route layout, or its simplified variant when ChSimplificado
            ' is checked. "razaorotasequencia" ignores both options. "sequencia" uses landscape
            ' when RaPaisagem is checked and portrait otherwise. Any other key falls through to
            ' the firm check.
            If sript_relatorio = "rotaleitura" Then

                If Not ChSimplificado.Checked Then
                    impressao_boletim.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_rota.mrt")
                Else
                    impressao_boletim.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_simplificado_rota.mrt")
                End If

            Else

                If (sript_relatorio = "razaorotasequencia") Then
                    impressao_boletim.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_razaorotasequencia.mrt")
                Else

                    If (sript_relatorio = "sequencia") Then
                        If RaPaisagem.Checked Then
                            impressao_boletim.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_sequencia.mrt")
                        Else
                            impressao_boletim.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_sequencia_retrato.mrt")
                        End If
                    Else
                        ' For firm 113 the street layout is loaded regardless of the simplified
                        ' option.
                        If CadSis.WkCodFirma = 113 Then

                            impressao_boletim.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_logradouro.mrt")

                        Else

                            If Not ChSimplificado.Checked Then
                                impressao_boletim.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura.mrt")
                            Else
                                impressao_boletim.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_simplificado.mrt")
                            End If

                        End If

                    End If

                End If


            End If

            ' Replaces any connection stored in the layout with CadSis.rel_caminho under the name
            ' "fonte_dados".
            impressao_boletim.Dictionary.Databases.Clear()
            impressao_boletim.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

            ' Variáveis
            impressao_boletim.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            ' The selected id reaches the report as variable "wid". The report must be compiled
            ' before Show.
            impressao_boletim("wid") = idleitura
            'Impressão
            impressao_boletim.Compile()
            impressao_boletim.Show()

        Else

            MsgBox("Nenhum Arquivo Encontrado para Impressão!")

        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Obter o código do Boletim para Exportação
        ' do arquivo TXT

        Dim idboletim As Double = 0

        If DtGrid.Rows.Count > 0 Then

            idboletim = DtGrid.CurrentRow.Cells(0).Value

            ' The id is set on the default form instance before ShowDialog, so it is already
            ' present when the dialog opens.
            FrmExportaLeituraAndroid.TxtIdBoletim.Text = idboletim
            FrmExportaLeituraAndroid.ShowDialog()

        Else
            MsgBox("Nenhum Registro Encontrado!")

        End If

    End Sub

End Class
