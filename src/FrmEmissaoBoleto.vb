Imports System.Data.Common
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient


Imports System.Data.SqlClient

Partial Public Class FrmEmissaoBoleto
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtCodIsento As System.Windows.Forms.TextBox
    Friend WithEvents TxtOrdem As System.Windows.Forms.TextBox
    Friend WithEvents TxtPDF As System.Windows.Forms.TextBox
    Friend WithEvents TxtLogradouroInicial As System.Windows.Forms.TextBox
    Friend WithEvents TxtLogradouroFinal As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataDocumento As System.Windows.Forms.TextBox
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents TxtModoAlteracao As System.Windows.Forms.TextBox
    Friend WithEvents TxtParcelaUnica As System.Windows.Forms.TextBox
    Friend WithEvents TxtTipoArrecadacao As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Only the listed fields are cleared; TxtOrdem, TxtPDF, the logradouro range,
    ''' TxtDataDocumento, TxtCodIsento, TxtModoAlteracao and TxtParcelaUnica keep their text.
    ''' </summary>
    Private Sub FrmEmissaoBoleto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        TxtAno.Text = ""
        TxtCdDivida.Text = ""
        TxtCdSubDivida.Text = ""
        TxtCidade_uf_cep_Sacado.Text = ""
        TxtContribuinte.Text = ""
        TxtDescontoUnica.Text = ""
        TxtDescricao.Text = ""
        TxtDescricao_Debito.Text = ""
        TxtEndereco_Sacado.Text = ""
        txtExpFinanceiro.Text = ""
        TxtMensagem.Text = ""
        TxtMes.Text = ""
        TxtParcela.Text = ""
        TxtSeqSistema.Text = ""
        TxtSeqSistemaFinal.Text = ""
        TxtSistema.Text = ""
        TxtTipo.Text = ""
        TxtTipoArrecadacao.Text = ""
    End Sub

    Private Sub FrmEmissaoBoleto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The combo must be filled before SelectedValue is set below, because a value can only be
        ' selected if it matches an item that is already loaded.
        objEmissao_Boleto.AlimentaTipoArrecadacao()

        Dim strSistema As String = System.Windows.Forms.Application.ExecutablePath
        ' Takes the four characters just before ".EXE". For "C:\x\agua.EXE", InStr returns 10, so
        ' Mid starts at 6 and reads "agua". The match ignores case, and without it strSistema
        ' stays the full path, which selects the first branch.
        Dim Posicao As Integer = InStr(UCase(strSistema), ".EXE")
        If Posicao > 0 Then
            strSistema = Mid(strSistema, Posicao - 4, 4)
        End If
        If strSistema <> "agua" Then
            TxtMensagem.Text = GetSetting("BWarrecadacao", "Padrao", "instrucoes", "")
            ' A bank placed in TxtTipoArrecadacao before loading takes priority over the saved
            ' default. The combo holds Integer ids, so the text is converted for its entry to be found.
            If TxtTipoArrecadacao.Text = "" Then
                CmbArrecadacao.SelectedValue = CInt(Val(GetSetting("BWarrecadacao", "Padrao", "idbanco", "0")))
            Else
                CmbArrecadacao.SelectedValue = CInt(Val(TxtTipoArrecadacao.Text))
            End If
        Else
            TxtMensagem.Text = GetSetting("BWarrecadacaoagua", "Padrao", "instrucoes", "")
            If TxtTipoArrecadacao.Text = "" Then
                ' The water-billing default falls back to an empty string here, where the other
                ' branch falls back to "0".
                CmbArrecadacao.SelectedValue = CInt(Val(GetSetting("BWarrecadacaoagua", "Padrao", "idbanco", "")))
            Else
                CmbArrecadacao.SelectedValue = CInt(Val(TxtTipoArrecadacao.Text))
            End If
        End If

        TxtDescricao.Text = ""
    End Sub

End Class
