Imports System.ServiceModel
Imports Newtonsoft
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors
Imports Arrecadacao.Utilidades.Auxiliares
Imports System.Net.Mail

Partial Public Class MdiPrincipal
    Inherits System.Windows.Forms.Form

#Region "Menu"

#End Region

End Class
