' Tracks unsaved edits on four record levels and checks numeric fields as focus leaves them. Each
' Enter handler stores the control's text in memtxt. Its Leave handler sets mych to 1 when the
' text differs and, for numeric fields, checks the range or the top/bottom order, clearing and
' refocusing the field on failure and replacing an "S" in mycmd. Leaving Panel4 or Panel6 calls
' Lascia_pan, which, with mych at 1, offers to save the level chosen by myliv or else puts its
' binding source back at myind. Leave handlers act only while the shared inuller flag is 0.
Partial Public Class Con_P
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects which of the four record levels is being edited. Lascia_pan picks its prompt text,
    ''' save handler and Cancel branch from the values 1 to 4; any other value leaves the prompt
    ''' empty and runs no save.
    ''' </summary>
    Public myliv As Integer
    ''' <summary>
    ''' Binding source position that Lascia_pan restores after the user declines to save; for
    ''' example myind = 3 puts the level's binding source back on its fourth row.
    ''' </summary>
    Public myind As Integer
    ''' <summary>
    ''' Pending-change flag. Leave handlers set it to 1 when the text differs from memtxt,
    ''' Bseldoc_Click sets it after a file is chosen, and Lascia_pan resets it to 0 once the prompt
    ''' is answered.
    ''' </summary>
    Public mych As Integer
    ''' <summary>
    ''' Event arguments passed to the TSB_save handlers when Lascia_pan calls them directly instead
    ''' of through a click.
    ''' </summary>
    Public myarg As System.EventArgs
    ''' <summary>
    ''' One slot shared by every field: it holds the text the most recently entered control had on
    ''' entry, so it is only meaningful for that control.
    ''' </summary>
    Public memtxt As String
    ''' <summary>
    ''' While this is "S", Lascia_pan returns at once without prompting. A failed field check
    ''' replaces "S" with another value, after which Lascia_pan no longer returns early.
    ''' </summary>
    Public mycmd As String

    ''' <summary>
    ''' Per-level delete and save buttons; in the Cancel branch, Lascia_pan disables the current
    ''' level's buttons together with its panel when that level's binding source has no rows.
    ''' </summary>
    Friend WithEvents TSB_del1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_del2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_del3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_del4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents coord_x As System.Windows.Forms.TextBox
    Friend WithEvents indirizzo As System.Windows.Forms.TextBox
    Friend WithEvents desc_modcoord As System.Windows.Forms.TextBox
    Friend WithEvents coord_y As System.Windows.Forms.TextBox
    Friend WithEvents note_sito As System.Windows.Forms.TextBox
    Friend WithEvents quota_slm As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TSB_save1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents note_ind As System.Windows.Forms.TextBox
    Friend WithEvents id_indpuex As System.Windows.Forms.TextBox
    Friend WithEvents arch_ex As System.Windows.Forms.TextBox
    Friend WithEvents doc_ind As System.Windows.Forms.TextBox
    Friend WithEvents doc_pag As System.Windows.Forms.TextBox
    Friend WithEvents quota_slm_bot As System.Windows.Forms.TextBox
    Friend WithEvents quota_slm_top As System.Windows.Forms.TextBox
    Friend WithEvents prof_top As System.Windows.Forms.TextBox
    Friend WithEvents spessore As System.Windows.Forms.TextBox
    Friend WithEvents prof_bot As System.Windows.Forms.TextBox
    Friend WithEvents valore As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Acts only while inuller is 0 and mych is 1. An empty required valore blocks the exit and
    ''' returns focus without prompting, so the changes stay pending; otherwise Lascia_pan takes
    ''' over.
    ''' </summary>
    Private Sub panel4_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.Leave
        If inuller = 0 Then
            If valore.Text = "" And Me.Height = 545 And mych = 1 Then  '--> Siccome il 545 è la dimensione della pagina estesa, nel caso siccia  pagina, deve abbandonate il controllo solo se il campo non è obbligatorio
                MsgBox("Il campo valore è obbligatorio", MsgBoxStyle.Exclamation)
                ' Focus goes to CBvalore when it is visible, otherwise to the valore text box.
                If CBvalore.Visible = True Then
                    CBvalore.Focus()
                Else
                    valore.Focus()
                End If

                ' Replacing "S" means a later Lascia_pan call will not return early.
                If mycmd = "S" Then
                    mycmd = "NoS"
                End If

            ElseIf mych = 1 Then
                Lascia_pan()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving Panel6 goes straight to Lascia_pan, with no required-field check, unless inuller is
    ''' set.
    ''' </summary>
    Private Sub panel6_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel6.Leave
        If inuller = 0 Then
            Lascia_pan()
        End If
    End Sub
    ''' <summary>
    ''' Asks whether to save the current level's changes and acts on the answer. It returns at once
    ''' when mycmd is "S" and does nothing when mych is 0.
    ''' </summary>
    Private Sub Lascia_pan()
        Dim mess As String

        If mycmd = "S" Then
            Exit Sub
        End If

        ' Prompt by level: site, survey, parameter or curve modified, save the changes? With myliv
        ' outside 1 to 4 the message stays empty.
        mess = ""
        If myliv = 1 Then
            mess = "Il sito è stato modificato, salvi le modifiche?"
        End If
        If myliv = 2 Then
            mess = "L'indagine è stata modificata, salvi le modifiche?"
        End If
        If myliv = 3 Then
            mess = "Il parametro è stato modificato, salvi le modifiche?"
        End If
        If myliv = 4 Then
            mess = "La curva è stata modificata, salvi le modifiche?"
        End If

        If mych = 1 Then
            ' inuller is raised before the dialog opens, so any Leave handler fired while it is
            ' shown does nothing.
            inuller = 1

            If MessageBox.Show(mess, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = Windows.Forms.DialogResult.OK Then
                If myliv = 1 Then
                    ' The save handler is called with an empty string as sender and the stored
                    ' myarg.
                    TSB_save1_Click("", myarg)
                End If
                If myliv = 2 Then
                    TSB_save2_Click("", myarg)
                End If
                If myliv = 3 Then
                    TSB_save3_Click("", myarg)
                End If
                If myliv = 4 Then
                    TSB_save4_Click("", myarg)
                End If
            Else

                ' On Cancel the level's set_ routine is called and its binding source is moved to
                ' myind. If that source then has no rows, the level's panel and its delete and
                ' save buttons are disabled.
                Select Case myliv
                    Case 1
                        set_siti()
                        bs_siti.Position = myind
                        set_sitip_obj()
                        If bs_siti.Count = 0 Then
                            Panel1.Enabled = False
                            TSB_del1.Enabled = False
                            TSB_save1.Enabled = False
                        End If
                    Case 2
                        set_inda()
                        bs_inda.Position = myind
                        set_indap_obj()
                        set_parap_obj()
                        If bs_inda.Count = 0 Then
                            Panel3.Enabled = False
                            TSB_del2.Enabled = False
                            TSB_save2.Enabled = False
                        End If
                    Case 3
                        set_para()
                        bs_para.Position = myind
                        mess = bs_para.Count.ToString
                        set_parap_obj()
                        If bs_para.Count = 0 Then
                            Panel4.Enabled = False
                            TSB_del3.Enabled = False
                            TSB_save3.Enabled = False
                        End If
                    Case 4
                        set_curve()
                        bs_curv.Position = myind
                        If bs_curv.Count = 0 Then
                            Panel6.Enabled = False
                            TSB_del4.Enabled = False
                            TSB_save4.Enabled = False
                        End If
                End Select
            End If
            ' Both flags are cleared whichever button was pressed, so later focus changes are
            ' tracked again from a clean state.
            mych = 0
            inuller = 0
        End If
    End Sub

    ''' <summary>
    ''' Reads comma-decimal text as a Double: the first comma becomes a dot and Val parses the
    ''' result. For example "12,5" gives pt = 3, myval = "12.5" and a result of 12.5. Val stops at
    ''' the first character it cannot use, so "1,2,3" yields 1.2, and empty text yields 0.
    ''' </summary>
    Public Function Txt_Dub(ByVal orival As String) As Double

        Dim myval As String
        Dim pt As Integer

        myval = orival
        pt = InStr(myval, ",")
        If pt > 0 Then
            myval = Mid(myval, 1, pt - 1) & "." & Mid(myval, pt + 1, Len(myval) - pt)
        End If
        Txt_Dub = Val(myval)

    End Function

    ''' <summary>
    ''' Writes a Double as text with a comma decimal. The value is turned into a string and its
    ''' first dot, if any, is replaced; for example "4.5" becomes "4,5". The depth handlers use it
    ''' to fill the thickness fields.
    ''' </summary>
    Public Function Dou_Txt(ByVal orival As Double) As String

        Dim myval As String
        Dim pt As Integer

        myval = Val(orival)
        pt = InStr(myval, ".")
        If pt > 0 Then
            myval = Mid(myval, 1, pt - 1) & "," & Mid(myval, pt + 1, Len(myval) - pt)
        End If
        Dou_Txt = myval

    End Function

    ''' <summary>
    ''' Lets the user pick any file, starting in C:\, and keeps only the file name in doc_ind. The
    ''' path is cut one backslash at a time, so C:\docs\a.pdf becomes docs\a.pdf and then a.pdf.
    ''' </summary>
    Private Sub Bseldoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bseldoc.Click
        Dim fileDlg As New OpenFileDialog
        Dim myfil As String
        Dim ind As Integer

        fileDlg.Filter = "Tutti i files (*.*)|*.*"
        fileDlg.FilterIndex = 1
        fileDlg.InitialDirectory = "C:\"
        If fileDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            myfil = fileDlg.FileName
            Do While InStr(myfil, "\") > 0
                ind = InStr(myfil, "\")
                myfil = Mid(myfil, ind + 1, Len(myfil) - ind)
            Loop
            doc_ind.Text = myfil
            ' Marked as changed even when the chosen name equals the previous one.
            mych = 1
        End If

    End Sub

    ''' <summary>
    ''' Every field follows this pair: Enter saves the current text in memtxt, and Leave sets mych
    ''' to 1 when inuller is 0 and the text differs.
    ''' </summary>
    Private Sub indirizzo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles indirizzo.Enter
        memtxt = indirizzo.Text
    End Sub

    Private Sub indirizzo_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles indirizzo.Leave
        If inuller = 0 And memtxt <> indirizzo.Text Then
            mych = 1

        End If
    End Sub

    Private Sub coord_x_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles coord_x.Enter
        memtxt = coord_x.Text
    End Sub
    ''' <summary>
    ''' Empty is accepted. A non-empty value that is not a number or is outside the range is
    ''' cleared and focus is returned.
    ''' </summary>
    Private Sub coord_x_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles coord_x.Leave
        ' The change is recorded before validation, so even a value that is then rejected leaves
        ' mych at 1.
        If inuller = 0 Then
            If memtxt <> coord_x.Text Then
                mych = 1
            End If
            If coord_x.Text = "" Then
                Exit Sub
            End If
            ' Text that passes IsNumeric is read through Txt_Dub, so a comma decimal counts; for
            ' example 900000 fails the upper bound and is cleared.
            If Not IsNumeric(coord_x.Text) Or Txt_Dub(coord_x.Text) < -200000 Or Txt_Dub(coord_x.Text) > 800000 Then
                MsgBox("Il valore deve essere tra -200000 e 800000", MsgBoxStyle.Exclamation)
                ' inuller stays at 1 while the text is cleared and focus is moved back, so Leave
                ' handlers fired by these steps do nothing. It is then lowered so the next exit is
                ' checked again.
                inuller = 1
                coord_x.Text = ""
                coord_x.Focus()
                inuller = 0
                If mycmd = "S" Then
                    mycmd = "noS"
                End If
            End If
            ' Also reached after a clear, so toval also runs on the empty text.
            coord_x.Text = toval(coord_x.Text)
        End If

    End Sub

    Private Sub coord_y_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles coord_y.Enter
        memtxt = coord_y.Text
    End Sub
    ''' <summary>
    ''' Same pattern as coord_x, with the range 4050000 to 5230000. The bounds are tested through
    ''' Txt_Dub alone, so non-numeric text reads as 0 and falls below the lower bound.
    ''' </summary>
    Private Sub coord_y_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles coord_y.Leave
        If inuller = 0 Then
            If memtxt <> coord_y.Text Then
                mych = 1
            End If
            If coord_y.Text = "" Then
                Exit Sub
            End If
            If Txt_Dub(coord_y.Text) < 4050000 Or Txt_Dub(coord_y.Text) > 5230000 Then
                MsgBox("Il valore deve essere tra 4050000 e 5230000", MsgBoxStyle.Exclamation)
                inuller = 1
                coord_y.Text = ""
                coord_y.Focus()
                inuller = 0
                If mycmd = "S" Then
                    mycmd = "noS"
                End If
            End If
            coord_y.Text = toval(coord_y.Text)
        End If

    End Sub

    Private Sub desc_modcoord_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles desc_modcoord.Enter
        memtxt = desc_modcoord.Text
    End Sub
    Private Sub desc_modcoord_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles desc_modcoord.Leave
        If inuller = 0 Then
            If memtxt <> desc_modcoord.Text Then
                mych = 1
            End If
        End If

    End Sub

    Private Sub quota_slm_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quota_slm.Enter
        memtxt = quota_slm.Text
    End Sub
    ''' <summary>
    ''' Accepts empty text or a number from -20 to 4850 inclusive; for example -25 is rejected and
    ''' cleared.
    ''' </summary>
    Private Sub quota_slm_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles quota_slm.Leave
        If inuller = 0 Then
            If memtxt <> quota_slm.Text Then
                mych = 1
            End If
            If quota_slm.Text = "" Then
                Exit Sub
            End If
            If Not IsNumeric(quota_slm.Text) Or Txt_Dub(quota_slm.Text) < -20 Or Txt_Dub(quota_slm.Text) > 4850 Then
                MsgBox("Il valore deve essere tra -20 e 4850", MsgBoxStyle.Exclamation)
                inuller = 1
                quota_slm.Text = ""
                quota_slm.Focus()
                inuller = 0
                If mycmd = "S" Then
                    mycmd = "noS"
                End If
            End If
            quota_slm.Text = toval(quota_slm.Text)
        End If


    End Sub

    Private Sub note_sito_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles note_sito.Enter
        memtxt = note_sito.Text
    End Sub
    Private Sub note_sito_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles note_sito.Leave
        If inuller = 0 And memtxt <> note_sito.Text Then
            mych = 1
        End If

    End Sub


    Private Sub id_indpuex_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles id_indpuex.Enter
        memtxt = id_indpuex.Text
    End Sub
    Private Sub id_indpuex_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles id_indpuex.Leave
        If inuller = 0 And memtxt <> id_indpuex.Text Then
            mych = 1
        End If
    End Sub

    Private Sub arch_ex_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles arch_ex.Enter
        memtxt = arch_ex.Text
    End Sub
    Private Sub arch_ex_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles arch_ex.Leave
        If inuller = 0 And memtxt <> arch_ex.Text Then
            mych = 1
        End If

    End Sub

    Private Sub note_ind_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles note_ind.Enter
        memtxt = note_ind.Text
    End Sub
    Private Sub note_ind_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles note_ind.Leave
        If inuller = 0 And memtxt <> note_ind.Text Then
            mych = 1
        End If
    End Sub

    Private Sub prof_top_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles prof_top.Enter
        memtxt = prof_top.Text
    End Sub

    ''' <summary>
    ''' The top depth must be zero or more. When prof_bot also holds a number, the top must be
    ''' strictly less than it, and spessore then gets bottom minus top. For example, top "2,5" and
    ''' bottom "7" give 4.5, written through Dou_Txt as "4,5". A failure sets errore, and the field
    ''' is cleared after the main block.
    ''' </summary>
    Private Sub prof_top_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles prof_top.Leave
        Dim errore As Integer = 0
        If inuller = 0 Then
            If memtxt <> prof_top.Text Then
                mych = 1
            End If
            Dim str As String = prof_top.Text
            If (IsNumeric(str) = True And str <> "") Then
                If Txt_Dub(prof_top.Text) < 0 Then
                    MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                    errore = 1
                ElseIf prof_bot.Text <> "" And IsNumeric(prof_bot.Text) = True Then

                    If Txt_Dub(prof_top.Text) < Txt_Dub(prof_bot.Text) Then
                        spessore.Text = toval(Dou_Txt(Txt_Dub(prof_bot.Text) - Txt_Dub(prof_top.Text)))
                    Else
                        MsgBox("La profondità del top deve essere minore del bottom")
                        errore = 1
                    End If
                End If
            Else
                ' Non-numeric text is reported and focus returns to the field. Unlike the range
                ' errors, the text is left in place.
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    prof_top.Focus()
                    If mycmd = "S" Then
                        mycmd = "noS"
                    End If
                End If
            End If
            ' Runs before the errore block, so a rejected value is formatted first and cleared
            ' afterwards.
            prof_top.Text = toval(prof_top.Text)
        End If
        ' errore is only set inside the inuller = 0 branch, so this block never runs while inuller
        ' is raised.
        If errore = 1 Then
            inuller = 1
            prof_top.Text = ""
            prof_top.Focus()
            inuller = 0
            If mycmd = "S" Then
                mycmd = "noS"
            End If
        End If
    End Sub

    Private Sub prof_bot_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles prof_bot.Enter
        memtxt = prof_bot.Text
    End Sub
    ''' <summary>
    ''' Mirrors prof_top_Leave for the bottom depth. Equal top and bottom are rejected by both
    ''' handlers; for example top 5 and bottom 5 clears whichever field was just left.
    ''' </summary>
    Private Sub prof_bot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles prof_bot.Leave
        Dim errore As Integer = 0
        If inuller = 0 Then
            If memtxt <> prof_bot.Text Then
                mych = 1
            End If
            Dim str As String = prof_bot.Text
            If IsNumeric(str) = True And str <> "" Then
                If Txt_Dub(prof_bot.Text) < 0 Then
                    MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                    errore = 1
                ElseIf prof_top.Text <> "" And IsNumeric(prof_top.Text) = True Then

                    If Txt_Dub(prof_top.Text) < Txt_Dub(prof_bot.Text) Then
                        spessore.Text = toval(Dou_Txt(Txt_Dub(prof_bot.Text) - Txt_Dub(prof_top.Text)))
                    Else
                        MsgBox("La profondità del bottom deve essere maggiore del top")
                        errore = 1
                    End If
                End If
            Else
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    prof_bot.Focus()
                    If mycmd = "S" Then
                        mycmd = "noS"
                    End If
                End If
            End If
            prof_bot.Text = toval(prof_bot.Text)
        End If
        If errore = 1 Then
            inuller = 1
            prof_bot.Text = ""
            prof_bot.Focus()
            inuller = 0
            If mycmd = "S" Then
                mycmd = "noS"
            End If
        End If
    End Sub

    Private Sub quota_slm_top_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quota_slm_top.Enter
        memtxt = quota_slm_top.Text
    End Sub
    ''' <summary>
    ''' The top elevation must exceed quota_slm_bot when that field is filled, and must not exceed
    ''' 4850; no lower bound is checked. inuller doubles as the error flag here: set to 1 on
    ''' failure, it silences Leave handlers while the field is cleared and refocused, then it is
    ''' reset and the sub returns before toval.
    ''' </summary>
    Private Sub quota_slm_top_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles quota_slm_top.Leave
        If inuller = 0 Then
            If memtxt <> quota_slm_top.Text Then
                mych = 1
            End If
            Dim str As String = quota_slm_top.Text
            If IsNumeric(str) = True And str <> "" Then
                ' quota_slm_bot is only tested for being non-empty before it is read through
                ' Txt_Dub; for example top 100 and bottom 100 are equal and rejected.
                If quota_slm_bot.Text <> "" And Txt_Dub(quota_slm_top.Text) <= Txt_Dub(quota_slm_bot.Text) Then

                    MsgBox("La quota del TOP deve essere maggiore della quota del BOTTOM")
                    inuller = 1
                End If
                If Txt_Dub(quota_slm_top.Text) > 4850 Then

                    MsgBox("Il valore deve essere inferiore a 4850", MsgBoxStyle.Exclamation)
                    inuller = 1
                End If

                ' Both checks can fail for one entry, which shows two messages before a single
                ' clear.
                If inuller = 1 Then
                    quota_slm_top.Text = ""
                    quota_slm_top.Focus()
                    inuller = 0
                    If mycmd = "S" Then
                        mycmd = "noS"
                    End If
                    Exit Sub
                End If
            Else
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    quota_slm_top.Focus()
                    If mycmd = "S" Then
                        mycmd = "noS"
                    End If
                End If
            End If
            quota_slm_top.Text = toval(quota_slm_top.Text)
        End If

    End Sub

    Private Sub quota_slm_bot_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quota_slm_bot.Enter
        memtxt = quota_slm_bot.Text
    End Sub
    ''' <summary>
    ''' Mirrors the top check: the bottom must be below a filled top and at most 4850. For example,
    ''' bottom 300 with top 250 is cleared.
    ''' </summary>
    Private Sub quota_slm_bot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles quota_slm_bot.Leave
        If inuller = 0 Then
            If memtxt <> quota_slm_bot.Text Then
                mych = 1
            End If
            Dim str As String = quota_slm_bot.Text
            If IsNumeric(str) = True And str <> "" Then
                If quota_slm_top.Text <> "" And Txt_Dub(quota_slm_top.Text) <= Txt_Dub(quota_slm_bot.Text) Then

                    MsgBox("La quota del BOTTOM deve essere minore della quota del TOP")
                    inuller = 1
                End If
                If Txt_Dub(quota_slm_bot.Text) > 4850 Then

                    MsgBox("Il valore deve essere inferiore a 4850", MsgBoxStyle.Exclamation)
                    inuller = 1
                End If

                If inuller = 1 Then
                    quota_slm_bot.Text = ""
                    quota_slm_bot.Focus()
                    inuller = 0
                    If mycmd = "S" Then
                        mycmd = "noS"
                    End If
                    Exit Sub
                End If
            Else
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    quota_slm_bot.Focus()
                    If mycmd = "S" Then
                        mycmd = "noS"
                    End If
                End If
            End If
            quota_slm_bot.Text = toval(quota_slm_bot.Text)
        End If

    End Sub

    Private Sub doc_pag_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles doc_pag.Enter
        memtxt = doc_pag.Text
    End Sub
    Private Sub doc_pag_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles doc_pag.Leave
        If inuller = 0 And memtxt <> doc_pag.Text Then
            mych = 1
        End If
    End Sub

    Private Sub pprof_top_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pprof_top.Enter
        memtxt = pprof_top.Text
    End Sub
    ''' <summary>
    ''' Parameter top depth: it must be zero or more and, when both survey depths prof_top and
    ''' prof_bot are filled, lie between them inclusive. If pprof_bot holds a number, the top must
    ''' also be below it, and pspessore gets the difference.
    ''' </summary>
    Private Sub pprof_top_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pprof_top.Leave
        Dim errore As Integer = 0
        If inuller = 0 Then
            If memtxt <> pprof_top.Text Then
                mych = 1
            End If
            Dim str As String = pprof_top.Text
            If IsNumeric(str) = True And str <> "" Then
                If Txt_Dub(pprof_top.Text) < 0 Then
                    MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                    errore = 1
                ElseIf (prof_top.Text = "" Or prof_bot.Text = "") Or (Txt_Dub(pprof_top.Text) >= Txt_Dub(prof_top.Text) And Txt_Dub(pprof_top.Text) <= Txt_Dub(prof_bot.Text)) Then

                    If pprof_bot.Text <> "" And IsNumeric(pprof_bot.Text) = True Then

                        If Txt_Dub(pprof_top.Text) < Txt_Dub(pprof_bot.Text) Then
                            pspessore.Text = toval(Dou_Txt(Txt_Dub(pprof_bot.Text) - Txt_Dub(pprof_top.Text)))
                        Else
                            MsgBox("La profondità del top deve essere minore del bottom")
                            errore = 1
                        End If
                    End If
                Else
                    ' With survey depths 2 and 10, a parameter top of 12 or 1 reaches this branch
                    ' and is rejected.
                    If (Txt_Dub(pprof_top.Text) < Txt_Dub(prof_top.Text) Or Txt_Dub(pprof_top.Text) > Txt_Dub(prof_bot.Text)) Then
                        MsgBox("Il valore di profondità del top deve essere compreso tra il top ed il bottom delle indagini")
                        errore = 1
                    End If

                End If
            Else
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    pprof_top.Focus()
                    If mycmd = "S" Then
                        mycmd = "noS"
                    End If
                End If
            End If
            pprof_top.Text = toval(pprof_top.Text)
        End If
        If errore = 1 Then
            inuller = 1
            pprof_top.Text = ""
            pprof_top.Focus()
            inuller = 0
            If mycmd = "S" Then
                mycmd = "noS"
            End If
        End If
    End Sub

    Private Sub pprof_bot_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pprof_bot.Enter
        memtxt = pprof_bot.Text
    End Sub
    ''' <summary>
    ''' Mirrors pprof_top_Leave for the parameter bottom. For example, with survey depths 2 to 10
    ''' and parameter top 3, a bottom of 8 sets pspessore to 5, while 11 lies outside the survey
    ''' range and is cleared.
    ''' </summary>
    Private Sub pprof_bot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pprof_bot.Leave
        Dim errore As Integer = 0
        If inuller = 0 Then
            Dim str As String = pprof_bot.Text
            If memtxt <> pprof_bot.Text Then
                mych = 1
            End If
            If IsNumeric(str) = True And str <> "" Then
                If Txt_Dub(pprof_bot.Text) < 0 Then
                    MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                    errore = 1
                ElseIf (prof_top.Text = "" Or prof_bot.Text = "") Or (Txt_Dub(pprof_bot.Text) >= Txt_Dub(prof_top.Text) And Txt_Dub(pprof_bot.Text) <= Txt_Dub(prof_bot.Text)) Then
                    ' Thickness is only computed when the parameter top is also a number.
                    If pprof_top.Text <> "" And IsNumeric(pprof_top.Text) = True Then

                        If Txt_Dub(pprof_top.Text) < Txt_Dub(pprof_bot.Text) Then
                            pspessore.Text = toval(Dou_Txt(Txt_Dub(pprof_bot.Text) - Txt_Dub(pprof_top.Text)))
                        Else
                            MsgBox("La profondità del bottom deve essere maggiore del top")
                            errore = 1
                        End If
                    End If
                Else
                    If (Txt_Dub(pprof_bot.Text) < Txt_Dub(prof_top.Text) Or Txt_Dub(pprof_bot.Text) > Txt_Dub(prof_bot.Text)) Then
                        MsgBox("Il valore di profondità del bottom deve essere compreso tra il top ed il bottom delle indagini")
                        errore = 1
                    End If

                End If
            Else
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    pprof_bot.Focus()
                    If mycmd = "S" Then
                        mycmd = "noS"
                    End If
                End If
            End If
            pprof_bot.Text = toval(pprof_bot.Text)
        End If
        If errore = 1 Then
            inuller = 1
            pprof_bot.Text = ""
            pprof_bot.Focus()
            inuller = 0
            If mycmd = "S" Then
                mycmd = "noS"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the entry text of pquota_slm_top in memtxt, like the other Enter handlers, for
    ''' comparison when the field is left.
    ''' </summary>
    Private Sub pquota_slm_top_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pquota_slm_top.Enter
        memtxt = pquota_slm_top.Text
    End Sub

End Class
