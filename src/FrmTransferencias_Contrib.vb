' Looks up transfer records for a chosen system and numeric registration code, lists them in
' DtGrid, and prints the selected row as a Stimulsoft report. On load, the system combo is filled
' and the form cleared before focus goes to the combo.
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Public Class FrmTransferencias_Contrib

    Protected objTransferenciaContrib As New dbTransferencias_Contrib

    Private Sub FrmTransferencias_Contrib_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objTransferenciaContrib.AlimentaSistema()
        objTransferenciaContrib.Limpar()
        CmbSistema.Focus()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If CmbSistema.Text = "" Then
            MsgBox("Sistema Obrigatório para Consulta!")
            Exit Sub
        End If
        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Obrigatório para Consulta")
            Exit Sub
        End If
        If Not IsNumeric(TxtCadastro.Text) Then
            MsgBox("Cadastro deve ser numérico para Consulta")
            Exit Sub
        End If
        ' TxtCadastro must hold a number for CDbl; the checks above reject empty and non-numeric input.
        objTransferenciaContrib.Consulta(DtGrid, CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text))
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Wk_ID As Double = 0
        Dim wksistema As Integer = 0


        ' Does nothing on an empty grid, so the current row's id and sistema cells are read only
        ' when rows exist.
        If DtGrid.Rows.Count > 0 Then
            Wk_ID = CDbl(DtGrid.CurrentRow.Cells("id").Value)
            wksistema = CInt(DtGrid.CurrentRow.Cells("sistema").Value)

            Dim rel As New StiReport()

            ' Sistema 2 loads the IPTU template; any other value loads the water template.
            If wksistema = 2 Then '' iptu
                rel.Load(wk_caminho_rel & "\rel_transferencia_iptu.mrt")
            Else '' agua
                rel.Load(wk_caminho_rel & "\rel_transferencia_agua.mrt")
            End If

            ' Replaces the template's data sources with one named fonte_dados built from
            ' rel_caminho, which the report then reads from.
            rel.Dictionary.Databases.Clear()
            rel.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

            rel.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

            ' The selected row's id is passed to the report, which is then compiled and shown.
            rel("id") = Wk_ID

            rel.Compile()
            rel.Show()

        End If

    End Sub
End Class
