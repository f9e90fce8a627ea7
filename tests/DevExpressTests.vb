''' <summary>
''' The property search (FrmPesquisaIptu, a DevExpress grid screen) as frmRelReceitasDiversas opens
''' it: Button5 shows it modally, the grid lists the properties of the current exercise from the
''' database, and the user's gesture on the grid decides what comes back into TxtImovel. Also a
''' look-up cell of a grid (Exportação para o SINTER).
''' </summary>
<Collection("Database")>
Public Class DevExpressTests

    Private Shared ReadOnly Protegido As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Shared semeado As Boolean

    Public Sub New()
        If semeado Then Return
        semeado = True
        DatabaseFixture.Scalar("insert into tb_contribuinte (codigo, nome) values (9101, 'Ana Souza'), (9102, 'Bruno Lima'); " &
                               "insert into tb_logradouro (codigo, nome) values (9201, 'Rua das Flores'); " &
                               "insert into tb_cadastro_iptu (exercicio, cadastro, contribuinte, codigo_logradouro, numero) values " &
                               "(2031, 77001, 9101, 9201, '10'), (2031, 77002, 9102, 9201, '20'), (2030, 77003, 9101, 9201, '30')")
    End Sub

    ''' <summary>Presses Button5 of a new frmRelReceitasDiversas for exercise 2031; while the search
    ''' is open, focuses the grid row of the given owner and hands the grid to the gesture. A search
    ''' still open a second later is closed; fechou tells whether the gesture closed it.</summary>
    Private Shared Function Pesquisar(nome As String, gesto As Action(Of DataGridView), ByRef linhas As Integer, ByRef fechou As Boolean) As frmRelReceitasDiversas
        CadSis.WkExercicio = 2031
        Dim frm As New frmRelReceitasDiversas
        frm.Show()
        Dim vistas = 0, espera = 0, aberta As FrmPesquisaIptu = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If aberta IsNot Nothing Then
                                   espera += 1
                                   If espera = 10 Then t.Stop() : aberta.Close()
                                   Return
                               End If
                               aberta = Application.OpenForms.OfType(Of FrmPesquisaIptu)().FirstOrDefault()
                               If aberta Is Nothing Then Return
                               vistas = aberta.GridView1.RowCount
                               Dim dgv = aberta.GridContribuinte.Controls.Cast(Of Control)().SelectMany(Function(h) h.Controls.OfType(Of DataGridView)()).First()
                               Dim linha = Enumerable.Range(0, vistas).First(Function(i) CStr(aberta.GridView1.GetRowCellValue(i, "nome")) = nome)
                               dgv.CurrentCell = dgv(1, linha)
                               gesto(dgv)
                           End Sub
        t.Start()
        frm.Button5.PerformClick()
        fechou = espera < 10
        t.Dispose()
        linhas = vistas
        Return frm
    End Function

    ' A double-click hands back the cadastro of the focused row; the other exercise's property is
    ' not listed.
    <Fact>
    Public Sub DoubleClickedPropertyIsHandedBack()
        Dim linhas As Integer, fechou As Boolean
        Dim frm = Pesquisar("Bruno Lima", Sub(dgv) GetType(Control).GetMethod("OnDoubleClick", Protegido).Invoke(dgv, {EventArgs.Empty}), linhas, fechou)
        Assert.True(fechou)
        Assert.Equal(2, linhas)
        Assert.Equal("77002", frm.TxtImovel.Text)
        frm.Close()
    End Sub

    ' Enter closes the search without picking the focused row, so the field keeps its value.
    <Fact>
    Public Sub EnterClosesTheSearchWithoutPicking()
        Dim linhas As Integer, fechou As Boolean
        Dim frm = Pesquisar("Ana Souza", Sub(dgv) GetType(Control).GetMethod("ProcessCmdKey", Protegido).Invoke(dgv, {New Message(), Keys.Enter}), linhas, fechou)
        Assert.True(fechou)
        Assert.Equal("", frm.TxtImovel.Text)
        frm.Close()
    End Sub

    ' Exportação para o SINTER: a SINTER code picked in a row's look-up cell shows its text, and the
    ' row holds the code that Salvar stores, also when the look-up is open again with no pick; an
    ' unmapped row's look-up opened after it stays empty, so Salvar stores nothing for that row.
    <Fact>
    Public Sub LookUpPickShowsItsTextAndHoldsItsCode()
        DatabaseFixture.Scalar("delete from tb_tipoimovel_iptu where codigo in (9302, 9303); delete from tb_depara_codigo where codigo_antigo = 9303; insert into tb_tipoimovel_iptu (codigo, descricao) values (9302, 'Apartamento'), (9303, 'Sala')")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmValidacaoCamposImovel
        f.Show()
        f.btnPesquisar.PerformClick()
        Dim dgv = f.imovelGridControl.Controls.Cast(Of Control)().SelectMany(Function(h) h.Controls.OfType(Of DataGridView)()).First()
        Dim linha = Enumerable.Range(0, f.imovelGridView.RowCount).First(Function(i) CStr(f.imovelGridView.GetRowCellValue(i, "codigo")) = "9302 - Apartamento")
        Dim coluna = dgv.Columns.OfType(Of DataGridViewComboBoxColumn)().Single(Function(c) c.Visible).Index
        dgv.CurrentCell = dgv(coluna, linha)
        dgv.BeginEdit(True)
        DirectCast(dgv.EditingControl, ComboBox).SelectedIndex = 1
        dgv.EndEdit()
        Assert.Equal("02 - Apartamento", dgv(coluna, linha).FormattedValue)
        Assert.Equal(2, CInt(f.imovelGridView.GetRowCellValue(linha, "codigoNovoId")))
        ' Saved, listed again and opened, then the unmapped row's, the look-up is saved with no pick
        ' (each message box closed).
        Dim caixa As New Timer With {.Interval = 50}
        AddHandler caixa.Tick, Sub() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(m) m.GetType().Name.Contains("MessageBox"))?.Close()
        caixa.Start()
        f.btnSalvar.PerformClick()
        f.btnPesquisar.PerformClick()
        coluna = dgv.Columns.OfType(Of DataGridViewComboBoxColumn)().Single(Function(c) c.Visible).Index
        dgv.CurrentCell = dgv(coluna, linha)
        dgv.BeginEdit(True)
        dgv.CurrentCell = dgv(coluna, Enumerable.Range(0, f.imovelGridView.RowCount).First(Function(i) CStr(f.imovelGridView.GetRowCellValue(i, "codigo")) = "9303 - Sala"))
        dgv.BeginEdit(True)
        f.btnSalvar.PerformClick()
        caixa.Dispose()
        Assert.Equal(2, CInt(DatabaseFixture.Scalar("select codigo_novo from tb_depara_codigo where tipo_validacao = 0 and codigo_antigo = 9302")))
        Assert.Equal(0, CInt(DatabaseFixture.Scalar("select count(*) from tb_depara_codigo where codigo_antigo = 9303")))
        f.Close()
    End Sub
End Class
