' Validates and tracks edits to the parameter fields of this form. Each Enter handler saves the
' field's text into memtxt, and the matching Leave handler compares against it, setting mych to 1
' when the text changed. While a handler clears a field and moves focus back to it, inuller is
' held at 1 so that handlers triggered by that clear skip their work; it is then reset to 0. A
' failed numeric, range or depth check changes a pending "S" in mycmd to "noS".
Partial Public Class Con_L
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by any detected edit and never reset in these handlers, so it accumulates across
    ''' fields.
    ''' </summary>
    Public mych As Integer
    ''' <summary>
    ''' Shared by all fields, so it only reflects the field most recently entered.
    ''' </summary>
    Public memtxt As String
    ''' <summary>
    ''' Only the value "S" is examined here; a validation failure rewrites it to "noS".
    ''' </summary>
    Public mycmd As String
    ' Level being edited (1 site, 2 investigation, 3 parameter), the binding position that
    ' Lascia_pan and the cancel buttons restore, and the argument passed to the save handlers.
    Public myliv As Integer
    Public myind As Integer
    Public myarg As System.EventArgs

    Private Sub valore_Leave(sender As Object, e As System.EventArgs) Handles valore.Leave

        If inuller = 0 Then
            Dim minVal, maxVal, inputVal As Double

            ' The change is detected before the combo and empty checks, so clearing the box still
            ' marks the record as edited.
            If memtxt <> valore.Text Then mych = 1

            ' When the combo box is shown, the value is not free text, so the numeric and range
            ' checks are skipped.
            If CBvalore.Visible = True Then Exit Sub

            If valore.Text = "" Then Exit Sub

            If IsNumeric(valore.Text) = False Then
                MsgBox("Il valore deve essere solo numerico")
                inuller = 1
                valore.Text = ""
                valore.Focus()
                inuller = 0
                Exit Sub
            End If

            ' The text of CBbounds holds the minimum and its SelectedValue holds the maximum. With
            ' bounds 0 and 10, an input of 12 is rejected and cleared.
            If CBbounds.Text <> "" Then
                minVal = Txt_Dub(CBbounds.Text)
                maxVal = Txt_Dub(CStr(CBbounds.SelectedValue))
                inputVal = Txt_Dub(valore.Text)
                If inputVal < minVal Or inputVal > maxVal Then
                    MsgBox("Il valore deve essere tra " & CBbounds.Text & " e " & CBbounds.SelectedValue, vbExclamation)
                    inuller = 1
                    valore.Text = ""
                    valore.Focus()
                    inuller = 0
                    If mycmd = "S" Then mycmd = "noS"
                End If
            End If

            ' Also reached after a range failure, so toval is applied to the now empty text.
            valore.Text = toval(valore.Text)
        End If
    End Sub

    Private Sub attend_mis_Enter(sender As Object, e As System.EventArgs) Handles attend_mis.Enter
        If inuller = 0 Then memtxt = attend_mis.Text
    End Sub

    Private Sub attend_mis_leave(sender As Object, e As System.EventArgs) Handles attend_mis.Leave
        If inuller = 0 And memtxt <> attend_mis.Text Then mych = 1
    End Sub

    Private Sub note_par_Enter(sender As Object, e As System.EventArgs) Handles note_par.Enter
        If inuller = 0 Then memtxt = note_par.Text
    End Sub

    Private Sub note_par_Leave(sender As Object, e As System.EventArgs) Handles note_par.Leave
        If inuller = 0 And memtxt <> note_par.Text Then mych = 1
    End Sub

    Private Sub pspessore_Enter(sender As Object, e As System.EventArgs) Handles pspessore.Enter
        If inuller = 0 Then memtxt = pspessore.Text
    End Sub

    Private Sub pspessore_Leave(sender As Object, e As System.EventArgs) Handles pspessore.Leave
        Dim depthBot As Decimal
        Dim errore As Integer

        Dim psp As String

        psp = pspessore.Text
        errore = 0

        If inuller = 0 Then

            If memtxt <> pspessore.Text Then mych = 1

            If psp = "" Then Exit Sub

            ' An unchanged, non-empty thickness is neither rechecked nor used to recompute the
            ' bottom.
            If psp <> "" And mych = 0 Then Exit Sub

            If IsNumeric(psp) = True Then
                If pprof_top.Text <> "" Then
                    ' Bottom depth is top plus thickness, so a top of 2 and a thickness of 1.5
                    ' give 3.5.
                    depthBot = Txt_Dub(psp) + Txt_Dub(pprof_top.Text)
                    If depthBot < 0 Then
                        MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                        errore = 1
                    Else
                        ' A zero thickness makes bottom equal to top and is rejected. A negative
                        ' thickness, such as -3 with a top of 2, gives -1 and fails the first
                        ' check instead.
                        If depthBot <= Txt_Dub(pprof_top.Text) Then
                            MsgBox("La profondità del bottom deve essere maggiore del top")
                            errore = 1
                        Else
                            pprof_bot.Text = toval(Dou_Txt(depthBot))
                        End If
                    End If
                End If
            Else
                MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                pspessore.Focus()
                If mycmd = "S" Then mycmd = "noS"
            End If

            pspessore.Text = toval(pspessore.Text)
        End If

        ' Sits outside the inuller test, but errore is only set inside it.
        If errore = 1 Then
            inuller = 1
            pspessore.Text = ""
            pspessore.Focus()
            inuller = 0
            If mycmd = "S" Then mycmd = "noS"
        End If

    End Sub

    Private Sub id_spu_TextChanged(sender As Object, e As System.EventArgs) Handles id_spu.TextChanged
        ' Any text change marks the record as edited, with no comparison against an Enter
        ' snapshot.
        If inuller = 0 Then mych = 1
    End Sub
End Class
