Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' Part CONV: conversion of another system's data. The source tables that the conversion screen reads
''' (the other system's _Contribuinte and _Contribuintes-Telefones) are made in the stand-in's test
''' catalog beside the program's own; the conversions run through the screen's buttons, as the
''' menu opens it, and the converted rows are read back. Business registers 9501-9502.
''' </summary>
<Collection("Database")>
Public Class ConvTests
    Implements IDisposable

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        DatabaseFixture.Scalar("DROP TABLE IF EXISTS _Contribuinte; CREATE TABLE _Contribuinte (codigo int NULL, situacao varchar(20) NULL)")
        DatabaseFixture.Scalar("DROP TABLE IF EXISTS [_Contribuintes-Telefones]; CREATE TABLE [_Contribuintes-Telefones] (CodigoContribuinte int NULL, tipo varchar(20) NULL, ddd varchar(3) NULL, numero varchar(12) NULL, ativo bit NULL)")
        DatabaseFixture.Scalar("delete from tb_cadastro_fiscal where cadastro in (9501, 9502);" &
            " insert into tb_cadastro_fiscal (cadastro) values (9501), (9502);" &
            " insert into _Contribuinte (codigo, situacao) values (9501, 'Baixada'), (9502, 'Outra');" &
            " insert into [_Contribuintes-Telefones] (CodigoContribuinte, tipo, ddd, numero, ativo) values (9501, 'Comercial', '11', '33334444', 1), (9502, 'Comercial', '19', '55556666', 0), (9502, 'Celular', '19', '987654321', 1)")
    End Sub

    ''' <summary>Runs a conversion button, closing its closing message; returns the messages shown.</summary>
    Private Shared Function Executar(botao As Button) As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        f.Close()
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            botao.PerformClick()
        Finally
            relogio.Stop()
        End Try
        Return textos
    End Function

    Private Shared Function Campo(coluna As String, cadastro As Integer) As Object
        Return DatabaseFixture.Scalar("select " & coluna & " from tb_cadastro_fiscal where cadastro = " & cadastro)
    End Function

    ' Telefones: the active commercial and mobile phones land in the business register as ddd-número;
    ' an inactive one is left out.
    <Fact>
    Public Sub ActivePhonesAreConverted()
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"fim"}, Executar(f.Button37))
        Assert.Equal({"fim"}, Executar(f.Button39))
        f.Close()
        Assert.Equal("11-33334444", Campo("tel_comercial", 9501))
        Assert.True(IsDBNull(Campo("tel_comercial", 9502)))
        Assert.Equal("19-987654321", Campo("celular", 9502))
    End Sub

    ' Situação: each status becomes its code; an unknown one keeps the code of the row before.
    <Fact>
    Public Sub StatusIsConvertedToItsCode()
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"fim"}, Executar(f.Button40))
        f.Close()
        Assert.Equal(2, CInt(Campo("codigo_isencao", 9501)))
        Assert.Equal(2, CInt(Campo("codigo_isencao", 9502)))
    End Sub

    ' The rows and source tables go, so that other parts' tests don't meet them.
    Public Sub Dispose() Implements IDisposable.Dispose
        DatabaseFixture.Scalar("delete from tb_cadastro_fiscal where cadastro in (9501, 9502); DROP TABLE IF EXISTS _Contribuinte; DROP TABLE IF EXISTS [_Contribuintes-Telefones]")
    End Sub

End Class
