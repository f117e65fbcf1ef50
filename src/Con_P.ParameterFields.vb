' Tracks edits and checks input on the form's parameter text fields as focus moves through them.
' Each Enter handler stores the field's text in memtxt. The matching Leave handler compares
' against memtxt and sets mych to 1 when the text changed, then for numeric fields checks the
' value, shows a message and normalises the text through toval. When a value is rejected, inuller
' is set to 1 while the field is cleared and refocused, so Leave handlers fired in between do
' nothing, and a pending mycmd of "S" becomes "noS". Thickness fields derive a bottom depth as top
' plus thickness.
Partial Public Class Con_P
    Inherits System.Windows.Forms.Form

    Friend WithEvents note_par As System.Windows.Forms.TextBox
    Friend WithEvents tab_curve As System.Windows.Forms.TextBox
    Friend WithEvents pquota_slm_bot As System.Windows.Forms.TextBox

    ''' <summary>
    ''' An empty field is accepted silently. A numeric value must be above the bottom value when the
    ''' bottom is filled, and must not exceed 4850. For example, top 100 against bottom 120 is
    ''' rejected, and so is top 5000.
    ''' </summary>
    Private Sub pquota_slm_top_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pquota_slm_top.Leave
        If inuller = 0 Then
            Dim str As String
            ' memtxt holds the text of whichever field was entered last, so the comparison is only
            ' meaningful if Enter on this field ran before this Leave.
            If Not memtxt = pquota_slm_top.Text Then mych = 1
            str = pquota_slm_top.Text
            If IsNumeric(str) And str <> "" Then
                ' Equal values fail here, so top and bottom can never hold the same height.
                If Not pquota_slm_bot.Text = "" And Txt_Dub(pquota_slm_top.Text) <= Txt_Dub(pquota_slm_bot.Text) Then
                    MsgBox("La quota del TOP deve essere maggiore della quota del BOTTOM")
                    inuller = 1
                End If
                If Txt_Dub(pquota_slm_top.Text) > 4850 Then
                    MsgBox("Il valore deve essere inferiore a 4850", MsgBoxStyle.Exclamation)
                    inuller = 1
                End If
                ' Both checks above can fire in turn, and each shows its own message before this
                ' single clear-and-refocus step.
                If inuller = 1 Then
                    pquota_slm_top.Text = ""
                    pquota_slm_top.Focus()
                    ' inuller goes back to 0 only after Focus, so a Leave raised by the refocus or
                    ' the cleared text skips its checks.
                    inuller = 0
                    If mycmd = "S" Then mycmd = "noS"
                    Exit Sub
                End If
            Else
                ' Non-numeric text gets a message and focus back but is left in the field, not
                ' cleared.
                If Not str = "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    pquota_slm_top.Focus()
                    If mycmd = "S" Then mycmd = "noS"
                End If
            End If
            pquota_slm_top.Text = toval(pquota_slm_top.Text)
        End If
    End Sub

    Private Sub pquota_slm_bot_enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pquota_slm_bot.Enter
        memtxt = pquota_slm_bot.Text
    End Sub

    ''' <summary>
    ''' Mirrors the top handler with the roles swapped: the bottom must be below a filled top and no
    ''' higher than 4850.
    ''' </summary>
    Private Sub pquota_slm_bot_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pquota_slm_bot.Leave
        If inuller = 0 Then
            Dim str As String
            If Not memtxt = pquota_slm_bot.Text Then mych = 1
            str = pquota_slm_bot.Text
            If IsNumeric(str) And str <> "" Then
                If Not pquota_slm_top.Text = "" And Txt_Dub(pquota_slm_top.Text) <= Txt_Dub(pquota_slm_bot.Text) Then
                    MsgBox("La quota del BOTTOM deve essere minore della quota del TOP")
                    inuller = 1
                End If
                If Txt_Dub(pquota_slm_bot.Text) > 4850 Then
                    MsgBox("Il valore deve essere inferiore a 4850", MsgBoxStyle.Exclamation)
                    inuller = 1
                End If
                If inuller = 1 Then
                    pquota_slm_bot.Text = ""
                    pquota_slm_bot.Focus()
                    inuller = 0
                    If mycmd = "S" Then mycmd = "noS"
                    Exit Sub
                End If
            Else
                If Not str = "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    pquota_slm_bot.Focus()
                    If mycmd = "S" Then mycmd = "noS"
                End If
            End If
            pquota_slm_bot.Text = toval(pquota_slm_bot.Text)
        End If
    End Sub

    Private Sub valore_enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles valore.Enter
        memtxt = valore.Text
    End Sub

    Private Sub valore_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles valore.Leave
        If inuller = 0 Then
            If Not memtxt = valore.Text Then mych = 1
            ' While CBvalore is visible the typed text is neither checked nor formatted, though a
            ' change has already set mych.
            If CBvalore.Visible Then Exit Sub
            If valore.Text = "" Then Exit Sub
            If Not IsNumeric(valore.Text) Then
                MsgBox("Il valore deve essere solo numerico")
                inuller = 1
                valore.Text = ""
                valore.Focus()
                inuller = 0
            Else
                ' The lower bound is CBbounds' displayed text and the upper bound is its
                ' SelectedValue. With bounds 0 and 10, an input of 12 is rejected and cleared,
                ' while 10 passes because both ends are inclusive.
                If Not CBbounds.Text = "" Then
                    Dim minVal As Double = Txt_Dub(CBbounds.Text)
                    Dim maxVal As Double = Txt_Dub(CStr(CBbounds.SelectedValue))
                    Dim inputVal As Double = Txt_Dub(valore.Text)
                    If inputVal < minVal Or inputVal > maxVal Then
                        MsgBox("Il valore deve essere tra " & CBbounds.Text & " e " & CBbounds.SelectedValue, MsgBoxStyle.Exclamation)
                        inuller = 1
                        valore.Text = ""
                        valore.Focus()
                        inuller = 0
                        If mycmd = "S" Then mycmd = "noS"
                    End If
                End If
                ' This runs after a rejection too, when valore has just been cleared.
                valore.Text = toval(valore.Text)
            End If
        End If
    End Sub

    Private Sub tab_curve_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab_curve.Enter
        memtxt = tab_curve.Text
    End Sub

    Private Sub tab_curve_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab_curve.Leave
        ' Free-text fields like this one and the next only take part in change tracking and get no
        ' validation.
        If inuller = 0 And Not memtxt = tab_curve.Text Then mych = 1
    End Sub

    Private Sub note_par_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles note_par.Enter
        memtxt = note_par.Text
    End Sub

    Private Sub note_par_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles note_par.Leave
        If inuller = 0 And Not memtxt = note_par.Text Then mych = 1
    End Sub

    Private Sub cond_curve_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cond_curve.Enter
        memtxt = cond_curve.Text
    End Sub

    Private Sub cond_curve_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cond_curve.Leave
        If inuller = 0 And Not memtxt = cond_curve.Text Then mych = 1
    End Sub

    Private Sub varx_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles varx.Enter
        memtxt = varx.Text
    End Sub

    Private Sub varx_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles varx.Leave
        If inuller = 0 And Not memtxt = varx.Text Then
            ' Formatting with toval happens only when the text changed, and there is no numeric
            ' check on this field.
            varx.Text = toval(varx.Text)
            mych = 1
        End If
    End Sub

    Private Sub vary_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vary.Enter
        memtxt = vary.Text
    End Sub

    Private Sub vary_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vary.Leave
        If inuller = 0 And Not memtxt = vary.Text Then
            vary.Text = toval(vary.Text)
            mych = 1
        End If
    End Sub

    Private Sub spessore_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spessore.Enter
        memtxt = spessore.Text
    End Sub

    Private Sub spessore_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spessore.Leave
        Dim str As String = spessore.Text
        ' Rejections are collected in errore and handled after the inuller block, so the field is
        ' cleared while inuller is 1.
        Dim errore = 0
        If inuller = 0 Then
            If Not memtxt = spessore.Text Then mych = 1
            If str = "" Then Exit Sub
            ' mych is shared by the whole form, so the checks run whenever any earlier edit set
            ' it, even if this field is unchanged.
            If Not str = "" And mych = 0 Then Exit Sub
            If IsNumeric(str) Then
                If Not prof_top.Text = "" Then
                    ' The bottom depth is top plus thickness. With top 2.5 and thickness 1.5,
                    ' prof_bot becomes 4. A thickness of -3 gives -1 and fails the first check. A
                    ' thickness of 0 or -1 leaves prof at or below the top and fails the second
                    ' check.
                    Dim prof As Decimal = Txt_Dub(str) + Txt_Dub(prof_top.Text)
                    If prof < 0 Then
                        MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                        errore = 1
                    ElseIf prof <= Txt_Dub(prof_top.Text) Then
                        MsgBox("La profondità del bottom deve essere maggiore del top")
                        errore = 1
                    Else
                        ' prof_bot is written only when both depth checks pass. If prof_top is
                        ' empty, prof_bot keeps its old value.
                        prof_bot.Text = toval(Dou_Txt(prof))
                    End If
                End If
            Else
                ' Non-numeric text is not treated as an errore, so it stays in the field and is
                ' still passed through toval below.
                MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                spessore.Focus()
                If mycmd = "S" Then mycmd = "noS"
            End If
            spessore.Text = toval(spessore.Text)
        End If
        If errore = 1 Then
            inuller = 1
            spessore.Text = ""
            spessore.Focus()
            inuller = 0
            If mycmd = "S" Then mycmd = "noS"
        End If
    End Sub

    Private Sub pspessore_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pspessore.Enter
        memtxt = pspessore.Text
    End Sub

    ''' <summary>
    ''' Same calculation as spessore_Leave, reading pprof_top and writing pprof_bot.
    ''' </summary>
    Private Sub pspessore_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pspessore.Leave
        Dim str As String = pspessore.Text
        Dim errore = 0
        If inuller = 0 Then
            If Not memtxt = pspessore.Text Then mych = 1
            If str = "" Then Exit Sub
            If Not str = "" And mych = 0 Then Exit Sub
            If IsNumeric(str) Then
                If Not pprof_top.Text = "" Then
                    Dim prof As Decimal = Txt_Dub(str) + Txt_Dub(pprof_top.Text)
                    If prof < 0 Then
                        MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                        errore = 1
                    ElseIf prof <= Txt_Dub(pprof_top.Text) Then
                        MsgBox("La profondità del bottom deve essere maggiore del top")
                        errore = 1
                    Else
                        pprof_bot.Text = toval(Dou_Txt(prof))
                    End If
                End If
            Else
                MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                pspessore.Focus()
                If mycmd = "S" Then mycmd = "noS"
            End If
            pspessore.Text = toval(pspessore.Text)
        End If
        If errore = 1 Then
            inuller = 1
            pspessore.Text = ""
            pspessore.Focus()
            inuller = 0
            If mycmd = "S" Then mycmd = "noS"
        End If
    End Sub

    ''' <summary>
    ''' This reacts to every text change, including ones set from code, unless inuller is 1 at that
    ''' moment.
    ''' </summary>
    Private Sub id_spu_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles id_spu.TextChanged
        If inuller = 0 Then mych = 1
    End Sub
End Class
