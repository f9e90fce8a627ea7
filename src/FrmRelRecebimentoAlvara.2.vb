' Builds and shows a Stimulsoft report of fiscal registrations that have a license number,
' optionally filtered by a number range and a street. On load the street combo box is filled and
' left unselected, and pressing Delete clears it again. Printing validates the range, then loads
' the template, replaces its database, builds the SQL, and compiles and shows the report.
Imports Stimulsoft.Report
Imports System.Data.SqlClient
Public Class FrmRelRecebimentoAlvara
    Public Sub AlimentaLogradouro()
        Try
            ' Lists only streets with no deletion date, sorted by name; the combo displays descr
            ' and returns codigo.
            Dim da As SqlDataAdapter = New SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            CmbLogradouro.DisplayMember = "descr"
            CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        Dim codigoIni As Long
        Dim codigoFin As Long
        ' The range is optional, but if either box has text, both must be numeric and in order;
        ' for example, 10 to 5 is rejected and 5 to 10 is accepted.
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

        Dim sSQL As String = ""
        Dim report As StiReport = New StiReport


        ' The base query already ends in a WHERE clause, so the later filters are appended with
        ' "and", and the order by comes last.
        sSQL = "select cf.cadastro,fa.datageracao, fa.numero_alvara, cf.logradouro as codigo, " &
                "l.nome as logradouro, cf.bairro, c.nome as contribuinte, " &
                "cf.cpfcnpj, cf.atividade_principal " &
                "from tb_cadastro_fiscal cf " &
                "left join tb_contribuinte c on c.codigo = cf.contribuinte " &
                "left join tb_fiscal_alvara fa on fa.cadastro = cf.cadastro " &
                "left join tb_logradouro l on l.codigo = cf.logradouro " &
                "WHERE fa.numero_alvara IS NOT NULL"

        report.Load(wk_caminho_rel & "\rel_recebimento_alvara.mrt")
        Dim band1 As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
        Dim sql_sourceB1 As Stimulsoft.Report.Dictionary.StiSqlSource = band1.DataSource
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' Reaching here with both boxes filled means validation passed, so codigoIni and codigoFin
        ' hold parsed values.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            sSQL = sSQL & " and fa.numero_alvara between " & codigoIni & " and " & codigoFin
        End If

        ' An index of -1 means no street filter.
        If CmbLogradouro.SelectedIndex > -1 AndAlso CmbLogradouro.SelectedValue IsNot Nothing Then
            sSQL += " and l.codigo = " & CmbLogradouro.SelectedValue
        End If

        sSQL += " order by fa.numero_alvara"

        report("exercicio") = WkExercicio


        ' The command of DataBand1's source is replaced before Compile, so the report runs this
        ' query.
        sql_sourceB1.SqlCommand = sSQL

        report.Compile()
        report.Show()

    End Sub

    Private Sub FrmRelRecebimentoAlvara_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaLogradouro()
        CmbLogradouro.SelectedIndex = -1
    End Sub

    Private Sub CmbLogradouro_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbLogradouro.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CmbLogradouro.SelectedIndex = -1
        End Select
    End Sub
End Class
