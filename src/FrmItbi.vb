' Declares a form's controls, two data-access objects created for each form instance, and a status
' string.
Option Explicit On
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmItbi
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning another control to a
    ''' field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents TxtAliquotaFinanciado As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents TxtConsGuia As System.Windows.Forms.TextBox
    Friend WithEvents BtAlterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImprimir As System.Windows.Forms.Button

    ''' <summary>
    ''' Created during construction, so each form instance gets its own pair.
    ''' </summary>
    Protected objItbi As New Arrecadacao.dbItbi
    Protected objGeral As New Arrecadacao.dbGeral

    ''' <summary>
    ''' A class-level Dim makes this a Private field that lasts for the form's lifetime.
    ''' </summary>
    Dim Status As String

End Class
