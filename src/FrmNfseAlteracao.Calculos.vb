' Keeps the tax fields of the NFS-e edit form consistent with each other. The event handlers at
' the end read the current control texts and combo SelectedValues and pass them to the Habilitar
' and Calcular routines, which treat empty text as zero and write currency text, with any R$
' symbol stripped, back into other boxes. HabilitarAliquota decides whether the rate box can be
' edited and fills it from dbNfse, by service subitem or through the Simples Nacional revenue
' calculation. CalcularValorRecolher splits the ISS value into its retained and to-collect boxes.
' No state is kept apart from the controls, so every routine must run after the boxes it reads are
' current.
Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only exigibility values 1, 6 and 7 let the user pick an incidence municipality; any other
    ''' value locks the three controls and empties them.
    ''' </summary>
    Private Sub HabilitarMunicipioIncidencia(exigibilidadeISS As Integer, cboIncidenciaUF As ComboBox, cboIncidenciaCidade As ComboBox, txtIncidencia As TextBox)
        If exigibilidadeISS = 1 Or exigibilidadeISS = 6 Or exigibilidadeISS = 7 Then
            cboIncidenciaUF.Enabled = True
            cboIncidenciaCidade.Enabled = True
            txtIncidencia.Enabled = True
        Else
            With cboIncidenciaUF
                .Enabled = False
                ' Setting SelectedValue to -1 leaves the combo with no selected item, so no
                ' earlier state or city remains chosen while the combo is locked.
                .SelectedValue = -1
            End With
            With cboIncidenciaCidade
                .Enabled = False
                .SelectedValue = -1
            End With
            ' When the box passed in is the form's txtIncidencia, clearing it raises
            ' txtIncidencia_TextChanged, which recomputes the rate and the ISS split with no
            ' incidence municipality.
            txtIncidencia.Text = ""
            txtIncidencia.Enabled = False
            txtIncidencia.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Rules are applied in order. Regime 5, then exigibility 2 to 5, lock the box at 0,00. A
    ''' Simples optant gets an editable box. Anyone else gets an editable box only when the
    ''' incidence municipality differs from the generating one. Otherwise the box is locked and
    ''' filled with the rate for the service subitem.
    ''' </summary>
    Private Sub HabilitarAliquota(txtAliquota As TextBox, prestadorCpfCnpj As String, exigibilidadeIss As Integer, regime As Integer, optanteSimples As Integer, municipioGerador As Integer, municipioIncidencia As Integer?, subItemLista As Integer?)
        If Not regime = 5 Then
            If exigibilidadeIss = 2 Or exigibilidadeIss = 3 Or exigibilidadeIss = 4 Or exigibilidadeIss = 5 Then
                txtAliquota.Enabled = False
                txtAliquota.ReadOnly = True
                txtAliquota.BackColor = Color.Gainsboro
                txtAliquota.Text = "0,00"
            Else
                If optanteSimples = 1 Then
                    ' The box is unlocked only on the switch from disabled. If it is already
                    ' enabled, a rate the user typed is kept untouched.
                    If txtAliquota.Enabled = False Then
                        txtAliquota.Enabled = True
                        txtAliquota.ReadOnly = False
                        txtAliquota.BackColor = Color.White

                        ' Text is empty or holds the "0,00" an earlier branch left in it, so the
                        ' Simples rate is computed then.
                        If txtAliquota.Text = "" OrElse txtAliquota.Text = "0,00" Then
                            CalcularAliquotaSimplesNacional(txtAliquota, prestadorCpfCnpj)
                        End If
                    End If
                Else
                    ' A null incidence is treated like one in the generating municipality: the
                    ' rate comes from the database and can't be edited.
                    If Not IsNothing(municipioIncidencia) Then
                        If municipioGerador <> municipioIncidencia Then
                            'habilitar 
                            txtAliquota.Enabled = True
                            txtAliquota.ReadOnly = False
                            txtAliquota.BackColor = Color.White
                        Else
                            txtAliquota.Enabled = False
                            txtAliquota.ReadOnly = True
                            txtAliquota.BackColor = Color.Gainsboro

                            BuscarAliquota(txtAliquota, subItemLista)
                        End If
                    Else
                        txtAliquota.Enabled = False
                        txtAliquota.ReadOnly = True
                        txtAliquota.BackColor = Color.Gainsboro

                        BuscarAliquota(txtAliquota, subItemLista)
                    End If
                End If
            End If
        Else
            txtAliquota.Enabled = False
            txtAliquota.ReadOnly = True
            txtAliquota.BackColor = Color.Gainsboro
            txtAliquota.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Writes quantity × unit price, rounded to 2 decimals, into ValorTotal of the focused grid
    ''' row, then re-sums every row. With a comma-decimal culture, 12,50 and 3 give 37,50. Quantity
    ''' goes through Integer.Parse, so a fractional quantity such as 1,5 fails, and any parse
    ''' failure only shows the message while the row stays as it was.
    ''' </summary>
    Private Sub CalcularValorServico(grdViewServicos As DevExpress.XtraGrid.Views.Grid.GridView, valorUnitario As String, quantidade As String)
        Try
            If valorUnitario = "" Then
                valorUnitario = "0"
            End If

            If quantidade = "" Then
                quantidade = "0"
            End If

            Dim valorTotal As String = Format(Math.Round(Decimal.Parse(valorUnitario) * Integer.Parse(quantidade), 2), "C").Replace("R$", "")
            grdViewServicos.SetRowCellValue(grdViewServicos.FocusedRowHandle, "ValorTotal", valorTotal)

            CalcularValorServicos(grdViewServicos)
        Catch ex As Exception
            MsgBox("Digite um valor válido para o valor unitário/quantidade", MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing assigned to a Decimal is 0, so an empty grid yields 0,00. The same total becomes the
    ''' services value and the base for PIS, COFINS, IR, INSS and CSLL.
    ''' </summary>
    Private Sub CalcularValorServicos(gridView As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim valorTotal As Decimal = Nothing

        For i As Integer = 0 To gridView.DataRowCount - 1
            ' The cell value comes back as Object and is added by late binding, so each ValorTotal
            ' must convert to a number; the currency text stored by CalcularValorServico does.
            valorTotal += gridView.GetRowCellValue(i, "ValorTotal")
        Next

        txtValorServicos.Text = Format(valorTotal, "C").Replace("R$", "")
        txtBasePIS.Text = Format(valorTotal, "C").Replace("R$", "")
        txtBaseCOFINS.Text = Format(valorTotal, "C").Replace("R$", "")
        txtBaseIR.Text = Format(valorTotal, "C").Replace("R$", "")
        txtBaseINSS.Text = Format(valorTotal, "C").Replace("R$", "")
        txtBaseCSLL.Text = Format(valorTotal, "C").Replace("R$", "")
    End Sub

    Private Sub CalcularValorLiquido(txtValorLiquido As TextBox, valorServicos As String, valorPIS As String, valorCofins As String, valorInss As String, valorIr As String, valorCsll As String, outrasRetencoes As String, valorIssRetido As String, descontoIncondicionado As String, descontoCondicionado As String)
        ' Every empty argument becomes "0", so a blank field counts as zero rather than failing
        ' the parse.
        If valorServicos = "" Then
            valorServicos = "0"
        End If

        If valorPIS = "" Then
            valorPIS = "0"
        End If

        If valorCofins = "" Then
            valorCofins = "0"
        End If

        If valorInss = "" Then
            valorInss = "0"
        End If

        If valorIr = "" Then
            valorIr = "0"
        End If

        If valorCsll = "" Then
            valorCsll = "0"
        End If

        If outrasRetencoes = "" Then
            outrasRetencoes = "0"
        End If

        If valorIssRetido = "" Then
            valorIssRetido = "0"
        End If

        If descontoIncondicionado = "" Then
            descontoIncondicionado = "0"
        End If

        If descontoCondicionado = "" Then
            descontoCondicionado = "0"
        End If

        ' A non-numeric field is caught and the net value keeps its old value.
        ' Example: 1000 − 6,50 PIS − 30 COFINS − 50 ISS retido = 913,50.
        Try
            ' valorServicos stays a String and is converted implicitly by the subtraction, while
            ' the other nine are parsed; the order of the subtractions does not change the result.
            Dim calculoValorLiquido = valorServicos - Decimal.Parse(valorPIS) - Decimal.Parse(valorCofins) - Decimal.Parse(valorInss) - Decimal.Parse(valorIr) - Decimal.Parse(valorCsll) - Decimal.Parse(outrasRetencoes) - Decimal.Parse(valorIssRetido) - Decimal.Parse(descontoIncondicionado) - Decimal.Parse(descontoCondicionado)
            txtValorLiquido.Text = Format(calculoValorLiquido, "C").Replace("R$", "")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Base = services − deductions − unconditional discount; 1000 − 100 − 50 gives 850,00. Any
    ''' conversion failure is swallowed and the box keeps its previous text.
    ''' </summary>
    Private Sub CalcularBaseCalculo(txtBaseCalculo As TextBox, valorServicos As String, valorDeducoes As String, descontoIncondicionado As String)
        Try
            If valorServicos = "" Then
                valorServicos = "0"
            End If

            If valorDeducoes = "" Then
                valorDeducoes = "0"
            End If

            If descontoIncondicionado = "" Then
                descontoIncondicionado = "0"
            End If

            Dim baseCalculo As Decimal = Format(Decimal.Parse(valorServicos) - Decimal.Parse(valorDeducoes) - Decimal.Parse(descontoIncondicionado), "C").Replace("R$", "")
            txtBaseCalculo.Text = Format(baseCalculo, "C").Replace("R$", "")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sums the seven amounts. There is no Try here, so non-numeric text throws to the caller;
    ''' txtValorISS_TextChanged catches it, but the PIS-to-other-retentions handlers do not.
    ''' </summary>
    Private Sub CalcularValorTotalTributos(txtValorTotalTributos As TextBox, valorPis As String, valorCofins As String, valorInss As String, valorIr As String, valorCsll As String, outrasRetencoes As String, valorIss As String)
        If valorPis = "" Then
            valorPis = "0"
        End If

        If valorCofins = "" Then
            valorCofins = "0"
        End If

        If valorInss = "" Then
            valorInss = "0"
        End If

        If valorIr = "" Then
            valorIr = "0"
        End If

        If valorCsll = "" Then
            valorCsll = "0"
        End If

        If outrasRetencoes = "" Then
            outrasRetencoes = "0"
        End If

        If valorIss = "" Then
            valorIss = "0"
        End If

        txtValorTotalTributos.Text = Format(Decimal.Parse(valorPis) + Decimal.Parse(valorCofins) + Decimal.Parse(valorInss) + Decimal.Parse(valorIr) + Decimal.Parse(valorCsll) + Decimal.Parse(outrasRetencoes) + Decimal.Parse(valorIss), "C").Replace("R$", "")
    End Sub

    Private Sub CalcularValorIss(txtValorIss As TextBox, baseCalculo As String, aliquota As String)
        If baseCalculo = "" Then
            baseCalculo = "0"
        End If

        If aliquota = "" Then
            aliquota = "0"
        End If

        ' The rate is a percentage, so it is divided by 100 and the product is rounded to 2
        ' decimals: base 1000 and rate 2,5 give 25,00.
        txtValorIss.Text = Format(Math.Round(Decimal.Parse(baseCalculo) * (Decimal.Parse(aliquota) / 100), 2), "C").Replace("R$", "")
    End Sub

    ''' <summary>
    ''' Sets both output boxes, or neither. With exigibility 1, an incidence equal to the generating
    ''' municipality and regime 1 to 3, both become 0,00. Otherwise the retention choice decides:
    ''' null leaves both boxes untouched, 1 moves the whole ISS to retained, and any other value
    ''' moves it to collect, or zeroes both when the provider is a Simples optant.
    ''' </summary>
    Private Sub CalcularValorRecolher(txtValorRecolher As TextBox, txtValorIssRetido As TextBox, exigibilidadeISS As Integer,
                                      municipioGerador As Integer, regime As Integer, optanteSimples As Integer, valorIss As String,
                                      issRetido As Integer?, municipioIncidencia As Integer?)
        If valorIss = "" Then
            valorIss = "0"
        End If

        ' A null incidence skips this block, so the retention rules below decide the split.
        If exigibilidadeISS = 1 Then 'Exigibilidade do iss exigível, tem que verificar se é retido ou a recolher
            'Verificar se o tomador está no mesmo municio que o prestador 
            If Not IsNothing(municipioIncidencia) Then
                If municipioGerador = municipioIncidencia Then
                    If regime = 1 Or regime = 2 Or regime = 3 Then
                        txtValorIssRetido.Text = "0,00"
                        txtValorRecolher.Text = "0,00"
                        Exit Sub
                    End If
                End If
            End If

        End If

        If Not IsNothing(issRetido) Then
            ' A non-retained Simples optant collects nothing here, so both boxes are zero rather
            ' than showing the ISS as to collect.
            If issRetido <> 1 And optanteSimples = 1 Then
                txtValorIssRetido.Text = "0,00"
                txtValorRecolher.Text = "0,00"
                Exit Sub
            End If

            If issRetido = 1 Then
                txtValorIssRetido.Text = Format(Decimal.Parse(valorIss), "C").Replace("R$", "")
                txtValorRecolher.Text = "0,00"
            Else
                txtValorIssRetido.Text = "0,00"
                txtValorRecolher.Text = Format(Decimal.Parse(valorIss), "C").Replace("R$", "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The stored rate is divided by 100 and shown with the Percent format, which multiplies it
    ''' back by 100 with two decimals; a stored 2 becomes "2,00". A null subitem leaves the text as
    ''' it was.
    ''' </summary>
    Private Sub BuscarAliquota(txtAliquota As TextBox, subItemLista As Integer?)
        If Not IsNothing(subItemLista) Then
            txtAliquota.Text = Format(dbNfse.BuscarAliquota(subItemLista.Value) / 100, "Percent").Replace("%", "")
        End If
    End Sub

    ''' <summary>
    ''' Combo values 1 and 2 follow the retention flag of the service subitem. With no subitem, only
    ''' the message is shown and the combo keeps its value.
    ''' </summary>
    Private Sub BuscarServicoRetido(cboRetido As ComboBox, subItemLista As Integer?)
        If Not IsNothing(subItemLista) Then
            Dim retencao As Boolean = dbNfse.BuscarRetencao(subItemLista.Value)

            If retencao = True Then
                cboRetido.SelectedValue = 1 'Sim
            Else
                cboRetido.SelectedValue = 2 'Não
            End If
        Else
            MsgBox("Por favor, adicione ao menos 1 serviço para a nota.", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Works out RBT12, the provider's twelve-month revenue. The month count runs from the Ano/Mes
    ''' of the first row returned to now; with 12 or more months the stored RBT12 is used. With
    ''' fewer months, the mean of the per-month averages of the returned rows is multiplied by 12.
    ''' With no rows at all, the current month's value is multiplied by 12. The revenue band found
    ''' for RBT12 then gives the nominal and effective rates.
    ''' </summary>
    Private Sub CalcularAliquotaSimplesNacional(txtAliquota As TextBox, prestadorCpfCnpj As String)
        Try
            Dim rbt12 As Decimal = 0

            Dim dataTableAux As DataTable = dbNfse.BuscarMesesApuradosRBT12(prestadorCpfCnpj)
            Dim numeroMesesApurado As Integer = 0
            If dataTableAux.Rows.Count > 0 Then
                numeroMesesApurado = CInt(ContarMeses(New Date(CInt(dataTableAux(0)("Ano")), CInt(dataTableAux(0)("Mes")), 1)))
            End If

            If numeroMesesApurado < 12 Then
                'Fazer cálculos
                If dataTableAux.Rows.Count < 1 Then
                    Dim mes = Date.Now.Month
                    Dim ano = Date.Now.Year
                    Dim valorMensalRBT12 = dbNfse.BuscarValorMensalRBT12(prestadorCpfCnpj, ano, mes)

                    rbt12 = (valorMensalRBT12 * 12)
                Else
                    Dim somaRBT12 As Decimal = 0

                    For Each row As DataRow In dataTableAux.Rows
                        somaRBT12 += dbNfse.BuscarMediaMensalRBT12(prestadorCpfCnpj, CInt(row("Ano")), CInt(row("Mes")))
                    Next

                    rbt12 = (somaRBT12 / dataTableAux.Rows.Count) * 12
                End If
            Else
                rbt12 = dbNfse.BuscarRBT12(prestadorCpfCnpj)
            End If

            ' The band is looked up with the real RBT12, before a zero is replaced by 1.
            Dim tableFaixa As DataTable = dbNfse.BuscarFaixa(rbt12, 3)

            ' A zero RBT12 would divide by zero on the next line; with 1, the deduction counts
            ' against one unit of revenue.
            If rbt12 = 0 Then
                rbt12 = 1
            End If

            ' Nominal = (RBT12 × band rate − deduction) / RBT12. For example, with 360000, 11,2 %
            ' and a deduction of 9360: (40320 − 9360) / 360000 = 0,086. An ISS share of 33,5 %
            ' then gives an effective 0,02881.
            Dim aliquotaNominal As Decimal = ((rbt12 * (tableFaixa.Rows(0)("Aliquota") / 100)) - tableFaixa.Rows(0)("ValorDeducao")) / rbt12
            Dim aliquotaEfetiva As Decimal = (aliquotaNominal * (tableFaixa.Rows(0)("Iss") / 100))

            ' 0,02881 × 100 rounds to 2,88. Dividing by 100 and formatting as Percent turns that
            ' into the text "2,88".
            txtAliquota.Text = Format(Math.Round(aliquotaEfetiva * 100, 2) / 100, "Percent").Replace("%", "")
        Catch ex As Exception
            ' Rethrowing keeps the original stack trace, so a failed lookup reaches whoever
            ' triggered HabilitarAliquota.
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Turns a date into a running month number, ignoring the day, so two dates can be subtracted
    ''' as whole months.
    ''' </summary>
    Function ajustaMesAno(d As Date)
        Return d.Year * 12 + d.Month
    End Function

    Function ContarMeses(ByVal dataOriginal As Date)
        ' March of one year to January of the next gives 10, which counts as fewer than 12 months
        ' in CalcularAliquotaSimplesNacional.
        Return ajustaMesAno(Date.Now) - ajustaMesAno(dataOriginal)
    End Function

    ''' <summary>
    ''' Unlike CalcularValorIss, the product is not rounded. Only the "C" format limits the shown
    ''' decimals: base 1000 at 0,65 % gives 6,50.
    ''' </summary>
    Public Sub CalcularImposto(textBox As TextBox, baseCalculo As String, aliquota As String)
        If baseCalculo = "" Then
            baseCalculo = "0"
        End If

        If aliquota = "" Then
            aliquota = "0"
        End If

        textBox.Text = (Decimal.Parse(baseCalculo) * Decimal.Parse(aliquota) / 100).ToString("C").Replace("R$", "")
    End Sub

    Private Sub txtIncidencia_TextChanged(sender As Object, e As EventArgs) Handles txtIncidencia.TextChanged
        ' Nothing is recalculated until at least one service exists, because the rate lookup needs
        ' the service subitem from cboServico.
        If cboServico.Items.Count > 0 Then
            If txtIncidencia.Text = "" Then
                ' Empty text is passed as Nothing, so both routines take their no-incidence
                ' branches. The rate is set before the ISS split is recomputed.
                HabilitarAliquota(txtAliquota, txtPrestadorDoc.Text, cboExigibilidade.SelectedValue, cboRegime.SelectedValue, cboOptanteSimples.SelectedValue, municipioGerador, Nothing, cboServico.SelectedValue)
                CalcularValorRecolher(txtValorRecolher, txtValorISSRetido, cboExigibilidade.SelectedValue, municipioGerador, cboRegime.SelectedValue, cboOptanteSimples.SelectedValue, txtValorISS.Text, cboRetido.SelectedValue, Nothing)
            Else
                ' The text is converted with CInt, so it must hold a whole municipality code.
                HabilitarAliquota(txtAliquota, txtPrestadorDoc.Text, cboExigibilidade.SelectedValue, cboRegime.SelectedValue, cboOptanteSimples.SelectedValue, municipioGerador, CInt(txtIncidencia.Text), cboServico.SelectedValue)
                CalcularValorRecolher(txtValorRecolher, txtValorISSRetido, cboExigibilidade.SelectedValue, municipioGerador, cboRegime.SelectedValue, cboOptanteSimples.SelectedValue, txtValorISS.Text, cboRetido.SelectedValue, CInt(txtIncidencia.Text))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any exception, such as from CInt on the incidence text, is swallowed, and the two ISS boxes
    ''' keep their values.
    ''' </summary>
    Private Sub cboRetido_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboRetido.SelectedValueChanged
        Try
            If txtIncidencia.Text = "" Then
                CalcularValorRecolher(txtValorRecolher, txtValorISSRetido, cboExigibilidade.SelectedValue, municipioGerador, cboRegime.SelectedValue, cboOptanteSimples.SelectedValue, txtValorISS.Text, cboRetido.SelectedValue, Nothing)
            Else
                CalcularValorRecolher(txtValorRecolher, txtValorISSRetido, cboExigibilidade.SelectedValue, municipioGerador, cboRegime.SelectedValue, cboOptanteSimples.SelectedValue, txtValorISS.Text, cboRetido.SelectedValue, CInt(txtIncidencia.Text))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The split between retained and to-collect ISS is redone first, then the total of taxes is
    ''' rebuilt with the new ISS value.
    ''' </summary>
    Private Sub txtValorISS_TextChanged(sender As Object, e As EventArgs) Handles txtValorISS.TextChanged
        Try
            If txtIncidencia.Text = "" Then
                CalcularValorRecolher(txtValorRecolher, txtValorISSRetido, cboExigibilidade.SelectedValue, municipioGerador, cboRegime.SelectedValue, cboOptanteSimples.SelectedValue, txtValorISS.Text, cboRetido.SelectedValue, Nothing)
            Else
                CalcularValorRecolher(txtValorRecolher, txtValorISSRetido, cboExigibilidade.SelectedValue, municipioGerador, cboRegime.SelectedValue, cboOptanteSimples.SelectedValue, txtValorISS.Text, cboRetido.SelectedValue, CInt(txtIncidencia.Text))
            End If

            CalcularValorTotalTributos(txtValorTributos, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISS.Text)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each federal tax box reruns the same pair: the net value with every current deduction and
    ''' discount, then the total of taxes.
    ''' </summary>
    Private Sub txtValorPIS_TextChanged(sender As Object, e As EventArgs) Handles txtValorPIS.TextChanged
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)
        CalcularValorTotalTributos(txtValorTributos, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISS.Text)
    End Sub

    Private Sub txtValorCOFINS_TextChanged(sender As Object, e As EventArgs) Handles txtValorCOFINS.TextChanged
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)
        CalcularValorTotalTributos(txtValorTributos, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISS.Text)
    End Sub

    Private Sub txtValorINSS_TextChanged(sender As Object, e As EventArgs) Handles txtValorINSS.TextChanged
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)
        CalcularValorTotalTributos(txtValorTributos, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISS.Text)
    End Sub

    Private Sub txtValorIR_TextChanged(sender As Object, e As EventArgs) Handles txtValorIR.TextChanged
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)
        CalcularValorTotalTributos(txtValorTributos, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISS.Text)
    End Sub

    Private Sub txtValorCSLL_TextChanged(sender As Object, e As EventArgs) Handles txtValorCSLL.TextChanged
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)
        CalcularValorTotalTributos(txtValorTributos, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISS.Text)
    End Sub

    Private Sub txtOutrasRetencoes_TextChanged(sender As Object, e As EventArgs) Handles txtOutrasRetencoes.TextChanged
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)
        CalcularValorTotalTributos(txtValorTributos, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, txtOutrasRetencoes.Text, txtValorISS.Text)

        ' Utils.TextBoxMoeda runs after both totals have already been computed from the current
        ' text of the box.
        Utils.TextBoxMoeda(txtOutrasRetencoes)
    End Sub

End Class
