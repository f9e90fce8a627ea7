''' <summary>
''' Builds and shows the street report from rel_logradouro.mrt the same way: validate the optional
''' code range, bind one SQL data source, set user, sort and range values, then compile and display.
''' Both code boxes accept only the keys SoNumeros allows.
''' </summary>
Public Class FrmRelLogradouros

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'VALIDA RANGE DE CODIGOS
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            ' Rejects a half-filled range, such as "5" with an empty final code.
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If
            ' Val compares numerically, so "9" to "12" passes even though "9" sorts after "12" as
            ' text.
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If

        Dim rel As Stimulsoft.Report.StiReport
        rel = New Stimulsoft.Report.StiReport

        rel.Load(wk_caminho_rel & "\rel_logradouro.mrt")
        rel.Dictionary.Databases.Clear()
        rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' Sort by name sends "1", any other choice sends "0".
        If RaNome.Checked = True Then
            rel.Item("ordenacao") = "1"
        Else
            rel.Item("ordenacao") = "0"
        End If

        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            rel.Item("Codigo_Inicial") = TxtCodigoIni.Text
            rel.Item("Codigo_Final") = TxtCodigoFin.Text
        Else
            ' Without a range the data band filter is switched off so no code limit applies.
            Dim DB As Stimulsoft.Report.Components.StiDataBand = rel.GetComponentByName("DataBand1")
            DB.FilterOn = False
        End If

        ' Compilation follows all value assignments, and the viewer opens afterwards.
        rel.Compile()
        rel.Show()

    End Sub

    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim wk_char As Short = Asc(e.KeyChar)
        wk_char = ValidaTextBox.SoNumeros(wk_char)
        ' A zero from SoNumeros cancels the key so it never reaches the box.
        If wk_char = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim wk_char As Short = Asc(e.KeyChar)
        wk_char = ValidaTextBox.SoNumeros(wk_char)
        If wk_char = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
