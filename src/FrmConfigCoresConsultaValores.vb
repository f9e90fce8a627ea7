''' <summary>
''' Lets the user pick a display color for each of five categories and stores the choice through
''' dbConfigCores, one key per category. On load, each combo box is filled with named colors plus a
''' blank entry, and set to the stored color. Each choice is checked so that no two categories share
''' a color, and a rejected choice reverts the combo. Save and reset send the choices through
''' Salvar, which checks the color again and writes it. The Protected String fields hold the last
''' color known to be stored for each key; they serve as the baseline for spotting changes, for the
''' duplicate check and for reverting.
''' </summary>
Public Class FrmConfigCoresConsultaValores
    ''' <summary>
    ''' Shared database helper: it reads colors for the field initializers and LoadCombos, and
    ''' writes them through SalvarCor.
    ''' </summary>
    Protected dbCores As New dbConfigCores
    ''' <summary>
    ''' These five initializers query the database when the form object is built; LoadCombos reads
    ''' the same keys again and overwrites them.
    ''' </summary>
    Protected DividaAtiva As String = dbCores.BuscarCor("DividaAtiva")
    Protected DividaExercicio As String = dbCores.BuscarCor("DividaExercicio")
    Protected Parcelamento As String = dbCores.BuscarCor("Parcelamento")
    Protected CDA As String = dbCores.BuscarCor("CDA")
    Protected Ajuizamento As String = dbCores.BuscarCor("Ajuizamento")

    Private Sub FrmConfigCoresConsultaValores_Load(sender As Object, e As EventArgs) Handles Me.Load

        LoadCombos()

    End Sub

    ''' <summary>
    ''' Reads all five stored colors into locals before rebinding, so every combo and field reflects
    ''' one snapshot of the database.
    ''' </summary>
    Protected Sub LoadCombos()
        Dim DividaAtivaCor As String = dbCores.BuscarCor("DividaAtiva")
        Dim DividaExercicioCor As String = dbCores.BuscarCor("DividaExercicio")
        Dim ParcelamentoCor As String = dbCores.BuscarCor("Parcelamento")
        Dim CDACor As String = dbCores.BuscarCor("CDA")
        Dim AjuizamentoCor As String = dbCores.BuscarCor("Ajuizamento")

        ' Each combo gets its own new list and BindingSource, so changing one combo's selection
        ' does not move the current position of the others.
        cmbDividaAtiva.DataSource = New System.Windows.Forms.BindingSource(ListColors(), Nothing)
        cmbExercicio.DataSource = New System.Windows.Forms.BindingSource(ListColors(), Nothing)
        cmbParcelamento.DataSource = New System.Windows.Forms.BindingSource(ListColors(), Nothing)
        cmbCDA.DataSource = New System.Windows.Forms.BindingSource(ListColors(), Nothing)
        cmbAjuizamento.DataSource = New System.Windows.Forms.BindingSource(ListColors(), Nothing)

        ' Items are KeyValuePair entries, so the combo shows Key and SelectedValue returns Value;
        ' both hold the same color name.
        cmbDividaAtiva.DisplayMember = "Key"
        cmbDividaAtiva.ValueMember = "Value"
        cmbExercicio.DisplayMember = "Key"
        cmbExercicio.ValueMember = "Value"
        cmbParcelamento.DisplayMember = "Key"
        cmbParcelamento.ValueMember = "Value"
        cmbCDA.DisplayMember = "Key"
        cmbCDA.ValueMember = "Value"
        cmbAjuizamento.DisplayMember = "Key"
        cmbAjuizamento.ValueMember = "Value"

        ' Selecting by value matches the stored name against the list; assigning SelectedValue
        ' raises the SelectedIndexChanged handlers below.
        cmbDividaAtiva.SelectedValue = DividaAtivaCor
        cmbExercicio.SelectedValue = DividaExercicioCor
        cmbParcelamento.SelectedValue = ParcelamentoCor
        cmbCDA.SelectedValue = CDACor
        cmbAjuizamento.SelectedValue = AjuizamentoCor

        ' Repaints each preview panel from the combo's selection after binding.
        ColorirPanel(pnDividaAtiva, cmbDividaAtiva)
        ColorirPanel(pnExercicio, cmbExercicio)
        ColorirPanel(pnParcelamento, cmbParcelamento)
        ColorirPanel(pnCDA, cmbCDA)
        ColorirPanel(pnAjuizamento, cmbAjuizamento)

        ' The fields are updated only after the combos are set, so while the selections above are
        ' made, the handlers still compare against the previous field values.
        DividaAtiva = DividaAtivaCor
        DividaExercicio = DividaExercicioCor
        Parcelamento = ParcelamentoCor
        CDA = CDACor
        Ajuizamento = AjuizamentoCor
    End Sub

    ''' <summary>
    ''' Validates a new pick for this category against the saved colors and the other four combos,
    ''' then repaints its preview panel; the other four handlers follow the same pattern.
    ''' </summary>
    Private Sub cmbDividaAtiva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDividaAtiva.SelectedIndexChanged
        ' Index 0 is the blank " " entry, so clearing a category is never validated.
        If cmbDividaAtiva.SelectedIndex > 0 Then
            ' Re-selecting the color already stored for this category skips the check; otherwise
            ' CheckCor would find it among the saved fields and reject it.
            If cmbDividaAtiva.SelectedValue.ToString <> DividaAtiva Then
                ' The first argument is the candidate color and the other four are the current
                ' selections of the other combos, in any order.
                Dim msg As String = CheckCor(cmbDividaAtiva.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

                If msg <> "sucesso" Then

                    MsgBox(msg, MsgBoxStyle.Critical, "ATENÇÃO")
                    ' Restoring the stored value raises this handler again; that value equals the
                    ' field, so the nested check is skipped and only the panel is repainted.
                    Me.cmbDividaAtiva.Select()
                    Me.cmbDividaAtiva.SelectedValue = DividaAtiva
                End If
            End If
        End If
        ' Runs on every selection change, including the blank entry and a revert, so the panel
        ' always matches the combo.
        ColorirPanel(pnDividaAtiva, cmbDividaAtiva)
    End Sub

    ''' <summary>
    ''' Same flow as the DividaAtiva handler, with DividaExercicio as the baseline.
    ''' </summary>
    Private Sub cmbExercicio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbExercicio.SelectedIndexChanged
        If cmbExercicio.SelectedIndex > 0 Then
            If cmbExercicio.SelectedValue.ToString <> DividaExercicio Then
                Dim msg As String = CheckCor(cmbExercicio.SelectedValue.ToString, cmbDividaAtiva.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)
                If msg <> "sucesso" Then
                    MsgBox(msg, MsgBoxStyle.Critical, "ATENÇÃO")
                    Me.cmbExercicio.Select()
                    Me.cmbExercicio.SelectedValue = DividaExercicio
                End If
            End If
        End If
        ColorirPanel(pnExercicio, cmbExercicio)
    End Sub

    ''' <summary>
    ''' Same flow as the DividaAtiva handler, with Parcelamento as the baseline.
    ''' </summary>
    Private Sub cmbParcelamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbParcelamento.SelectedIndexChanged
        If cmbParcelamento.SelectedIndex > 0 Then
            If cmbParcelamento.SelectedValue.ToString <> Parcelamento Then
                Dim msg As String = CheckCor(cmbParcelamento.SelectedValue.ToString, cmbDividaAtiva.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

                If msg <> "sucesso" Then

                    MsgBox(msg, MsgBoxStyle.Critical, "ATENÇÃO")
                    Me.cmbParcelamento.Select()
                    Me.cmbParcelamento.SelectedValue = Parcelamento
                End If
            End If
        End If
        ColorirPanel(pnParcelamento, cmbParcelamento)
    End Sub

    ''' <summary>
    ''' Same flow as the DividaAtiva handler, with CDA as the baseline.
    ''' </summary>
    Private Sub cmbCDA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCDA.SelectedIndexChanged
        If cmbCDA.SelectedIndex > 0 Then
            If cmbCDA.SelectedValue.ToString <> CDA Then
                Dim msg As String = CheckCor(cmbCDA.SelectedValue.ToString, cmbDividaAtiva.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

                If msg <> "sucesso" Then

                    MsgBox(msg, MsgBoxStyle.Critical, "ATENÇÃO")
                    Me.cmbCDA.Select()
                    Me.cmbCDA.SelectedValue = CDA
                End If
            End If
        End If
        ColorirPanel(pnCDA, cmbCDA)
    End Sub

    ''' <summary>
    ''' Same flow as the DividaAtiva handler, with Ajuizamento as the baseline.
    ''' </summary>
    Private Sub cmbAjuizamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAjuizamento.SelectedIndexChanged
        If cmbAjuizamento.SelectedIndex > 0 Then
            If cmbAjuizamento.SelectedValue.ToString <> Ajuizamento Then
                Dim msg As String = CheckCor(cmbAjuizamento.SelectedValue.ToString, cmbDividaAtiva.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString, cmbCDA.SelectedValue.ToString)

                If msg <> "sucesso" Then

                    MsgBox(msg, MsgBoxStyle.Critical, "ATENÇÃO")
                    Me.cmbAjuizamento.Select()
                    Me.cmbAjuizamento.SelectedValue = Ajuizamento
                End If
            End If
        End If
        ColorirPanel(pnAjuizamento, cmbAjuizamento)
    End Sub

    ''' <summary>
    ''' Pressing Delete selects the blank entry, which clears this category's color; the other four
    ''' KeyUp handlers do the same for their combos.
    ''' </summary>
    Private Sub cmbDividaAtiva_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbDividaAtiva.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.cmbDividaAtiva.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbExercicio_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbExercicio.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.cmbExercicio.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbParcelamento_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbParcelamento.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.cmbParcelamento.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbCDA_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbCDA.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.cmbCDA.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbAjuizamento_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbAjuizamento.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.cmbAjuizamento.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Builds the item list shared in shape by all five combos: one blank entry, then the names of
    ''' the KnownColor values that pass the range test.
    ''' </summary>
    Protected Function ListColors()
        Dim col As New ArrayList
        ' The blank " " entry sits at index 0; the handlers, CheckCor and the reset rely on that
        ' position and that value.
        col.Add(New KeyValuePair(Of String, String)(" ", " "))
        For Each item As KnownColor In System.Enum.GetValues(GetType(KnownColor))
            ' Keeps only enum values strictly greater than 27 and strictly less than 168.
            If item > 27 And item < 168 Then
                col.Add(New KeyValuePair(Of String, String)(System.Enum.GetName(GetType(KnownColor), item), System.Enum.GetName(GetType(KnownColor), item)))
            End If
        Next
        Return col
    End Function

    ''' <summary>
    ''' Sets the panel's background from the color name selected in the combo.
    ''' </summary>
    Protected Sub ColorirPanel(panel As Panel, cmb As ComboBox)
        Try
            panel.BackColor = Color.FromName(cmb.SelectedValue)
            Return
        Catch ex As Exception
            ' If reading or converting the selection throws, the preview falls back to Color.Empty
            ' instead of letting the error escape.
            panel.BackColor = Color.Empty
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Returns whatever AtualizarCor returns; Salvar treats the exact string "sucesso" as success
    ''' and any other result as error text to show.
    ''' </summary>
    Protected Function SalvarCor(ByVal chave As String, ByVal valor As String)
        Return dbCores.AtualizarCor(chave, valor)
    End Function

    ''' <summary>
    ''' Returns "sucesso" or a user message. A blank or empty color is always accepted. Otherwise
    ''' the color is first checked against the five saved fields, then against the four given combo
    ''' values. Example: if CDA is saved as "Red", picking "Red" anywhere gives the "já está
    ''' cadastrada" message. If "Blue" is chosen but not yet saved for DividaAtiva, picking "Blue"
    ''' for CDA gives the "já está selecionada" message.
    ''' </summary>
    Public Function CheckCor(ByVal cor As String, ByVal cmbCompara1 As String, ByVal cmbCompara2 As String, ByVal cmbCompara3 As String, ByVal cmbCompara4 As String)

        If cor <> " " And cor <> "" Then
            ' The saved fields include the caller's own category, so callers only invoke this when
            ' the candidate differs from that category's stored value.
            If cor = DividaAtiva Or cor = DividaExercicio Or cor = Parcelamento Or cor = CDA Or cor = Ajuizamento Then
                Return "A cor " + cor + " já está cadastrada para uma das demais opções. Por favor, selecione outra."
            Else
                If cor = cmbCompara1 Or cor = cmbCompara2 Or cor = cmbCompara3 Or cor = cmbCompara4 Then
                    Return "A cor " + cor + " já está selecionada para uma das demais opções. Por favor, selecione outra."
                Else
                    Return "sucesso"
                End If
            End If
        Else
            Return "sucesso"
        End If
    End Function

    ''' <summary>
    ''' Saves only the combos whose value differs from the stored field, in a fixed order, and
    ''' collects every failure into one final message.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Dim msg As String
        Dim msgFinal As String = ""

        ' Unchanged categories are skipped; otherwise validation would reject a color because it
        ' matches the category's own saved value.
        If cmbDividaAtiva.SelectedValue.ToString <> DividaAtiva Then

            msg = Salvar("DividaAtiva", cmbDividaAtiva, cmbParcelamento.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)
            If msg <> "sucesso" Then
                msgFinal = msg
            Else
                ' On success the field is advanced at once, so the categories processed next are
                ' checked against the newly saved color.
                DividaAtiva = cmbDividaAtiva.SelectedValue
            End If

        End If

        If cmbExercicio.SelectedValue.ToString <> DividaExercicio Then

            msg = Salvar("DividaExercicio", cmbExercicio, cmbDividaAtiva.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

            If msg <> "sucesso" Then
                msgFinal += msg
            Else
                DividaExercicio = cmbExercicio.SelectedValue
            End If

        End If

        If cmbParcelamento.SelectedValue.ToString <> Parcelamento Then

            msg = Salvar("Parcelamento", cmbParcelamento, cmbDividaAtiva.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

            If msg <> "sucesso" Then
                msgFinal += msg
            Else
                Parcelamento = cmbParcelamento.SelectedValue
            End If
        End If

        If cmbCDA.SelectedValue.ToString <> CDA Then

            msg = Salvar("CDA", cmbCDA, cmbParcelamento.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbDividaAtiva.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

            If msg <> "sucesso" Then
                msgFinal += msg
            Else
                CDA = cmbCDA.SelectedValue
            End If
        End If

        If cmbAjuizamento.SelectedValue.ToString <> Ajuizamento Then

            msg = Salvar("Ajuizamento", cmbAjuizamento, cmbParcelamento.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbDividaAtiva.SelectedValue.ToString, cmbCDA.SelectedValue.ToString)

            If msg <> "sucesso" Then
                msgFinal += msg
            Else
                Ajuizamento = cmbAjuizamento.SelectedValue
            End If
        End If

        ' Shows one summary; msgFinal is empty when every save succeeded, and otherwise lists the
        ' errors, each prefixed with a line break by Salvar.
        MsgBox("Fim da operação " + msgFinal, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Clears every category to the blank entry, writes the blank for all five keys, then reloads
    ''' everything from the database.
    ''' </summary>
    Private Sub btnResetar_Click(sender As Object, e As EventArgs) Handles btnResetar.Click
        Dim msg As String = ""
        Dim msgFinal As String = ""

        ' Moving to index 0 raises the selection handlers, but their index guard skips validation,
        ' so no duplicate message can appear here.
        cmbDividaAtiva.SelectedIndex = 0
        cmbExercicio.SelectedIndex = 0
        cmbParcelamento.SelectedIndex = 0
        cmbCDA.SelectedIndex = 0
        cmbAjuizamento.SelectedIndex = 0

        ColorirPanel(pnDividaAtiva, cmbDividaAtiva)
        ColorirPanel(pnParcelamento, cmbParcelamento)
        ColorirPanel(pnExercicio, cmbExercicio)
        ColorirPanel(pnCDA, cmbCDA)
        ColorirPanel(pnAjuizamento, cmbAjuizamento)

        ' Each Salvar call sees a blank color, which CheckCor always accepts, so any failure text
        ' comes from the database update.
        msg = Salvar("DividaAtiva", cmbDividaAtiva, cmbExercicio.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)
        If msg <> "sucesso" Then
            msgFinal = msg
        End If

        msg = Salvar("DividaExercicio", cmbExercicio, cmbDividaAtiva.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

        If msg <> "sucesso" Then
            msgFinal += msg
        End If

        msg = Salvar("Parcelamento", cmbParcelamento, cmbDividaAtiva.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

        If msg <> "sucesso" Then
            msgFinal += msg
        End If

        msg = Salvar("CDA", cmbCDA, cmbDividaAtiva.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString, cmbAjuizamento.SelectedValue.ToString)

        If msg <> "sucesso" Then
            msgFinal += msg
        End If

        msg = Salvar("Ajuizamento", cmbAjuizamento, cmbDividaAtiva.SelectedValue.ToString, cmbExercicio.SelectedValue.ToString, cmbCDA.SelectedValue.ToString, cmbParcelamento.SelectedValue.ToString)

        If msg <> "sucesso" Then
            msgFinal += msg
        End If

        ' The fields are set to the blank to match what was just written, before LoadCombos
        ' reloads the actual stored values.
        DividaAtiva = " "
        DividaExercicio = " "
        Parcelamento = " "
        CDA = " "
        Ajuizamento = " "
        MsgBox("Fim da operação " + msgFinal, MsgBoxStyle.Information)

        ' Rebinds from the database so combos, panels and fields reflect what was stored,
        ' including any key whose update failed.
        LoadCombos()
    End Sub

    ''' <summary>
    ''' Validates and writes one category. Returns "sucesso" only when both the check and the update
    ''' succeed; otherwise it returns the error text with a leading line break, so callers can
    ''' concatenate several errors.
    ''' </summary>
    Public Function Salvar(ByVal chave As String, ByVal cmb As ComboBox, ByVal cmbCompara1 As String, ByVal cmbCompara2 As String, ByVal cmbCompara3 As String, ByVal cmbCompara4 As String)

        Dim msg As String = ""
        Dim msgFinal As String = "sucesso"

        ' Checks again here, so a combination that slipped past the handlers is still refused at
        ' save time.
        msg = CheckCor(cmb.SelectedValue.ToString, cmbCompara1, cmbCompara2, cmbCompara3, cmbCompara4)

        If msg = "sucesso" Then

            ' The value is the combo's SelectedValue, which in these combos is the color name
            ' string.
            msg = SalvarCor(chave, cmb.SelectedValue)
            If msg <> "sucesso" Then
                msgFinal = vbCrLf + msg
            End If
        Else
            ' On a rejected color the combo is restored to that key's saved field; an unknown key
            ' leaves the combo unchanged.
            Select Case chave
                Case "DividaAtiva" : cmb.SelectedValue = DividaAtiva
                Case "DividaExercicio" : cmb.SelectedValue = DividaExercicio
                Case "Parcelamento" : cmb.SelectedValue = Parcelamento
                Case "CDA" : cmb.SelectedValue = CDA
                Case "Ajuizamento" : cmb.SelectedValue = Ajuizamento
            End Select
            msgFinal = vbCrLf + msg
        End If

        ' The caller updates its field only when this equals "sucesso"; any other value leaves the
        ' stored baseline as it was.
        Return msgFinal
    End Function

End Class
