' Compares street addresses between two of three record sources (AGUA, FISCAL, IPTU) and lets the
' user review, print and link matching records through dbEquiparacaoEndereco. Button1 clears the
' temporary result table and generates a new comparison. It then enables the report (Button2),
' grid loading (Button3) and bulk update (Button4). Wopcao is set during generation and later
' passed to the printed report as the option summary. The street code text box and street combo
' box are kept in step by their event handlers.
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report

Public Class FrmEquiparacaoEndereco
    Protected objEquiparacaoEndereco As dbEquiparacaoEndereco = New dbEquiparacaoEndereco
    ''' <summary>
    ''' Summary of the options chosen at the last accepted generation. It is written by Button1 and
    ''' sent to the report's "wopcao" variable by Button2.
    ''' </summary>
    Dim Wopcao As String = ""
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim wBase As String = ""
        Dim wComparacao As String = ""
        Dim wTipoCadastro As String = ""
        Dim wRetorno As String = ""

        ' All four buttons are disabled while generating. Only Button1 is always re-enabled at the
        ' end; the others are re-enabled only after a successful run.
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False


        ' A source stays "" when none of its radio buttons is checked, so two empty choices
        ' compare equal and are rejected below.
        If RaAguaBase.Checked Then
            wBase = "AGUA"
        End If
        If Me.RaFiscalBase.Checked Then
            wBase = "FISCAL"
        End If
        If Me.RaIptuBase.Checked Then
            wBase = "IPTU"
        End If

        If Me.RaCompAgua.Checked Then
            wComparacao = "AGUA"
        End If
        If Me.RaCompFiscal.Checked Then
            wComparacao = "FISCAL"
        End If
        If Me.RaCompIptu.Checked Then
            wComparacao = "IPTU"
        End If

        ' With RaTodos checked, neither branch runs and wTipoCadastro stays "", meaning no
        ' land/construction filter.
        If RaTerreno.Checked Then
            wTipoCadastro = "TERRENO"
        End If
        If RaConstrucao.Checked Then
            wTipoCadastro = "CONSTRUCAO"
        End If

        ' Example: base IPTU, TERRENO, comparison AGUA, "not linked" unchecked gives Wopcao "Base:
        ' IPTU(TERRENO)  Comparação: AGUA Não Vinculado:False". On rejection only Button1 comes
        ' back, so the other buttons stay disabled.
        If wBase = wComparacao Then
            MsgBox("Não é possivel comparar as mesmas opções selecionadas!")
            Button1.Enabled = True
            Exit Sub
        Else
            Wopcao = "Base: " & wBase & "(" & wTipoCadastro & ")  Comparação: " & wComparacao & " Não Vinculado:" & ChNaoVinculado.Checked
        End If

        GridItens.Rows.Clear()

        ' The old temporary rows are removed before generating, so the grid and report reflect
        ' only this run.
        objEquiparacaoEndereco.LimparTempPosicao()

        ' Refresh forces the loading picture to paint, because GerarRelatorio runs synchronously
        ' on the UI thread and would block repainting.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        wRetorno = objEquiparacaoEndereco.GerarRelatorio(wBase, wComparacao, wTipoCadastro, TxtCod_Logradouro.Text,
                                                         ChNaoVinculado.Checked)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        ' An empty return means success. On failure no message is shown here and Buttons 2–4
        ' remain disabled.
        If wRetorno = "" Then
            If MsgBox("Geração concluida com sucesso, Deseja Alimentar GRID?", MsgBoxStyle.YesNo) =
                   MsgBoxResult.Yes Then
                ' Button3 is not re-enabled on this path, because Button3_Click leaves it disabled
                ' after loading the grid, which prevents a second load.
                Button3_Click(sender, e)
                Button2.Enabled = True
                Button4.Enabled = True
            Else
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
            End If
        End If
        Button1.Enabled = True
    End Sub

    ''' <summary>
    ''' For FISCAL and AGUA bases the land/construction filter is disabled and RaTodos is forced, so
    ''' no cadastro type is sent.
    ''' </summary>
    Private Sub RaFiscalBase_CheckedChanged(sender As Object, e As EventArgs) Handles RaFiscalBase.CheckedChanged
        RaTerreno.Enabled = False
        RaConstrucao.Enabled = False
        RaTodos.Checked = True
    End Sub

    Private Sub RaAguaBase_CheckedChanged(sender As Object, e As EventArgs) Handles RaAguaBase.CheckedChanged
        RaTerreno.Enabled = False
        RaConstrucao.Enabled = False
        RaTodos.Checked = True
    End Sub

    ''' <summary>
    ''' Choosing IPTU re-enables the filter options but keeps whichever option is currently checked.
    ''' </summary>
    Private Sub RaIptuBase_CheckedChanged(sender As Object, e As EventArgs) Handles RaIptuBase.CheckedChanged
        RaTerreno.Enabled = True
        RaConstrucao.Enabled = True

    End Sub

    ''' <summary>
    ''' Loads the street list, then clears both the combo selection and the code box, so no street
    ''' filter applies until the user picks one.
    ''' </summary>
    Private Sub FrmEquiparacaoEndereco_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objEquiparacaoEndereco.AlimentaLogradouro()
        CmbLogradouro.SelectedValue = -1
        TxtCod_Logradouro.Text = ""
    End Sub

    Private Sub TxtCod_Logradouro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        ' SoNumeros returns 0 for a key to reject; setting Handled stops that character from
        ' reaching the box.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCod_Logradouro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Logradouro.LostFocus
        If TxtCod_Logradouro.Text <> "" Then
            ' Val reads the leading digits of the text, so the combo selects the street whose
            ' value equals the typed code.
            Me.CmbLogradouro.SelectedValue = CInt(Val(TxtCod_Logradouro.Text))
        End If
    End Sub

    Private Sub TxtCod_Logradouro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TxtCod_Logradouro.TextChanged
        If TxtCod_Logradouro.Text = "" Then
            Me.CmbLogradouro.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbLogradouro_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles CmbLogradouro.KeyUp
        ' Delete clears both the combo selection and the code, removing the street filter.
        If e.KeyCode = Keys.Delete Then
            Me.CmbLogradouro.SelectedIndex = -1
            TxtCod_Logradouro.Text = ""
        End If
    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CmbLogradouro.SelectedIndexChanged
        Try
            ' Any exception raised while copying the selected value into the text box is
            ' discarded, leaving the text unchanged.
            TxtCod_Logradouro.Text = Me.CmbLogradouro.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Loads the report layout from the configured folder and replaces its data connection with
        ' "fonte_dados" using CadSis.rel_caminho.
        Dim report = New StiReport

        report.Load(CadSis.wk_caminho_rel + "\rel_equiparacao_endereco.mrt")

        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados",
                                                                                        CadSis.rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("wopcao").Value = Wopcao


        ' The SQL command of DataBand1's source is overwritten at run time, so the query stored in
        ' the .mrt file is not used.
        Dim DataBand1 = CType(report.GetComponentByName("DataBand1"), Components.StiDataBand)

        Dim DataSourceReport = CType(DataBand1.DataSource, Dictionary.StiSqlSource)

        Dim WSQL = ""

        ' tb_sistemas is joined twice, the second time under an alias, to get descriptions for
        ' both the base and the comparison source. The WHERE clause keeps only the temporary rows
        ' belonging to the current user code.
        WSQL =
            "SELECT tb_tmp_equiparacao_endereco.codigo_logradouro, tb_tmp_equiparacao_endereco.logradouro, " &
            "tb_tmp_equiparacao_endereco.numero, tb_tmp_equiparacao_endereco.sistema_base, " &
            "tb_sistemas.descricao, tb_tmp_equiparacao_endereco.cadastro_base, tb_tmp_equiparacao_endereco.sistema_comparacao, sistema_compara.descricao AS comp_sistema_descr, tb_tmp_equiparacao_endereco.cadastro_comparacao, tb_tmp_equiparacao_endereco.cod_contribuinte, tb_tmp_equiparacao_endereco.nome FROM tb_tmp_equiparacao_endereco INNER JOIN tb_sistemas ON tb_tmp_equiparacao_endereco.sistema_base = tb_sistemas.codigo INNER JOIN tb_sistemas sistema_compara ON tb_tmp_equiparacao_endereco.sistema_comparacao = sistema_compara.codigo WHERE tb_tmp_equiparacao_endereco.wkusuario = " &
            WkCodUsuario


        DataSourceReport.SqlCommand = WSQL

        ' The report is compiled after the SQL and variables are set, so the shown report uses
        ' them.
        report.Compile()
        report.Show()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            ' Button3 is never re-enabled inside this handler, on success or failure, so the grid
            ' can be loaded only once per generation.
            Button3.Enabled = False
            PictureCarregando.Visible = True
            ' GerarGrid returns "" on success; any other text is treated as an error.
            If objEquiparacaoEndereco.GerarGrid() <> "" Then
                MsgBox("Erro ao alimentar GRID!")
                Button3.Enabled = False


            End If
            PictureCarregando.Visible = False
        Catch ex As Exception
            Button3.Enabled = False
            PictureCarregando.Visible = False
            MsgBox("Erro ao alimentar GRID!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles GridItens.CellContentClick

        Dim wlinha As Integer
        Dim wBase As Integer = 0
        Dim wBaseCadastro As Double = 0
        Dim wVinculo As Integer = 0
        Dim wVinculoCadastro As Double = 0
        Dim wRetorno As String = ""

        ' Only clicks on button columns are handled; a RowIndex below 0 (the header) is ignored.
        If TypeOf GridItens.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then
            If e.RowIndex < 0 Then
                Exit Sub
            End If
            wlinha = e.RowIndex

            ' Linking happens only in the "vincular" column of a row whose "vinculado" cell is "".
            ' A row already marked, or any other button column, shows "already linked".
            If GridItens.Columns(e.ColumnIndex).Name = "vincular" And GridItens.Rows(wlinha).Cells("vinculado").Value = "" Then

                ' Each of the four cells must be filled; the first empty one stops the link with
                ' its own message.
                If GridItens.Rows(wlinha).Cells("cadastro_base").Value.ToString = "" Then
                    MsgBox("Cadastro base não encontrado!")
                    Exit Sub
                End If

                If GridItens.Rows(wlinha).Cells("cadastro_vinculado").Value.ToString = "" Then
                    MsgBox("Cadastro vinculado não encontrado!")
                    Exit Sub
                End If

                If GridItens.Rows(wlinha).Cells("base").Value.ToString = "" Then
                    MsgBox("Base não encontrado!")
                    Exit Sub
                End If

                If GridItens.Rows(wlinha).Cells("vinculo").Value.ToString = "" Then
                    MsgBox("Vinculo não encontrado!")
                    Exit Sub
                End If

                ' Cell values are converted implicitly to Integer and Double before being passed
                ' to GravarVinculos.
                wBase = GridItens.Rows(wlinha).Cells("base").Value
                wBaseCadastro = GridItens.Rows(wlinha).Cells("cadastro_base").Value
                wVinculo = GridItens.Rows(wlinha).Cells("vinculo").Value
                wVinculoCadastro = GridItens.Rows(wlinha).Cells("cadastro_vinculado").Value

                wRetorno = objEquiparacaoEndereco.GravarVinculos(wBase, wBaseCadastro, wVinculo, wVinculoCadastro)

                If wRetorno = "" Then
                    ' Marking the row "S" makes a second click on it report that it is already
                    ' linked.
                    GridItens.Rows(wlinha).Cells("vinculado").Value = "S"
                Else
                    MsgBox("Erro na vinculação do Cadastro!")
                    Exit Sub
                End If

            Else
                MsgBox("Cadastro já vinculado!")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) _
        Handles GridItens.CellValueChanged

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim wRetorno = ""
        ' Button3's state is saved first so it can be restored exactly, whether it was still
        ' available or had already been used.
        Dim wBotao3 As Boolean = Button3.Enabled
        ' With an empty grid the button does nothing, and Button4 itself stays enabled throughout.
        If GridItens.Rows.Count > 0 Then

            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False

            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            ' If the user answers No, the loading picture is hidden and the button states are
            ' restored without calling atualiza_todos.
            If MsgBox("Esta operação atualizará somente cadastros equiparados com o mesmo endereço e código do contribuinte!, Continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                PictureCarregando.Visible = False
                Button1.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = wBotao3
                Exit Sub
            End If

            wRetorno = objEquiparacaoEndereco.atualiza_todos()

            PictureCarregando.Visible = False
            PictureCarregando.Refresh()

            ' atualiza_todos signals success with "", matching the other data methods.
            If wRetorno = "" Then
                MsgBox("Operação Concluída com Sucesso!")
            Else
                MsgBox("Erro atualização dos cadastros!")
            End If

            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = wBotao3

        End If
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
