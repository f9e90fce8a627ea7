' Declares part of the designer-generated form class FrmParcelamento: its components container and
' two string fields visible to every part of the partial class.
Imports MySql.Data.MySqlClient
Imports Arrecadacao.Constantes
Imports Arrecadacao.RegraDeNegocio.ParametroBiz
Imports Arrecadacao.RegraDeNegocio
Imports Arrecadacao.App_Code
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmParcelamento
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Dim at class level makes both fields Private, and each holds Nothing until assigned.
    ''' </summary>
    Dim WGeraParcelamento As String
    Dim WFaturaAgua As String

End Class
