' Builds a consumption report for a chosen year and month over a range of registration numbers. On
' print, the form checks the required fields and picks a random batch id. It has objAguaRelConsumo
' clear and then fill temporary rows under that id, and points a Stimulsoft report at those rows,
' joined through tb_cadlig_agua to tb_contribuinte for the name. The travar and destravar calls
' bracket that work inside Try/Finally, so destravar runs even if generation or display throws.
Imports MySql.Data.MySqlClient

Public Class FrmAguaRelConsumo

    ''' <summary>
    ''' One instance serves every click, so all data calls for a run go through the same object.
    ''' </summary>
    Protected objAguaRelConsumo As New dbAguaRelConsumo()

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim varsql As String
        ' Only year and month are required; the registration range boxes are passed on as typed,
        ' even when empty.
        If Me.TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Me.TxtExercicio.Focus()
            Exit Sub
        End If

        If Me.cmbMes.Text = "" Then
            MsgBox("Mês Obrigatório!")
            Me.cmbMes.Focus()
            Exit Sub
        End If

        ' Static keeps a single Random across clicks instead of reseeding each time; Next(1, 1000)
        ' returns 1 through 999.
        Static numero As New Random()
        Dim id_geracao As Integer = numero.Next(1, 1000)
        ' Refresh paints the loading image immediately, because the UI thread stays busy until the
        ' Finally block hides it.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        objAguaRelConsumo.travar()
        Try

            ' The rows under this id are deleted before generating, because the report query
            ' filters only on id_geracao; with id 427 it reads just the rows where id_geracao =
            ' 427.
            objAguaRelConsumo.DeletaDados(id_geracao)

            ' SelectedIndex is zero-based, so the first list entry becomes month 1 and the twelfth
            ' becomes month 12.
            objAguaRelConsumo.GerarTMP(id_geracao, CInt(TxtExercicio.Text), Me.cmbMes.SelectedIndex + 1, Me.TxtCadastroIni.Text, Me.TxtCadastroFin.Text)

            Dim rel As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport()

            rel.Load(CadSis.wk_caminho_rel + "\rel_agua_consumo.mrt")
            ' The template's own connections are dropped and replaced by a single one named
            ' fonte_dados built from CadSis.rel_caminho.
            rel.Dictionary.Databases.Clear()
            rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            rel.Dictionary.Variables("usuario").Value = CadSis.WkUsuario

            ' DirectCast throws unless the template has a component named DataBand1 whose source
            ' is a SQL source.
            Dim dataBand As Stimulsoft.Report.Components.StiDataBand = DirectCast(rel.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
            Dim itemDataSource As Stimulsoft.Report.Dictionary.StiSqlSource = DirectCast(dataBand.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
            varsql = ""

            varsql = "SELECT tb_tmp_agua_consumo.id_geracao, tb_tmp_agua_consumo.cadastro, " & _
             "tb_tmp_agua_consumo.exercicio, tb_tmp_agua_consumo.mes, " & _
             "tb_tmp_agua_consumo.var1, tb_tmp_agua_consumo.consumo1, " & _
             "tb_tmp_agua_consumo.var2, tb_tmp_agua_consumo.consumo2, " & _
             "tb_tmp_agua_consumo.var3, tb_tmp_agua_consumo.consumo3, " & _
             "tb_tmp_agua_consumo.var4, tb_tmp_agua_consumo.consumo4, " & _
             "tb_tmp_agua_consumo.var5, tb_tmp_agua_consumo.consumo5, " & _
             "tb_tmp_agua_consumo.var6, tb_tmp_agua_consumo.consumo6, " & _
             "tb_tmp_agua_consumo.var7, tb_tmp_agua_consumo.consumo7, " & _
             "tb_tmp_agua_consumo.var8, tb_tmp_agua_consumo.consumo8, " & _
             "tb_tmp_agua_consumo.var9, tb_tmp_agua_consumo.consumo9, " & _
             "tb_tmp_agua_consumo.var10, tb_tmp_agua_consumo.consumo10, " & _
             "tb_tmp_agua_consumo.var11, tb_tmp_agua_consumo.consumo11, " & _
             "tb_tmp_agua_consumo.var12, tb_tmp_agua_consumo.consumo12, " & _
             "tb_contribuinte.nome " & _
             "FROM " & _
             "tb_tmp_agua_consumo " & _
             "INNER JOIN tb_cadlig_agua ON tb_tmp_agua_consumo.cadastro = tb_cadlig_agua.cadastro " & _
             "INNER JOIN tb_contribuinte ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " & _
             "where tb_tmp_agua_consumo.id_geracao = " & id_geracao
            ' When the radio button is checked, rows are ordered by registration number; otherwise
            ' they are ordered by name.
            If Me.RaCadastro.Checked Then
                varsql = varsql & " order by tb_tmp_agua_consumo.cadastro"
            Else
                varsql = varsql & " order by tb_contribuinte.nome"
            End If
            ' The command must be replaced before Compile, which builds the report from the
            ' dictionary as it stands.
            itemDataSource.SqlCommand = varsql

            rel.Compile()
            rel.Show()

        Finally
            objAguaRelConsumo.destravar()
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
        End Try
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' A result of 0 from SoNumeros marks the key as handled, so the box drops it; the two
        ' registration boxes below repeat this check.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtExercicio.TextChanged
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastroIni.TextChanged

    End Sub

    Private Sub TxtCadastroFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCadastroFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastroFin.TextChanged

    End Sub
End Class
