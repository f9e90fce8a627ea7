''' <summary>
''' Lists the registrations a taxpayer holds across several municipal systems and opens the selected
''' one in other forms. On load, the dbCadastros instance generates registrations for the
''' contributor in TxtContribuinte and, when a system and registration are already supplied, looks
''' up that one registration. Each button handler reads the "sistema" and "cadastro" cells of the
''' grid's current row. It copies them, sometimes with the contributor or CadSis.WkExercicio, into
''' text boxes on a target form, then shows that form modally. Every value is written before
''' ShowDialog is called.
''' </summary>
Public Class FrmCadastros
    Protected objCadastros As New dbCadastros

    Private Sub FrmCadastros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Users flagged "Sim" get only water registrations generated; everyone else gets water,
        ' IPTU, ISS and road registrations, in that order.
        If CadSis.wkUsuarioAgua = "Sim" Then
            objCadastros.GerarCadastrosAgua(TxtContribuinte.Text)
        Else
            objCadastros.GerarCadastrosAgua(TxtContribuinte.Text)
            objCadastros.GerarCadastrosIPTU(TxtContribuinte.Text)
            objCadastros.GerarCadastrosISS(TxtContribuinte.Text)
            objCadastros.GerarCadastrosEstrada(TxtContribuinte.Text)
        End If

        ' VB's And evaluates both comparisons, which is harmless here. CDbl raises
        ' InvalidCastException if TxtCadastro does not hold a number.
        If TxtSistema.Text <> "" And TxtCadastro.Text <> "" Then
            objCadastros.BuscaCadastro(TxtSistema.Text, CDbl(TxtCadastro.Text))
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim wkSistema As Integer = 0
        Dim wkCadastro As Double = 0

        ' When the form was opened with a specific system and registration, opening a registration
        ' from the grid is refused.
        If TxtSistema.Text <> "" And TxtCadastro.Text <> "" Then
            MsgBox("Opção Inválida no momento!")
            Exit Sub

        End If

        ' An empty grid has no current row to read, so the handler only shows a message.
        If GridItens.Rows.Count > 0 Then
            ' Cell values convert implicitly to Integer and Double. For example, a cadastro of
            ' 1234 becomes 1234.0 here and "1234" again when assigned to a Text property.
            wkSistema = GridItens.CurrentRow.Cells("sistema").Value
            wkCadastro = GridItens.CurrentRow.Cells("cadastro").Value

            '------------------------------------------
            ' Sistema de Água
            If wkSistema = 1 Then
                ' The target's default form instance is filled before ShowDialog. TxtConsulta gets
                ' "S" in this handler, while the certificate and query handlers put the system
                ' code there instead.
                FrmCadlig_Agua.TxtCadastro.Text = wkCadastro
                FrmCadlig_Agua.TxtConsulta.Text = "S"
                FrmCadlig_Agua.ShowDialog()
            End If
            '------------------------------------------
            ' Sistema de IPTU
            If wkSistema = 2 Then
                FrmCadastro_Iptu.TxtCadastro.Text = wkCadastro
                FrmCadastro_Iptu.TxtExercicio.Text = CadSis.WkExercicio
                FrmCadastro_Iptu.txtconsulta.Text = "S"
                FrmCadastro_Iptu.ShowDialog()
            End If

            '------------------------------------------
            ' Sistema de ISS
            If wkSistema = 3 Or wkSistema = 4 Then
                ' Both system codes 3 and 4 are routed to the same fiscal registration form.
                FrmCadastro_Fiscal.TxtCadastro.Text = wkCadastro
                FrmCadastro_Fiscal.TxtConsulta.Text = "S"
                FrmCadastro_Fiscal.ShowDialog()
            End If

            '------------------------------------------
            ' Sistema de Estrada
            If wkSistema = 5 Then
                FrmCadastro_Estrada.TxtCadastro.Text = wkCadastro
                FrmCadastro_Estrada.TxtConsulta.Text = "S"
                FrmCadastro_Estrada.ShowDialog()
            End If
        Else
            MsgBox("Nenhum Cadastro Selecionado para Abertura!")

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim wkSistema As Integer = 0
        Dim wkCadastro As Double = 0
        If GridItens.Rows.Count > 0 Then
            wkSistema = GridItens.CurrentRow.Cells("sistema").Value
            wkCadastro = GridItens.CurrentRow.Cells("cadastro").Value

            FrmCertidaoNegativa.TxtExercicio.Text = CadSis.WkExercicio
            FrmCertidaoNegativa.TxtCadastro.Text = wkCadastro
            ' The integer system code is written as text, so system 2 arrives as "2".
            FrmCertidaoNegativa.TxtConsulta.Text = wkSistema
            FrmCertidaoNegativa.ShowDialog()
        Else
            MsgBox("Nenhum Cadastro Selecionado para Emissão da Certidão Negativa!")

        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim wkSistema As Integer = 0
        Dim wkCadastro As Double = 0
        If GridItens.Rows.Count > 0 Then
            wkSistema = GridItens.CurrentRow.Cells("sistema").Value
            wkCadastro = GridItens.CurrentRow.Cells("cadastro").Value

            FrmConsulta_Valores.TxtCadastro.Text = wkCadastro
            FrmConsulta_Valores.TxtConsulta.Text = wkSistema
            FrmConsulta_Valores.TxtContribuinte.Text = TxtContribuinte.Text
            ' The contributor is passed twice: as plain text, and as the combo's SelectedValue so
            ' the combo starts on the same contributor.
            FrmConsulta_Valores.CmbContribuinte.SelectedValue = TxtContribuinte.Text
            FrmConsulta_Valores.ShowDialog()
        Else
            MsgBox("Nenhum Cadastro Selecionado para Consulta de Débitos!")

        End If
    End Sub

    Private Sub BtValorVenal_Click(sender As Object, e As EventArgs) Handles BtValorVenal.Click
        Dim wkSistema As Integer = 0
        Dim wkCadastro As Double = 0
        If GridItens.Rows.Count > 0 Then
            wkSistema = GridItens.CurrentRow.Cells("sistema").Value

            ' Only system 2, the IPTU system in the Click handler above, qualifies. The check runs
            ' before the registration number is read.
            If wkSistema <> 2 Then
                MsgBox("Sistema Inválido para Emissão da Certidão de Valor Venal!")
                Exit Sub
            End If

            wkCadastro = GridItens.CurrentRow.Cells("cadastro").Value

            FrmCertidaoValorVenal.TxtExercicio.Text = CadSis.WkExercicio
            FrmCertidaoValorVenal.TxtCadastro.Text = wkCadastro
            FrmCertidaoValorVenal.TxtConsulta.Text = wkSistema
            FrmCertidaoValorVenal.ShowDialog()
        Else
            MsgBox("Nenhum Cadastro Selecionado para Emissão da Certidão de Valor Venal!")

        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim wkSistema As Integer = 0
        Dim wkCadastro As Double = 0
        If GridItens.Rows.Count > 0 Then
            wkSistema = GridItens.CurrentRow.Cells("sistema").Value

            wkCadastro = GridItens.CurrentRow.Cells("cadastro").Value

            ' Unlike the debt query, this extract form receives the contributor only as text,
            ' together with the registration and system code.
            FrmExtrato_Dam.TxtContribuinte.Text = TxtContribuinte.Text
            FrmExtrato_Dam.TxtCadastro.Text = wkCadastro
            FrmExtrato_Dam.TxtConsulta.Text = wkSistema
            FrmExtrato_Dam.ShowDialog()
        Else
            MsgBox("Nenhum Cadastro Selecionado para Consulta de Débitos!")

        End If
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub
End Class
