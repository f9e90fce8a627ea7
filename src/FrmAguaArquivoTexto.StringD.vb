' Turns the first row of the month's analysis parameters into seven fixed-width "D" text lines,
' one for each water-quality measure. GerarStringD reads that row, works out one date and calls
' MontarLinhaD for each measure in a fixed order, collecting the lines in an ArrayList. An empty
' list means no row was found or an error occurred.
Imports MySql.Data.MySqlClient
Imports ArrecadacaoBeans
Imports ArrecadacaoBusiness
Imports Arrecadacao.Util
Imports Arrecadacao.Relatorio
Imports Microsoft.VisualBasic
Imports System.Threading
Imports DevExpress.XtraSplashScreen
Imports Arrecadacao.FrmSplash

Partial Public Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

    Protected Function GerarStringD(ByVal exercicio As Integer, ByVal mes As Integer)
        ' Lets the window repaint before the splash description changes.
        Windows.Forms.Application.DoEvents()

        SplashScreenManager.Default.SetWaitFormDescription("Montando linha D")
        Thread.Sleep(100)

        Dim lista As New ArrayList
        Dim strD As String = ""

        Try

            Dim analise As DataTable = objArquivoTexto.BuscarParametrosAnalise(exercicio, mes)
            Dim data As Date
            If analise.Rows.Count > 0 Then
                ' The date is built from the form's text boxes, not from the exercicio and mes
                ' arguments, and the implicit conversion follows the current culture. For example,
                ' 01/06/2024 falls on a Saturday, so it becomes 03/06/2024.
                data = "01/" + txtMes.Text + "/" + txtExercicio.Text
                ' A Saturday or Sunday is moved to the following Monday.
                If data.DayOfWeek = DayOfWeek.Sunday Then
                    data = data.AddDays(1)
                ElseIf data.DayOfWeek = DayOfWeek.Saturday Then
                    data = data.AddDays(2)
                End If

                ' Each value column is converted to String implicitly, so a DBNull there throws
                ' and the catch empties the list.
                strD = MontarLinhaD("CLORO", analise.Rows(0)("valor1"), "De 0,2 a 2,0", "mg/L", data)
                lista.Add(strD)

                strD = MontarLinhaD("FLUOR", analise.Rows(0)("valor2"), "De 0,6 a 0,8", "mg/L", data)
                lista.Add(strD)

                strD = MontarLinhaD("PH", analise.Rows(0)("valor3"), "De 6,0 a 9,5", ".", data)
                lista.Add(strD)

                strD = MontarLinhaD("TURBIDEZ", analise.Rows(0)("valor4"), "Ate 5,0", "UT", data)
                lista.Add(strD)

                strD = MontarLinhaD("COR", analise.Rows(0)("valor5"), "Ate 15", "uHz", data)
                lista.Add(strD)

                strD = MontarLinhaD("MB COLI. TOT COLI.", analise.Rows(0)("valor6"), "Ausencia em 100", "ml", data)
                lista.Add(strD)

                strD = MontarLinhaD("SABOR/ODOR", analise.Rows(0)("valor7"), "Nao Objetavel", ".", data)
                lista.Add(strD)
            End If

        Catch ex As Exception
            Windows.Forms.Application.DoEvents()

            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha C")
            Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            ' Blocks this thread for about ten seconds so the error text stays readable.
            Thread.Sleep(10000)

            ' Drops any lines already built, so callers never get a partial set.
            lista.Clear()
        End Try

        Return lista
    End Function

    Public Function MontarLinhaD(ByVal produto As String, ByVal valor As String, ByVal parametro As String, ByVal unidade As String, ByVal data As Date)
        Dim strG As String = ""

        ' The layout is "D", then five fields padded to 30, then the date twice padded to 10, for
        ' 171 characters in all. PadRight never truncates, so a longer value shifts every later
        ' field.
        strG &= "D"
        strG &= produto.PadRight(30, " "c)
        strG &= valor.PadRight(30, " "c)
        strG &= parametro.PadRight(30, " "c)
        strG &= unidade.PadRight(30, " "c)
        strG &= "".PadRight(30, " "c)
        strG &= data.ToString("dd/MM/yyyy").PadRight(10, " "c)
        strG &= data.ToString("dd/MM/yyyy").PadRight(10, " "c)

        Return strG
    End Function

End Class
