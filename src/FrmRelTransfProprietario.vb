' Shows a Stimulsoft report of ownership transfers for one registration number within the system
' chosen in the combo. The print handler checks the inputs, loads the rel_transferencia.mrt
' template, points it at the rel_caminho connection, sets the user variable, replaces the SQL of
' DataBand1's source, then compiles and shows the report. The load handler calls
' objConsulta.AlimentaSistemaRel and focuses the number box. Key handlers limit the number box to
' what ValidaTextBox.SoNumeros accepts, and let Delete clear the combo, which blocks printing
' until a system is chosen again.
Imports System.Data
Imports System.Data.OleDb
Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components
Imports DevExpress.XtraEditors

Public Class FrmRelTransfProprietario
    ''' <summary>
    ''' Used here only by the load handler.
    ''' </summary>
    Protected objConsulta As New dbTransferencias_Contrib 'Obj referências aos objetos.


    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimir.Click
        Dim cadastro As Long
        ' TryParse also rejects empty or non-numeric text, so cadastro is a valid Long whenever
        ' the report branch runs.
        If (txtCadastro.Text <> "" Or txtCadastro.Text <> Nothing) And CmbSistema.SelectedIndex > -1 And Long.TryParse(txtCadastro.Text, cadastro) Then ''testa se cadastro foi preenchido e se sistema foi escolhido
            'carrega relatório de emissao 
            Dim stiRel As New StiReport
            stiRel.Load(wk_caminho_rel & "\rel_transferencia.mrt")

            With stiRel
                ' The template's connections are cleared and replaced by one named "fonte_dados",
                ' built from rel_caminho, for the report to query at run time.
                .Dictionary.Databases.Clear()
                .Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                .Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                'apos adicionar a fonte de dados e
                'muda a string de conexão do datasource

                'Recebe o DataBand
                Dim db As StiDataBand = .GetComponentByName("DataBand1")
                'Atribuição pela DataSource
                Dim st = DirectCast(db.DataSource, StiSqlSource)
                Dim sqltxt1 As String = ""
                ' Address and current owner come from a different table per system: 1 uses
                ' tb_cadlig_agua, 2 uses tb_cadastro_iptu for the transfer's exercicio, and 3 or 4
                ' use tb_cadastro_fiscal. Any other system value leaves both columns NULL, because
                ' the CASE has no ELSE. The INNER JOIN drops transfers whose new owner is not in
                ' tb_contribuinte, while the LEFT JOIN keeps those with no matching previous
                ' owner. For example, 1234 with the combo value 2 ends the query with "WHERE
                ' tc.cadastro = 1234 AND tc.sistema = 2".
                sqltxt1 = "SELECT tc.sistema, tc.cadastro, tc.exercicio, tc.contribuinte, c.nome AS nome_contribuinte, tc.novo_contribuinte, cn.nome AS nome_contribuinte_novo, tc.data_transferencia, " _
                    & "CASE WHEN tc.sistema = 1 THEN ( SELECT UPPER (l.nome) + ', ' + UPPER (ca.numero) + ' ' + UPPER (ca.complemento) + ', ' + UPPER (ca.bairro) + ' - ' + UPPER (c.CidNome) + '/' + UPPER (e.EstadoSigla) FROM tb_cadlig_agua ca INNER JOIN tb_logradouro l ON l.codigo = ca.cod_logradouro INNER JOIN tb_cidades c ON c.CidadeID = ca.cidade INNER JOIN tb_estados e ON e.EstadoID = ca.uf WHERE ca.cadastro = tc.cadastro )" _
                    & " WHEN tc.sistema = 2 THEN ( SELECT TOP 1 UPPER (l.nome) + ', ' + UPPER (ci.numero) + ' ' + UPPER (ci.complemento) + ', ' + UPPER (ci.bairro) + ' - ' + UPPER (c.CidNome) + '/' + UPPER (e.EstadoSigla) FROM tb_cadastro_iptu ci INNER JOIN tb_logradouro l ON l.codigo = ci.codigo_logradouro INNER JOIN tb_cidades c ON c.CidadeID = ci.cidade INNER JOIN tb_estados e ON e.EstadoID = ci.uf WHERE ci.cadastro = tc.cadastro AND ci.exercicio = tc.exercicio ORDER BY ci.exercicio DESC )" _
                    & " WHEN tc.sistema = 3 OR tc.sistema = 4 THEN ( SELECT UPPER (l.nome) + ', ' + UPPER (cf.numero) + ' ' + UPPER (cf.complemento) + ' - ' + UPPER (cf.bairro) + ' - ' + UPPER (c.CidNome) + '/' + UPPER (e.EstadoSigla) FROM tb_cadastro_fiscal cf INNER JOIN tb_logradouro l ON l.codigo = cf.logradouro INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade INNER JOIN tb_estados e ON e.EstadoID = cf.uf WHERE cf.cadastro = tc.cadastro ) END AS Logradouro, " _
                    & "CASE WHEN tc.sistema = 1 THEN ( SELECT co.nome FROM tb_contribuinte co LEFT JOIN tb_cadlig_agua cad ON co.codigo = cad.contribuinte WHERE tc.cadastro = cad.cadastro ) " _
                    & "WHEN tc.sistema = 2 THEN ( SELECT TOP 1 co.nome FROM tb_contribuinte co LEFT JOIN tb_cadastro_iptu cadi ON co.codigo = cadi.contribuinte WHERE tc.cadastro = cadi.cadastro AND tc.exercicio = cadi.exercicio ORDER BY tc.exercicio DESC ) " _
                    & "WHEN tc.sistema = 3 OR tc.sistema = 4 THEN ( SELECT co.nome FROM tb_contribuinte co LEFT JOIN tb_cadastro_fiscal caf ON co.codigo = caf.contribuinte WHERE tc.cadastro = caf.cadastro ) END AS ContribuinteAtual " _
                    & "FROM tb_transferencias_contribuinte tc " _
                    & "LEFT JOIN tb_contribuinte c ON c.codigo = tc.contribuinte " _
                    & "INNER JOIN tb_contribuinte cn ON cn.codigo = tc.novo_contribuinte " _
                    & "WHERE tc.cadastro = " & cadastro & " AND tc.sistema = " & CmbSistema.SelectedValue
                st.SqlCommand = sqltxt1
                ' Compile runs after SqlCommand is set, so the rendered report uses the new query.
                .Compile()
                .Show()
            End With

        Else ''senao pede cadastro
            ' Also shown for text that does not parse as a Long.
            MessageBox.Show("Por favor, digite o cadastro e escolha o sistema")
        End If
    End Sub

    Private Sub FrmRelTransfProprietario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objConsulta.AlimentaSistemaRel()
        txtCadastro.Select()
    End Sub

    ''' <summary>
    ''' Each keystroke's character code is passed to ValidaTextBox.SoNumeros, and a result of 0
    ''' marks the key as handled, so the character never reaches the box.
    ''' </summary>
    Private Sub txtCadastro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        ' With SelectedIndex at -1, the next print click shows the prompt instead of the report.
        If e.KeyCode = Keys.Delete Then : CmbSistema.SelectedIndex = -1 : End If
    End Sub


End Class
