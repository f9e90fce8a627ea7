Imports System.IO
Imports System.Reflection
Imports Arrecadacao

''' <summary>
''' Part PARC: installment agreements through their data classes and screens as the program joins
''' them, against the SQL Server stand-in's test catalog. These tests keep to system 2,
''' registrations from 922000, taxpayers from 92200 and the years 2076-2078.
''' </summary>
<Collection("Database")>
Partial Public Class ParcTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        CadSis.WkCodUsuario = 7
        CadSis.WkUsuario = "ANA"
        CadSis.WkExercicio = 2078
        CadSis.WkAdm = "Sim"
        Exec("delete from tb_cadastro_financeiro_seq where seqsistema between 922000 and 922999 or seqsistema in (select seqsistema from tb_cadastro_financeiro where contribuinte between 92200 and 92299)")
        Exec("delete from tb_cadastro_financeiro where contribuinte between 92200 and 92299 or seqsistema between 922000 and 922999")
        Exec("delete from tb_parcelamento_det where id in (select id from tb_parcelamento where contribuinte between 92200 and 92299)")
        Exec("delete from tb_parcelamento where contribuinte between 92200 and 92299")
        Exec("delete from tb_parcelamento_parametros where exercicio = 2078")
        Exec("insert into tb_movimento (data_abertura, usuario_abertura) select getdate(), 1 where not exists (select 1 from tb_movimento where data_fechamento is null)")
        Exec("delete from tb_indice where exercicio = 2078")
        Exec("insert into tb_indice(exercicio,divida,qtd_dias,multa,juros,multa_diaria) values (2078,'Sim',1,10,1,'Não'),(2078,'Não',1,2,1,'Não')")
        Exec("delete from tb_contribuinte where codigo between 92200 and 92299")
        Exec("insert into tb_contribuinte(codigo,nome,cpf,pessoa) values (92201,'CARLA PARCELADA','33333333333','F'),(92202,'DANIEL PARCELADO','44444444444','F')")
        If Scalar("select count(*) from tb_sistemas where codigo = 2") = 0 Then Exec("insert into tb_sistemas(codigo,descricao) values (2,'IPTU')")
        Exec("delete from tb_tributos where exercicio in (2076, 2077, 2078) and sistema = 2")
        Exec("insert into tb_tributos(exercicio,sistema,tributo,descricao) values (2076,2,1,'IMPOSTO PREDIAL'),(2077,2,1,'IMPOSTO PREDIAL'),(2078,2,1,'IMPOSTO PREDIAL')")
    End Sub

    Private Shared Sub Exec(sql As String)
        DatabaseFixture.Scalar(sql)
    End Sub

    Private Shared Function Scalar(sql As String) As Object
        Return DatabaseFixture.Scalar(sql)
    End Function

    ''' <summary>An inscribed IPTU debt of taxpayer 92201 with one tax (tributo 1).</summary>
    Private Shared Sub Debito(cadastro As Integer, ano As Integer, mes As Integer, valor As Decimal)
        Dim v = valor.ToString(Globalization.CultureInfo.InvariantCulture)
        Exec("insert into tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida) values (92201,2," & cadastro & "," & ano & "," & mes & ",1,0,0," & v & ",'" & ano & "-" & mes & "-10','" & ano & "-12-31')")
        Exec("insert into tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) values (2," & cadastro & "," & ano & "," & mes & ",1,0,0,1," & v & ",'" & ano & "-" & mes & "-10')")
    End Sub

    ''' <summary>Runs a job, answering Yes to each message box it shows; returns their texts.</summary>
    Private Shared Function Caixas(job As Action) As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        f.DialogResult = DialogResult.Yes
                        f.Close()
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            job()
        Finally
            relogio.Stop()
        End Try
        Return textos
    End Function

End Class
