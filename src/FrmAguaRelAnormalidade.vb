' Prints the water-billing anomaly report through Stimulsoft for a chosen year and month,
' optionally filtered by anomaly code and by taxpayer. On load the form fills the anomaly and
' taxpayer combos from the database over the shared connection conn. The typed taxpayer code is
' checked with BuscaContribuinte and kept in step with the taxpayer combo. The print button loads
' the report template, replaces its database with one built from rel_caminho, writes a filtered
' SELECT into the DataBand1 source, then compiles and shows the report.
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Design
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Public Class FrmAguaRelAnormalidade

#Region "Eventos"
    Private Sub btImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btImprimir.Click

        Try 'Verificação de Campos
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If cmbMes.SelectedIndex = -1 Then
                MsgBox("Selecione o mês!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim wkRel As Stimulsoft.Report.StiReport = New StiReport

            ' The template file name is appended to the folder held in wk_caminho_rel.
            wkRel.Load(wk_caminho_rel & "\rel_calculo_anormalidade.mrt")

            ' Clearing drops any connection saved in the template, so the report's sources resolve
            ' to the single "fonte_dados" database added next. The template's sources must refer
            ' to that name.
            wkRel.Dictionary.Databases.Clear()
            wkRel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

            ' With user code 12 the variable reads "12-" followed by the user name.
            wkRel.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario


            ' DataBand1 must exist and its data source must be an SQL source, or the cast fails
            ' and the generic error message is shown.
            Dim dataBand1 As StiDataBand = wkRel.GetComponentByName("DataBand1")
            Dim iDataSource1 As Dictionary.StiSqlSource = dataBand1.DataSource
            Dim wkSQL As String

            ' The inner joins keep only calculations that have a reading for the same year, month
            ' and cadastro, an anomaly code found in tb_anormalidade_agua, and a known street.
            ' valor_total adds the four charges. The month combo is zero-based, so index 0 gives
            ' mes 1. Non-numeric year text makes CInt throw into the catch.
            wkSQL = "SELECT tb_calculo_agua.exercicio, tb_calculo_agua.mes, tb_calculo_agua.cadastro, tb_calculo_agua.valor_agua, tb_calculo_agua.valor_esgoto, tb_calculo_agua.valor_expediente, tb_calculo_agua.valor_servicos, tb_calculo_agua.vencimento, tb_contribuinte.nome, ( tb_calculo_agua.valor_agua + tb_calculo_agua.valor_esgoto + tb_calculo_agua.valor_expediente + tb_calculo_agua.valor_servicos ) AS valor_total, tb_calculo_agua.consumo, tb_cadleitura_agua.codigo_anormalidade, tb_anormalidade_agua.descricao, tb_logradouro.nome as descr_logradouro, tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.cod_compromissario,tb_cadlig_agua.compromissario " & _
                                "FROM tb_contribuinte INNER JOIN tb_cadlig_agua ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo INNER JOIN tb_calculo_agua ON tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro INNER JOIN tb_cadleitura_agua ON tb_calculo_agua.exercicio = tb_cadleitura_agua.exercicio AND tb_calculo_agua.mes = tb_cadleitura_agua.mes AND tb_calculo_agua.cadastro = tb_cadleitura_agua.cadastro INNER JOIN tb_anormalidade_agua ON tb_cadleitura_agua.codigo_anormalidade = tb_anormalidade_agua.codigo INNER JOIN tb_logradouro ON tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo " & _
                                "WHERE tb_calculo_agua.exercicio = " & CStr(CInt(TxtExercicio.Text)) & _
                                " AND tb_calculo_agua.mes = " & CStr(cmbMes.SelectedIndex + 1) & _
                                " AND tb_calculo_agua.data_exclusao IS NULL"

            ' The anomaly filter is used only when the combo shows text, and it takes the code
            ' from SelectedValue.
            If CmbCodigo_Anormalidade.Text <> "" Then
                wkSQL = wkSQL & " AND tb_cadleitura_agua.codigo_anormalidade = " & CmbCodigo_Anormalidade.SelectedValue
            End If

            If TxtContribuinte.Text <> "" Then
                ' The filter column follows the radio button, not its caption. The form load may
                ' swap the captions, but the columns stay the same.
                If RaProprietario.Checked Then
                    wkSQL = wkSQL & " AND tb_cadlig_agua.contribuinte = " & CStr(CLng(TxtContribuinte.Text))
                Else
                    wkSQL = wkSQL & " AND tb_cadlig_agua.cod_compromissario = " & CStr(CLng(TxtContribuinte.Text))
                End If
            End If

            iDataSource1.SqlCommand = wkSQL

            ' The SQL is assigned before compiling, so the displayed report runs the filtered
            ' query.
            wkRel.Compile()

            wkRel.Show()

        Catch ex As Exception
            MsgBox("Erro ao Imprimir Relatório!", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' A result of 0 from SoNumeros discards the keystroke.
        Dim wk_caracter As Short = Asc(e.KeyChar)
        wk_caracter = SoNumeros(wk_caracter)
        If wk_caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        Dim retorno As Object
        Dim wkContribuinte As String

        Try
            If TxtContribuinte.Text <> "" Then
                ' An empty result means the code exists. Text that can't convert to Double throws
                ' into the catch.
                retorno = BuscaContribuinte(CType(TxtContribuinte.Text, Double))
                wkContribuinte = retorno
                If wkContribuinte = "" Then
                    CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
                Else
                    MsgBox("Contribuinte não Cadastrado!")
                    TxtContribuinte.Text = ""
                    TxtContribuinte.Focus()
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro ao buscar contribuinte!", MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Counts taxpayers with the code and returns "Erro" for zero matches and "" otherwise. The
    ''' connection is opened only if closed, but it is always closed afterwards.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim cmCons As New SqlClient.SqlCommand("", conn)
        Dim exists As Integer

        cmCons.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmCons.Parameters.AddWithValue("@codigo", codigo)
        cmCons.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        exists = cmCons.ExecuteScalar()
        conn.Close()

        If exists = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    Public Sub AlimentaContribuinte()
        Try
            ' Only taxpayers without a deletion date are listed, ordered by name.
            Dim dta As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dts As New DataSet
            dta.Fill(dts)
            CmbContribuinte.DataSource = dts.Tables(0).DefaultView
            CmbContribuinte.DisplayMember = "nome"
            CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar contribuintes!", MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Emptying the code box clears the taxpayer combo by assigning -1.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' Delete clears both the combo and the code box.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Copies the selected code into the text box. Any failure while the combo is binding
            ' or empty is ignored.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmAguaRelAnormalidade_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AlimentaAnormalidade()
        ' Starting with no anomaly selected leaves the report unfiltered by anomaly.
        Me.CmbCodigo_Anormalidade.SelectedValue = -1

        'Contribuinte
        AlimentaContribuinte()
        CmbContribuinte.SelectedValue = -1

        ' Only the captions are swapped. The filter in the print button still uses the same column
        ' for each button.
        If WkAguaContrib_Usuario = "Sim" Then
            RaProprietario.Text = "Usuário\Compromissario"
            RaCompromissario.Text = "Proprietário"
        End If
    End Sub

    Public Sub AlimentaAnormalidade()
        Try
            ' CAST to varchar without a length gives 30 characters in SQL Server, so longer
            ' descriptions are cut in the display text, for example "3 - " followed by the
            ' description.
            Dim dta As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_anormalidade_agua order by codigo", conn)
            Dim dts As New DataSet
            dta.Fill(dts)
            CmbCodigo_Anormalidade.DataSource = dts.Tables(0).DefaultView
            CmbCodigo_Anormalidade.DisplayMember = "coluna12"
            CmbCodigo_Anormalidade.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar anormalidades!", MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub CmbCodigo_Anormalidade_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Anormalidade.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the selection, so the print button skips the anomaly filter.
            CmbCodigo_Anormalidade.SelectedIndex = -1
        End If
    End Sub
#End Region
End Class
