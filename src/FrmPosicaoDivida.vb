' Builds debt-position reports from a Windows form. On the button click, the form validates the
' chosen type and turns the radio buttons into a one-letter flag. It then has the shared
' dbPosicaoDivida object generate the report data, picks a Stimulsoft template from the type and
' checkboxes, and points it at the database. It passes the period, user and flags, then compiles
' and shows the report. Loading the form fills the system list and resets the fields. Data
' generation must finish without error before any template is loaded.
Imports MySql.Data.MySqlClient
Imports Arrecadacao.MySqlConexao.ConexaoMysql

Public Class FrmPosicaoDivida

    ''' <summary>
    ''' Single data-access instance shared by the load handler, which fills and resets the controls,
    ''' and the click handler, which generates the report data.
    ''' </summary>
    Protected objPosicaoDivida As dbPosicaoDivida = New dbPosicaoDivida

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' An empty string means success. The cancellation branch never assigns it, so that path
        ' always goes on to show the report.
        Dim wkerro As String = ""
        Dim WkExerc As String = ""

        If CmbTipo.Text = "" Then
            MsgBox("Tipo Obrigatório!")
        Else
            ' The radio checks run in sequence, so if several were checked the later one would win
            ' ("P" over "N" over "S"). If none is checked, the flag stays empty.
            Dim wkpar As String = ""

            If RaParcelamentoSim.Checked Then
                wkpar = "S"
            End If

            If RaParcelamentoNao.Checked Then
                wkpar = "N"
            End If

            If RaPar.Checked Then
                wkpar = "P"
            End If

            ' Refresh forces the loading image to paint right away, before the generation calls
            ' below block the UI thread.
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            ' This type runs two generation steps whose results are ignored, and it skips the
            ' temporary tribute step.
            If CmbTipo.Text = "Cancelada(s) Parcelamento Menor Valor" Then


                objPosicaoDivida.GerarCancelamento(TxtDataInicial.Value.Date, TxtDataFinal.Value.Date, CmbSistema.SelectedValue, CmbTipo.Text, wkpar)
                objPosicaoDivida.GerarCancelamentoDebitoOrigem(TxtDataInicial.Value.Date, TxtDataFinal.Value.Date, CmbSistema.SelectedValue, CmbTipo.Text, wkpar)
            Else

                wkerro = objPosicaoDivida.GerarDivida(TxtDataInicial.Value.Date, TxtDataFinal.Value.Date, CmbSistema.SelectedValue, CmbTipo.Text, wkpar, ChCertidao.Checked, ChPrescrito.Checked, TxtExercicio.Text, ChAjuizados.Checked)

                ' The grouped and per-exercise layouts read a temporary table built by
                ' GerarTmpTributo. It is built only when GerarDivida returned no error text, and
                ' its own result replaces wkerro.
                If wkerro = "" AndAlso (ChAgrupado.Checked Or ChExercicio.Checked) Then

                    If ChExercicio.Checked Then

                        ' InputBox returns an empty string if the user cancels, so WkExerc is
                        ' empty in that case. It is also empty when the exercise option is
                        ' unchecked.
                        WkExerc = InputBox("Acumulo de Exercício até: ")
                    End If

                    wkerro = objPosicaoDivida.GerarTmpTributo(CmbSistema.SelectedValue, WkExerc)

                End If

            End If


            PictureCarregando.Visible = False
            PictureCarregando.Refresh()

            If wkerro = "" Then
                Dim rel As New Stimulsoft.Report.StiReport
                ' The "updated" option takes priority, so the type and simplified options are
                ' ignored for template choice here.
                If ChAtualizado.Checked Then
                    If ChAgrupado.Checked Then
                        rel.Load(wk_caminho_rel & "\rel_posicao_debito_tributo_atualizado.mrt")
                    Else
                        rel.Load(wk_caminho_rel & "\rel_posicao_debito_atualizado.mrt")
                    End If
                Else


                    If CmbTipo.Text = "Paga(s)" Then
                        If ChExercicio.Checked Then

                            rel.Load(wk_caminho_rel & "\rel_posicao_pagamento_exercicio.mrt")
                        Else
                            rel.Load(wk_caminho_rel & "\rel_posicao_pagamento.mrt")
                        End If
                    Else

                        ' Template choice for receivables. With neither grouping nor exercise it
                        ' is the plain or simplified layout. With exercise only, the user chooses
                        ' between a summary and a detailed layout. With grouping, it is the
                        ' tribute layout, or the exercise layout if exercise is also checked.
                        If CmbTipo.Text = "à receber" Then
                            If Not ChAgrupado.Checked Then
                                If Not ChExercicio.Checked Then
                                    If Not ChSimplificado.Checked Then
                                        rel.Load(wk_caminho_rel & "\rel_posicao_debito.mrt")
                                    Else
                                        rel.Load(wk_caminho_rel & "\rel_posicao_debito_simplificado.mrt")

                                    End If
                                Else

                                    ' DefaultButton2 makes "No" the default answer, which selects
                                    ' the summary template.
                                    If MsgBox("Deseja Detalhar Contribuintes?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then


                                        If ChSimplificado.Checked Then
                                            rel.Load(wk_caminho_rel & "\rel_posicao_debito_exercicio_tmp_simplificado.mrt")
                                        Else
                                            rel.Load(wk_caminho_rel & "\rel_posicao_debito_exercicio_tmp.mrt")
                                        End If
                                    Else
                                        rel.Load(wk_caminho_rel & "\rel_posicao_debito_exercicio_det.mrt")
                                    End If

                                End If
                            Else


                                If Not ChExercicio.Checked Then


                                    If ChSimplificado.Checked Then
                                        rel.Load(wk_caminho_rel & "\rel_posicao_debito_tributo_tmp_simplificado.mrt")
                                    Else
                                        rel.Load(wk_caminho_rel & "\rel_posicao_debito_tributo_tmp.mrt")
                                    End If

                                Else
                                    rel.Load(wk_caminho_rel & "\rel_posicao_debito_exercicio.mrt")
                                End If


                            End If
                        End If


                        ' These checks are separate Ifs rather than ElseIf. Because CmbTipo.Text
                        ' holds one value, at most one of them loads a template.
                        If CmbTipo.Text = "Cancelada(s)" Then
                            If ChAgrupado.Checked Then

                                If ChExercicio.Checked Then
                                    rel.Load(wk_caminho_rel & "\rel_cancelamento_divida_agrupado_exerc.mrt")
                                Else

                                    rel.Load(wk_caminho_rel & "\rel_cancelamento_divida_agrupado.mrt")
                                End If

                            Else

                                If ChExercicio.Checked Then
                                    rel.Load(wk_caminho_rel & "\rel_cancelamento_divida_exercicio.mrt")
                                Else
                                    rel.Load(wk_caminho_rel & "\rel_cancelamento_divida.mrt")
                                End If
                            End If
                        End If

                        If CmbTipo.Text = "Inscrita(s)" Then
                            If ChAgrupado.Checked Then

                                rel.Load(wk_caminho_rel & "\rel_inscricao_divida_agrupado.mrt")
                            Else

                                If ChExercicio.Checked Then
                                    rel.Load(wk_caminho_rel & "\rel_inscricao_divida_exercicio.mrt")
                                Else
                                    rel.Load(wk_caminho_rel & "\rel_inscricao_divida.mrt")
                                End If
                            End If
                        End If

                        If CmbTipo.Text = "Cancelada(s) Parcelamento Menor Valor" Then

                            rel.Load(wk_caminho_rel & "\rel_cancelamento_divida_parc_menor.mrt")

                        End If
                    End If
                End If

                ' Removes the connections saved in the template and adds one named "fonte_dados"
                ' built from rel_caminho. The template's SQL sources must refer to that name.
                rel.Dictionary.Databases.Clear()

                rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                ' Expects the template to contain a band named "DataBand1" whose source is a SQL
                ' source. The cast to StiSqlSource fails if it is not.
                Dim MyData As Stimulsoft.Report.Components.StiDataBand = rel.GetComponentByName("DataBand1")
                Dim MyDataSource As Stimulsoft.Report.Dictionary.StiSqlSource = MyData.DataSource
                ' A timeout of 120 gives the larger period queries more time than the default.
                MyDataSource.CommandTimeout = 120

                rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                rel.Dictionary.Variables("wdataini").Value = TxtDataInicial.Value.Date
                rel.Dictionary.Variables("wdatafin").Value = TxtDataFinal.Value.Date

                If ChPrescrito.Checked Then
                    rel.Dictionary.Variables("wtipo").Value = "Débitos Prescritos"
                Else
                    rel.Dictionary.Variables("wtipo").Value = ""
                End If

                ' The exercise value is set only for the layouts that use it: grouped,
                ' per-exercise or updated. It comes from WkExercicio, not from the local WkExerc
                ' entered above.
                If ChAgrupado.Checked Or ChExercicio.Checked Or ChAtualizado.Checked Then
                    rel.Item("wkexercicio") = WkExercicio
                End If

                rel.Item("wkusuario") = WkCodUsuario


                ' Compile must run after the variables and items are set so the shown report uses
                ' them.
                rel.Compile()
                rel.Show()
            Else
                MsgBox("Erro na Geração do Relatório!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' AlimentaSistema fills the system list used as CmbSistema.SelectedValue, and limpar resets
    ''' the form before first use.
    ''' </summary>
    Private Sub FrmPosicaoDivida_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objPosicaoDivida.AlimentaSistema()
        objPosicaoDivida.limpar()
    End Sub


    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        ' Delete clears the selection, so SelectedValue becomes Nothing in the generation calls,
        ' leaving no system chosen.
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    ''' <summary>
    ''' Accepts only the keys that ValidaTextBox.SoNumeros lets through. A return of 0 marks the key
    ''' as rejected, and setting e.Handled keeps that character out of the text box.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim wknumero As Short
        wknumero = Asc(e.KeyChar)
        wknumero = ValidaTextBox.SoNumeros(wknumero)

        If wknumero = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged

    End Sub
End Class
