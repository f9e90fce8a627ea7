' Declares the controls of a Windows Forms form as event-raising fields and wires one click
' handler that passes its work to Gerar_Inconsistencia. The class is partial, so these members
' merge with its other parts into a single form type. The Imports let MySQL, SQLite,
' System.ServiceModel, Arrecadacao.Ligacao_com_Banco and shared System.Math members be named here
' without qualification.
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports System.ServiceModel
Imports Arrecadacao.Ligacao_com_Banco
Imports System.Math

Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are declared WithEvents so that Handles clauses can bind to their events.
    ''' Removing WithEvents from a field breaks every handler that names it in a Handles clause.
    ''' </summary>
    Friend WithEvents Button5 As System.Windows.Forms.Button
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these controls. Assigning a
    ''' new control to a WithEvents field detaches the Handles-bound handlers from the old instance
    ''' and attaches them to the new one. Setting the field to Nothing leaves those handlers
    ''' unbound.
    ''' </summary>
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents ChCorrigir As System.Windows.Forms.CheckBox
    Friend WithEvents TxtParcelamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents TxtPagamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtDataFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' From here on the control types are written without a namespace. That compiles only through a
    ''' project-level import of System.Windows.Forms, because this file's own Imports do not include
    ''' that namespace.
    ''' </summary>
    Friend WithEvents Button28 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents Button33 As Button
    Friend WithEvents Button34 As Button
    Friend WithEvents Button35 As Button
    Friend WithEvents Button36 As Button
    Friend WithEvents Button37 As Button
    Friend WithEvents Button38 As Button
    Friend WithEvents Button39 As Button
    Friend WithEvents Button40 As Button
    Friend WithEvents Button41 As Button
    Friend WithEvents Button42 As Button
    Friend WithEvents Button43 As Button
    Friend WithEvents Button44 As Button
    ''' <summary>
    ''' Text1 and Text2 are declared as plain TextBox fields, so any text read from them arrives as
    ''' a String and must be converted before numeric or date use.
    ''' </summary>
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Button45 As Button
    Friend WithEvents Button46 As Button
    Friend WithEvents LblQtd As Label
    Friend WithEvents LblErro As Label
    Friend WithEvents Button47 As Button

    ''' <summary>
    ''' This compiles only while Button1 is a WithEvents field. The click handler just calls
    ''' Gerar_Inconsistencia, so the click event does not finish until that call returns.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The handler has no Try block, so any exception that escapes Gerar_Inconsistencia
        ' propagates out of the Click event unhandled by this code. The sender and e arguments are
        ' ignored, so every click runs the same call.
        Gerar_Inconsistencia()
    End Sub
End Class
