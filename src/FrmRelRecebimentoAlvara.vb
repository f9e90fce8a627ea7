''' <summary>
''' Lists licensed registrations for a report, optionally filtered by a licence-number range and a
''' street. On load, the street combo is filled from tb_logradouro and left with no selection.
''' Pressing Delete in the combo clears the street again. The print button checks the range, builds
''' the SQL with any filters, and loads the .mrt template. It then points the template at the
''' "fonte_dados" database, gives DataBand1's source that SQL, and compiles and shows the report.
''' </summary>
Public Class FrmRelRecebimentoAlvara

    ''' <summary>
    ''' Any error is swallowed, so the combo stays empty. ValueMember "codigo" is what the print
    ''' handler reads back as SelectedValue.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim cmd_l As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds_l As New DataSet
            cmd_l.Fill(ds_l)

            CmbLogradouro.DataSource = ds_l.Tables(0).DefaultView
            CmbLogradouro.DisplayMember = "descr"
            CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Dim codigoIni As Long
        Dim codigoFin As Long

        ' The range is all or nothing. With both boxes empty there is no number filter. Ini "5"
        ' with Fin "" is rejected, and so is Ini 10 with Fin 3.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            ElseIf Not Long.TryParse(TxtCodigoIni.Text, codigoIni) Or Not Long.TryParse(TxtCodigoFin.Text, codigoFin) Then
                MsgBox("Código Inicial e Final devem ser numéricos!")
                Exit Sub
            ElseIf codigoIni > codigoFin Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If

        Dim consulta As String = ""
        Dim rpt As New Stimulsoft.Report.StiReport

        ' The IS NOT NULL condition keeps only registrations that have a licence number.
        consulta = "select cf.cadastro,fa.datageracao, fa.numero_alvara, cf.logradouro as codigo, l.nome as logradouro, cf.bairro, c.nome as contribuinte, cf.cpfcnpj, cf.atividade_principal from tb_cadastro_fiscal cf left join tb_contribuinte c on c.codigo = cf.contribuinte left join tb_fiscal_alvara fa on fa.cadastro = cf.cadastro left join tb_logradouro l on l.codigo = cf.logradouro WHERE fa.numero_alvara IS NOT NULL"

        rpt.Load(wk_caminho_rel & "\rel_recebimento_alvara.mrt")

        Dim banda As Stimulsoft.Report.Components.StiDataBand = rpt.GetComponentByName("DataBand1")
        Dim comando As Stimulsoft.Report.Dictionary.StiSqlSource = banda.DataSource

        ' The template's own database entries are removed, leaving only "fonte_dados" built from
        ' rel_caminho.
        rpt.Dictionary.Databases.Clear()
        rpt.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        rpt.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' Both boxes being filled guarantees both values were parsed above. For example, 100 and
        ' 200 adds "between 100 and 200".
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            consulta += " and fa.numero_alvara between " & codigoIni & " and " & codigoFin
        End If

        If CmbLogradouro.SelectedIndex > -1 AndAlso CmbLogradouro.SelectedValue IsNot Nothing Then
            consulta += " and l.codigo = " & CmbLogradouro.SelectedValue
        End If

        consulta += " order by fa.numero_alvara"

        rpt("exercicio") = WkExercicio
        comando.SqlCommand = consulta
        rpt.Compile()
        rpt.Show()
    End Sub

    Private Sub FrmRelRecebimentoAlvara_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AlimentaLogradouro()
        ' Binding selects the first street, so clearing it here makes the default report
        ' unfiltered by street.
        CmbLogradouro.SelectedIndex = -1
    End Sub

    Private Sub CmbLogradouro_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLogradouro.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                ' Delete removes the street filter.
                CmbLogradouro.SelectedIndex = -1
        End Select
    End Sub
End Class
