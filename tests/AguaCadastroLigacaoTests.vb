' Drives the water connection register screen end to end against the test database. It seeds a
' contributor, a street, a sector and a category under the codes 9711 and 97, then fills the form,
' saves it and reads the rows back. A 50 ms WinForms timer catches each message box the save
' opens, reads its text through reflection and answers Yes, so the blocked click returns. The same
' default form instance serves the whole test, so Novo is clicked before each new record.
Imports System.Globalization
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' The water connection register (FrmCadlig_Agua), through its screen's default
''' instance as MdiPrincipal.CadLig_Agua opens it.
''' </summary>
<Collection("Database")>
Public Class AguaCadastroLigacaoTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            ' My.Forms hands back the project's default instance of each form, so every access
            ' below reaches the same open screen.
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    ' Cadastro de ligação: a contributor is required; a new connection is saved with its street,
    ' category, situation and sector, and comes back with its combos chosen and its benefits, which
    ' Novo then clears.
    <Fact>
    Public Sub ConnectionIsRegisteredAndLoadedBack()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkCodUsuario = 1
        ' The deletes run before the inserts, so a rerun after a failed run starts from the same
        ' rows.
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro = 970101; delete from tb_contribuinte where codigo = 9711; delete from tb_logradouro where codigo = 9711;" &
            " delete from tb_setor_agua where codigo = 97; delete from tb_agua_categoria where codigo = 97; delete from tb_agua_beneficios where cadastro = 970101;" &
            " insert into tb_contribuinte (codigo, nome) values (9711, 'Dora Cisterna'); insert into tb_logradouro (codigo, tipo, nome) values (9711, 'Rua', 'da Represa');" &
            " insert into tb_setor_agua (codigo, descricao) values (97, 'Represa'); insert into tb_agua_categoria (codigo, descricao) values (97, 'Comercial')")
        Dim f = Forms.FrmCadlig_Agua
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtCadastro.Text = "970101"
        Dim mensagens As New List(Of String)
        ' A WinForms timer ticks on the UI thread, and the modal box keeps pumping messages, so
        ' Tick fires while PerformClick is still waiting inside the box.
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                ' ToList copies OpenForms first, because closing a box changes the collection
                ' while it is being walked.
                For Each caixa As Form In Application.OpenForms.Cast(Of Form).ToList
                    If caixa.GetType.Name.Contains("MessageBox") Then
                        Dim campo = caixa.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        mensagens.Add(CStr(campo.GetValue(caixa)))
                        caixa.DialogResult = DialogResult.Yes
                        caixa.Close()
                    End If
                Next
            End Sub
        relogio.Start()
        f.BtSalvar.PerformClick()
        ' The first save has no contributor, so the newest caught message must be this refusal.
        Assert.Equal("Contribuinte Obrigatório!", mensagens.Last())
        f.TxtContribuinte.Text = "9711"
        f.CmbContribuinte.SelectedValue = 9711
        f.TxtCod_Logradouro.Text = "9711"
        f.CmbLogradouro.SelectedValue = 9711
        f.TxtNumero.Text = "45"
        f.CmbCod_Setor.SelectedValue = 97
        f.CmbCategoria.SelectedValue = 97
        f.CmbEsgoto.SelectedIndex = 0
        f.CmbSituacao.SelectedIndex = 0
        f.BtSalvar.PerformClick()
        ' The timer stops after the save succeeds, so later clicks get no automatic Yes.
        relogio.Stop()
        Assert.Equal(9711, CInt(DatabaseFixture.Scalar("select contribuinte from tb_cadlig_agua where cadastro = 970101")))
        Assert.Equal(97, CInt(DatabaseFixture.Scalar("select cod_setor from tb_cadlig_agua where cadastro = 970101")))
        f.BtNovo.PerformClick()
        ' The benefit is inserted after the save, so the reload shows it and the next Novo has a
        ' row to clear.
        DatabaseFixture.Scalar("insert into tb_agua_beneficios (cadastro, codigo_beneficio, descricao) values (970101, 1, 'Tarifa social')")
        Dim db As New dbCadlig_Agua
        ' Carregar fills the default form, which is why the assertions read the loaded values from
        ' f.
        db.Carregar(970101)
        Assert.Equal("Dora Cisterna", f.CmbContribuinte.Text)
        Assert.Equal(97, CInt(f.CmbCod_Setor.SelectedValue))
        ' A new connection entered next starts without the benefits shown.
        f.BtNovo.PerformClick()
        ' Zero rows shows that Novo emptied the grid loaded for 970101.
        Assert.Equal(0, f.GridBeneficios.Rows.Count)
        f.Close()
    End Sub

End Class
