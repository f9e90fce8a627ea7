' Declares the controls of a Windows Forms window for entering an electronic service invoice: the
' customer's identification, address and contact fields, the issue date, a grid of billing
' installments, tax rates and calculation bases, and withheld and net totals. Every control field
' is declared WithEvents, so handlers in the partial class can attach to their events through
' Handles clauses. Three plain fields at the end hold form state: a data object, a Boolean flag
' and a status string.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNotaEletronica_ManutencaoNFS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Under the designer convention, this container holds non-control components so they can be
    ''' disposed together with the form. It stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents txtTelefone As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtComplemento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtEndereco As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRazaoSocial As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtInscEst As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtInscMun As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCPFCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' The issue date uses a DateTimePicker, but the due date in txtVencimento is a plain TextBox,
    ''' so the due value gets no built-in date checking.
    ''' </summary>
    Friend WithEvents dtDataEmissao As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCEP As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbUf As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents CmbCidade As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtVencimento As System.Windows.Forms.TextBox
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtFatura As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents dtGridFatura As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' The rate and base boxes come in pairs, one pair for each of IRFF, INSS, CSLL, COFINS and
    ''' PIS. Among these fields, ISSQN has only a value box, txtValorISSQN.
    ''' </summary>
    Friend WithEvents txtAliquotaIRFF As System.Windows.Forms.TextBox
    Friend WithEvents txtBaseCalculoIRFF As System.Windows.Forms.TextBox
    Friend WithEvents txtAliquotaINSS As System.Windows.Forms.TextBox
    Friend WithEvents txtBaseCalculoINSS As System.Windows.Forms.TextBox
    Friend WithEvents txtAliquotaCSLL As System.Windows.Forms.TextBox
    Friend WithEvents txtBaseCalculoCSLL As System.Windows.Forms.TextBox
    Friend WithEvents txtAliquotaCOFINS As System.Windows.Forms.TextBox
    Friend WithEvents txtBaseCalculoCOFINS As System.Windows.Forms.TextBox
    Friend WithEvents txtAliquotaPIS As System.Windows.Forms.TextBox
    Friend WithEvents txtBaseCalculoPIS As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtValorLiquidoNotaFiscal As System.Windows.Forms.TextBox
    Friend WithEvents txtValorISSQN As System.Windows.Forms.TextBox
    Friend WithEvents txtValorIRFF As System.Windows.Forms.TextBox
    Friend WithEvents txtValorINSS As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These column fields use unqualified type names, so they depend on System.Windows.Forms being
    ''' imported at project level.
    ''' </summary>
    Friend WithEvents atividade As DataGridViewTextBoxColumn
    Friend WithEvents aliquota As DataGridViewTextBoxColumn
    Friend WithEvents valorissqn As DataGridViewTextBoxColumn
    Friend WithEvents retencao As DataGridViewTextBoxColumn
    Friend WithEvents cidade As DataGridViewTextBoxColumn
    ''' <summary>
    ''' As an image column, its cells show a picture rather than editable text, so any action on it
    ''' has to come from a grid click event.
    ''' </summary>
    Friend WithEvents excluirFatura As DataGridViewImageColumn
    Friend WithEvents fatura As DataGridViewTextBoxColumn
    Friend WithEvents vencimento As DataGridViewTextBoxColumn
    Friend WithEvents valor As DataGridViewTextBoxColumn
    Friend WithEvents idservico As DataGridViewTextBoxColumn
    Friend WithEvents idfatura As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Like the columns, these are unqualified types resolved through the project import.
    ''' </summary>
    Friend WithEvents txtIDFatura As TextBox
    Friend WithEvents txtIDServico As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox

    ''' <summary>
    ''' Being Protected, this data object is reachable from forms that inherit this one. It starts
    ''' as Nothing and must be assigned before any member is called on it.
    ''' </summary>
    Protected objNotaEletronica_ManutencaoNFS As dbNotaEletronica_ManutencaoNFS
    ''' <summary>
    ''' Also Protected, this flag starts as False, as every Boolean field does in Visual Basic until
    ''' assigned.
    ''' </summary>
    Protected alterarServico As Boolean
    ''' <summary>
    ''' A class-level Dim makes this field Private, so unlike the two fields above it is hidden from
    ''' derived forms. It starts as Nothing, not as an empty string.
    ''' </summary>
    Dim Status As String

End Class
