Imports MySql.Data.MySqlClient

Public Class FrmRelInclusaoDivida
    ''' <summary>
    ''' Requires a year, then loads the template from wk_caminho_rel and replaces its data sources
    ''' with one SQL connection from rel_caminho. It then sets the user and year variables and shows
    ''' the report.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimir.Click
        Dim pExercicio As String

        pExercicio = Trim(TxtExercicio.Text)

        If pExercicio = "" Then
            MsgBox("Exercício Obrigatório!")
            TxtExercicio.Clear()
            TxtExercicio.Focus()
            Exit Sub
        End If

        Dim _Report As New Stimulsoft.Report.StiReport

        _Report.Load(wk_caminho_rel & "\rel_inclusao_divida.mrt")

        _Report.Dictionary.Databases.Clear()

        Dim _database As Stimulsoft.Report.Dictionary.StiSqlDatabase
        _database = New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
        _Report.Dictionary.Databases.Add(_database)

        _Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        _Report("exercicio_inclusao") = pExercicio

        _Report.Compile()

        ' Set after Compile, so the value reaches the compiled report that Show renders.
        _Report("inclusao_exercicio") = pExercicio

        _Report.Show()

    End Sub

    ''' <summary>
    ''' Marks the key handled, which drops it, whenever ValidaTextBox.SoNumeros returns 0.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim ss As Short = Asc(e.KeyChar)
        ss = ValidaTextBox.SoNumeros(ss)
        If ss = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
