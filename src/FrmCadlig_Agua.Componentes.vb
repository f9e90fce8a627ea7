Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Arrecadacao.Utilitarios.FuncoesGlobais


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
