' Declares the controls of a Windows Forms form, split across a partial class: a menu strip with
' many menu items and separators, a status strip with text labels, a tooltip provider, a timer and
' three protected data objects. Each control field is declared WithEvents, so methods of the class
' can subscribe to its events with Handles clauses, and assigning a new instance to a field moves
' those subscriptions onto that instance. Because the controls are Friend, any code in the same
' assembly can reach them, not just the form itself. Nothing here creates the controls, so every
' field is Nothing until it is assigned, and no events are wired until then.
Imports System.Net

Partial Public Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' One ToolTip component serves every control on the form, and the tip text for each control is
    ''' set through SetToolTip rather than stored here.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' The status label fields appear in this strip only after they are added to its Items
    ''' collection, so declaring them here does not place or order them.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Menu items are flat fields here, and their nesting comes only from each parent's
    ''' DropDownItems collection, so a menu item field can be declared but never shown.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents CadastrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContribuintesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarraUsuario As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so a Tick handler can update status
    ''' labels directly without Invoke, and the timer fires only while Enabled is True.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BarraDataHora As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LogradourosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroBancárioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsuáriosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BarraAdm As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents EmpresaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipoDeArrecadaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SistemasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarraEx As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BarraExercicio As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TipoDeIsençõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AtualizaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReferênciaCorreçãoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClassificaçãoContábilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlanoDeContasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlanoLocalToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TributosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only draw a divider between neighbouring menu items, and their order of
    ''' declaration does not set their position, because the parent's DropDownItems order decides
    ''' that.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VencimentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MódulosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÁguaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiscalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IptuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TcemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceitasDiversasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnáliseDeTratamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParâmetrosDeCálculosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParâmetrosDeConsumoMinimoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParâmetrosDeConsumoEmExcessoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabelaCodigoDeCobrançaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnormalidadesDeLeituraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastroDeLigaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LeituristaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeituraMensalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogsOperaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConsultasToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem97 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SINTERToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçãoAPIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValidaçãoDeLogradouroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValidaçãoDeImoveisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportaçãoParaOSINTERToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' These data objects are Protected and not WithEvents, so forms that inherit this class can
    ''' use them, but no Handles clause can bind to their events. Each one stays Nothing until it is
    ''' assigned, so calling a member before that raises NullReferenceException.
    ''' </summary>
    Protected objGeral As dbGeral
    Protected objFechamento_Movimento As dbFechamento_Movimento
    Protected objLogin As dbLogin

End Class
