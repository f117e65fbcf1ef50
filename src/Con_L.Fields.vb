Partial Public Class Con_L
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form in browse mode. All buttons start disabled except add on level 1, then each
    ''' level is unlocked only when the id of its current record is non-empty, and an existing
    ''' investigation also enables adding a parameter. liv chooses which lists are reloaded before
    ''' the id checks run.
    ''' </summary>
    Private Sub set_tsb(ByVal liv As Integer)
        TSB_agg1.Enabled = True : TSB_del1.Enabled = False : TSB_save1.Enabled = False : TSB_anu1.Visible = False
        TSB_agg2.Enabled = False : TSB_del2.Enabled = False : TSB_save2.Enabled = False : TSB_anu2.Visible = False
        TSB_agg3.Enabled = False : TSB_del3.Enabled = False : TSB_save3.Enabled = False : TSB_anu3.Visible = False
        Panel1.Enabled = False : Panel3.Enabled = False : Panel4.Enabled = False
        ' Example: liv = 0 passes both tests and reloads investigations and parameters, liv = 1
        ' reloads only parameters, liv = 2 reloads neither.
        If liv < 1 Then
            set_inda()
            carica_lista_inda(Pnrec)
        End If
        If liv < 2 Then
            set_para()
            carica_lista_para(Pnrec)
        End If
        If id_spu.Text <> "" Then
            TSB_agg1.Enabled = True : TSB_del1.Enabled = True : TSB_save1.Enabled = True
            TSB_agg2.Enabled = True
            Panel1.Enabled = True
        End If
        If id_indpu.Text <> "" Then
            id_indpuex.Enabled = True : arch_ex.Enabled = True : note_ind.Enabled = True
            dp_inda.Enabled = True : doc_pag.Enabled = True : doc_ind.Enabled = True
            TSB_del2.Enabled = True : TSB_save2.Enabled = True
            TSB_agg3.Enabled = True
            Panel3.Enabled = True
        End If
        If id_parpu.Text <> "" Then
            pprof_top.Enabled = True : pprof_bot.Enabled = True : pspessore.Enabled = True : pquota_slm_top.Enabled = True : pquota_slm_bot.Enabled = True : valore.Enabled = True : attend_mis.Enabled = True
            note_par.Enabled = True : dp_para.Enabled = True
            CBattmis.Enabled = True
            TSB_del3.Enabled = True : TSB_save3.Enabled = True
            Panel4.Enabled = True
        End If
        ' The three lists are turned back on in every case here because set_tsbagg disables them
        ' while a record is being added.
        LBsiti.Enabled = True : LBinda.Enabled = True : LBpara.Enabled = True
    End Sub
    ''' <summary>
    ''' Puts the form in add mode for one level: every list, panel and toolbar button is disabled,
    ''' then only the chosen level's panel, save button and cancel button come back, so no other
    ''' record can be selected until the new one is saved or cancelled. liv counts 0 to 2 here,
    ''' unlike myliv, which uses 1 to 3.
    ''' </summary>
    Private Sub set_tsbagg(ByVal liv As Integer)
        TSB_agg1.Enabled = False : TSB_del1.Enabled = False : TSB_save1.Enabled = False
        LBsiti.Enabled = False : Panel1.Enabled = False
        TSB_agg2.Enabled = False : TSB_del2.Enabled = False : TSB_save2.Enabled = False
        LBinda.Enabled = False : Panel3.Enabled = False
        TSB_agg3.Enabled = False : TSB_del3.Enabled = False : TSB_save3.Enabled = False
        LBpara.Enabled = False : Panel4.Enabled = False

        Select Case liv
            Case 0 ' siti
                TSB_save1.Enabled = True : TSB_anu1.Visible = True
                Panel1.Enabled = True
            Case 1 ' indagini
                TSB_save2.Enabled = True : TSB_anu2.Visible = True
                Panel3.Enabled = True

                ' Inside the enabled panel these fields stay locked while an investigation is
                ' being added; set_tsb enables them again once id_indpu has a value.
                id_indpuex.Enabled = False : arch_ex.Enabled = False : note_ind.Enabled = False : dp_inda.Enabled = False
                doc_pag.Enabled = False : doc_ind.Enabled = False
            Case 2 ' parametri
                TSB_save3.Enabled = True : TSB_anu3.Visible = True
                Panel4.Enabled = True

                ' Same for the parameter fields, which set_tsb re-enables once id_parpu has a
                ' value.
                pprof_top.Enabled = False : pprof_bot.Enabled = False : pspessore.Enabled = False : pquota_slm_top.Enabled = False : pquota_slm_bot.Enabled = False : valore.Enabled = False : attend_mis.Enabled = False
                note_par.Enabled = False : dp_para.Enabled = False
                CBattmis.Enabled = False
        End Select


    End Sub


    ''' <summary>
    ''' Marks level 1 as active. myind takes the sites position only when arriving from another
    ''' level, so re-entering the same panel keeps the position that Lascia_pan restores on cancel.
    ''' Nothing happens while inuller is 1.
    ''' </summary>
    Private Sub panel1_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Enter
        If inuller = 0 Then
            If myliv <> 1 Then myind = bs_siti.Position
            myliv = 1
        End If
    End Sub
    ''' <summary>
    ''' Level 2 counterpart, taking its position from bs_inda.
    ''' </summary>
    Private Sub panel3_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Enter
        If inuller = 0 Then
            If myliv <> 2 Then myind = bs_inda.Position
            myliv = 2
        End If
    End Sub
    ''' <summary>
    ''' Level 3 counterpart, taking its position from bs_para.
    ''' </summary>
    Private Sub panel4_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.Enter
        If inuller = 0 Then
            If myliv <> 3 Then myind = bs_para.Position
            myliv = 3
        End If
    End Sub


    ''' <summary>
    ''' Leaving a panel hands off to Lascia_pan, which prompts only when mych shows a change.
    ''' </summary>
    Private Sub panel1_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Leave
        If inuller = 0 Then
            Lascia_pan()
        End If
    End Sub
    Private Sub panel3_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Leave
        If inuller = 0 Then
            Lascia_pan()
        End If
    End Sub
    ''' <summary>
    ''' The parameters panel adds one rule before Lascia_pan: a changed parameter may not be left
    ''' with an empty valore. Focus returns to CBvalore when that control is visible, otherwise to
    ''' the valore box, and Lascia_pan is not reached, so no save prompt appears.
    ''' </summary>
    Private Sub panel4_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.Leave
        If inuller = 0 Then
            If valore.Text = "" And mych = 1 Then
                MsgBox("Il campo valore è obbligatorio", MsgBoxStyle.Exclamation)
                If CBvalore.Visible = True Then
                    CBvalore.Focus()
                Else
                    valore.Focus()
                End If
                ' After a refusal mycmd no longer equals "S", so a later Lascia_pan call will not
                ' take its early return.
                If mycmd = "S" Then mycmd = "NoS"
                Exit Sub
            End If
            Lascia_pan()
        End If
    End Sub

    ''' <summary>
    ''' Resolves pending edits when a panel is left. With mycmd = "S" it returns at once; otherwise,
    ''' only when mych is 1, it asks with a level-specific message whether to save. OK calls that
    ''' level's save click handler; Cancel reloads the level and puts its binding source back at
    ''' myind, the position recorded on panel entry, discarding the edits.
    ''' </summary>
    Private Sub Lascia_pan()
        Dim memstr As String
        If mycmd = "S" Then
            Exit Sub
        End If
        memstr = ""
        If myliv = 1 Then
            memstr = "Il sito è stato modificato, salvi le modifiche?"
        End If
        If myliv = 2 Then
            memstr = "L'indagine è stata modificata, salvi le modifiche?"
        End If
        If myliv = 3 Then
            memstr = "Il parametro è stato modificato, salvi le modifiche?"
        End If
        If mych = 1 Then
            'la var mych: 0-Non modificato, 1-Modificato, 2-Save,
            inuller = 1
            If MessageBox.Show(memstr, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK Then
                If myliv = 1 Then
                    ' The save handlers are called directly, with an empty string as sender and
                    ' the stored myarg as event data.
                    TSB_save1_Click("", myarg)
                End If
                If myliv = 2 Then
                    TSB_save2_Click("", myarg)
                End If
                If myliv = 3 Then
                    TSB_save3_Click("", myarg)
                End If
            Else 'non salvo ma ricarico offset precedente
                ' Each level is reverted in the same order: refill the source, restore the saved
                ' position, then refresh the bound objects; an empty list turns off the panel and
                ' its delete and save buttons.
                Select Case myliv
                    Case 1
                        set_siti()
                        bs_siti.Position = myind
                        set_sitip_obj()
                        If bs_siti.Count = 0 Then
                            Panel1.Enabled = False : TSB_del1.Enabled = False : TSB_save1.Enabled = False
                        End If
                    Case 2
                        set_inda()
                        bs_inda.Position = myind
                        set_indap_obj()
                        ' Reverting an investigation also refreshes the parameter objects, the
                        ' level below it.
                        set_parap_obj()

                        If bs_inda.Count = 0 Then
                            Panel3.Enabled = False : TSB_del2.Enabled = False : TSB_save2.Enabled = False
                        End If

                    Case 3
                        set_para()
                        bs_para.Position = myind
                        memstr = bs_para.Count.ToString
                        set_parap_obj()
                        If bs_para.Count = 0 Then
                            Panel4.Enabled = False : TSB_del3.Enabled = False : TSB_save3.Enabled = False
                        End If
                End Select

            End If
            ' Both flags are cleared after OK and Cancel alike.
            mych = 0
            inuller = 0
        End If
    End Sub

    ''' <summary>
    ''' Parses text that may use a comma as decimal separator: the first comma becomes a point and
    ''' Val, which reads only a point, does the parse. Example: "3,75" gives pt = 2, then "3" &amp;
    ''' "." &amp; "75" = "3.75", result 3.75. Val stops at the first character it cannot use, so
    ''' "1,2,3" yields 1.2, and empty or non-numeric text yields 0 rather than an error.
    ''' </summary>
    Public Function Txt_Dub(ByVal orival As String) As Double
        Dim pt As Integer
        Dim txtval As String
        txtval = orival
        pt = InStr(txtval, ",")
        If pt > 0 Then
            txtval = Mid(txtval, 1, pt - 1) & "." & Mid(txtval, pt + 1, Len(txtval) - pt)
        End If
        Txt_Dub = Val(txtval)
    End Function
    ''' <summary>
    ''' Reverse of Txt_Dub: the number becomes text and its first point, if any, is replaced by a
    ''' comma, so 2.5 comes back as "2,5". A whole number such as 4 has no point and returns as "4".
    ''' </summary>
    Public Function Dou_Txt(ByVal orival As Double) As String
        Dim pt As Integer
        Dim txtval As String
        txtval = Val(orival)
        pt = InStr(txtval, ".")
        If pt > 0 Then
            txtval = Mid(txtval, 1, pt - 1) & "," & Mid(txtval, pt + 1, Len(txtval) - pt)
        End If
        Dou_Txt = txtval
    End Function

    ''' <summary>
    ''' Lets the user pick any file and keeps only its name, without folders, in doc_ind.
    ''' </summary>
    Private Sub Bseldoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bseldoc.Click
        Dim fileDlg As New System.Windows.Forms.OpenFileDialog
        Dim myfil As String
        Dim ind As Integer
        fileDlg.Filter = "Tutti i files (*.*)|*.*"

        fileDlg.FilterIndex = 1
        fileDlg.InitialDirectory = "C:\"
        If fileDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            myfil = fileDlg.FileName
            ' Each pass drops everything up to and including the first backslash, e.g.
            ' "C:\docs\a.pdf" becomes "docs\a.pdf" and then "a.pdf".
            While InStr(myfil, "\") > 0
                ind = InStr(myfil, "\")
                myfil = Mid(myfil, ind + 1, Len(myfil) - ind)
            End While
            doc_ind.Text = myfil
            ' Setting the text in code runs no Leave handler, so the change is flagged here
            ' directly.
            mych = 1
        End If

    End Sub


    'CSi
    Private Sub coord_x_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles coord_x.Enter
        ' Snapshot for the change test in coord_x_leave; every Enter/Leave pair below follows the
        ' same pattern.
        If inuller = 0 Then
            memtxt = coord_x.Text
        End If
    End Sub
    ''' <summary>
    ''' Marks the record changed, then validates. Blank text is allowed and exits before toval.
    ''' Non-numeric or out-of-range text shows a message and is cleared and refocused with inuller
    ''' at 1, so those steps fire no handlers; execution then falls through to toval on the now
    ''' empty text. Example: "900000" fails the 800000 limit and is cleared.
    ''' </summary>
    Private Sub coord_x_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles coord_x.Leave
        If inuller = 0 Then
            If memtxt <> coord_x.Text Then mych = 1
            If coord_x.Text = "" Then
                Exit Sub
            End If
            ' Or does not short-circuit, so Txt_Dub also runs on non-numeric text, where Val
            ' returns 0 or its leading number.
            If Not IsNumeric(coord_x.Text) Or Txt_Dub(coord_x.Text) < -200000 Or Txt_Dub(coord_x.Text) > 800000 Then
                MsgBox("Il valore deve essere tra -200000 e 800000", MsgBoxStyle.Exclamation)
                inuller = 1
                coord_x.Text = ""
                coord_x.Focus()
                inuller = 0
                If mycmd = "S" Then mycmd = "noS"
            End If
            coord_x.Text = toval(coord_x.Text)
        End If
    End Sub
    Private Sub coord_y_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles coord_y.Enter
        If inuller = 0 Then
            memtxt = coord_y.Text
        End If
    End Sub
    ''' <summary>
    ''' Same flow as coord_x_leave with the range 4050000 to 5230000, tested on the value Txt_Dub
    ''' returns; e.g. "4000000" is cleared.
    ''' </summary>
    Private Sub coord_y_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles coord_y.Leave
        If inuller = 0 Then
            If memtxt <> coord_y.Text Then mych = 1
            If coord_y.Text = "" Then
                Exit Sub
            End If
            If Txt_Dub(coord_y.Text) < 4050000 Or Txt_Dub(coord_y.Text) > 5230000 Then
                MsgBox("Il valore deve essere tra 4050000 e 5230000", MsgBoxStyle.Exclamation)
                inuller = 1
                coord_y.Text = ""
                coord_y.Focus()
                inuller = 0
                If mycmd = "S" Then mycmd = "noS"
            End If
            coord_y.Text = toval(coord_y.Text)
        End If
    End Sub

    'Csf
    Private Sub bcoord_x_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bcoord_x.Enter
        If inuller = 0 Then
            memtxt = bcoord_x.Text
        End If
    End Sub
    ''' <summary>
    ''' Mirror of coord_x_leave for bcoord_x, with the same -200000 to 800000 range.
    ''' </summary>
    Private Sub bcoord_x_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bcoord_x.Leave
        If inuller = 0 Then
            If memtxt <> bcoord_x.Text Then mych = 1
            If bcoord_x.Text = "" Then
                Exit Sub
            End If
            If Not IsNumeric(bcoord_x.Text) Or Txt_Dub(bcoord_x.Text) < -200000 Or Txt_Dub(bcoord_x.Text) > 800000 Then
                MsgBox("Il valore deve essere tra -200000 e 800000", MsgBoxStyle.Exclamation)
                inuller = 1
                bcoord_x.Text = ""
                bcoord_x.Focus()
                inuller = 0
                If mycmd = "S" Then mycmd = "noS"
            End If
            bcoord_x.Text = toval(bcoord_x.Text)
        End If
    End Sub
    Private Sub bcoord_y_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bcoord_y.Enter
        If inuller = 0 Then
            memtxt = bcoord_y.Text
        End If
    End Sub
    ''' <summary>
    ''' Mirror of coord_y_leave for bcoord_y, with the same 4050000 to 5230000 range.
    ''' </summary>
    Private Sub bcoord_y_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bcoord_y.Leave
        If inuller = 0 Then
            If memtxt <> bcoord_y.Text Then mych = 1
            If bcoord_y.Text = "" Then
                Exit Sub
            End If
            If Txt_Dub(bcoord_y.Text) < 4050000 Or Txt_Dub(bcoord_y.Text) > 5230000 Then
                MsgBox("Il valore deve essere tra 4050000 e 5230000", MsgBoxStyle.Exclamation)
                inuller = 1
                bcoord_y.Text = ""
                bcoord_y.Focus()
                inuller = 0
                If mycmd = "S" Then mycmd = "noS"
            End If
            bcoord_y.Text = toval(bcoord_y.Text)
        End If
    End Sub


    'csc
    Private Sub desc_modcoord_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles desc_modcoord.Enter
        If inuller = 0 Then
            memtxt = desc_modcoord.Text
        End If
    End Sub
    ''' <summary>
    ''' Free-text field: only change tracking, no validation.
    ''' </summary>
    Private Sub desc_modcoord_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles desc_modcoord.Leave
        If inuller = 0 Then
            If memtxt <> desc_modcoord.Text Then mych = 1
        End If
    End Sub


    'tp
    Private Sub quota_slm_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quota_slm.Enter
        If inuller = 0 Then
            memtxt = quota_slm.Text
        End If
    End Sub
    ''' <summary>
    ''' Same validate-and-clear flow as coord_x_leave with the range -20 to 4850; both limits are
    ''' inclusive, so -20 and 4850 pass.
    ''' </summary>
    Private Sub quota_slm_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles quota_slm.Leave
        If inuller = 0 Then
            If memtxt <> quota_slm.Text Then mych = 1
            If quota_slm.Text = "" Then
                Exit Sub
            End If
            If Not IsNumeric(quota_slm.Text) Or Txt_Dub(quota_slm.Text) < -20 Or Txt_Dub(quota_slm.Text) > 4850 Then
                MsgBox("Il valore deve essere tra -20 e 4850", MsgBoxStyle.Exclamation)
                inuller = 1
                quota_slm.Text = ""
                quota_slm.Focus()
                inuller = 0
                If mycmd = "S" Then mycmd = "noS"
            End If
            quota_slm.Text = toval(quota_slm.Text)
        End If
    End Sub
    'bp
    Private Sub bquota_slm_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles bquota_slm.Enter
        If inuller = 0 Then
            memtxt = bquota_slm.Text
        End If
    End Sub
    ''' <summary>
    ''' Mirror of quota_slm_leave for bquota_slm, with the same -20 to 4850 range.
    ''' </summary>
    Private Sub bquota_slm_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles bquota_slm.Leave
        If inuller = 0 Then
            If memtxt <> bquota_slm.Text Then mych = 1
            If bquota_slm.Text = "" Then
                Exit Sub
            End If
            If Not IsNumeric(bquota_slm.Text) Or Txt_Dub(bquota_slm.Text) < -20 Or Txt_Dub(bquota_slm.Text) > 4850 Then
                MsgBox("Il valore deve essere tra -20 e 4850", MsgBoxStyle.Exclamation)
                inuller = 1
                bquota_slm.Text = ""
                bquota_slm.Focus()
                inuller = 0
                If mycmd = "S" Then mycmd = "noS"
            End If
            bquota_slm.Text = toval(bquota_slm.Text)
        End If
    End Sub


    'ns
    Private Sub note_sito_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles note_sito.Enter
        If inuller = 0 Then
            memtxt = note_sito.Text
        End If
    End Sub
    ''' <summary>
    ''' Free-text field: only change tracking.
    ''' </summary>
    Private Sub note_sito_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles note_sito.Leave
        If inuller = 0 Then
            If memtxt <> note_sito.Text Then mych = 1
        End If
    End Sub

    'I_expu_i
    Private Sub id_indpuex_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles id_indpuex.Enter
        If inuller = 0 Then
            memtxt = id_indpuex.Text
        End If
    End Sub
    ''' <summary>
    ''' The investigation's text fields here and below only record whether they changed.
    ''' </summary>
    Private Sub id_indpuex_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles id_indpuex.Leave
        If inuller = 0 Then
            If memtxt <> id_indpuex.Text Then mych = 1
        End If
    End Sub

    Private Sub arch_ex_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles arch_ex.Enter
        If inuller = 0 Then
            memtxt = arch_ex.Text
        End If
    End Sub

    Private Sub arch_ex_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles arch_ex.Leave
        If inuller = 0 Then
            If memtxt <> arch_ex.Text Then mych = 1
        End If
    End Sub


    Private Sub note_ind_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles note_ind.Enter
        If inuller = 0 Then
            memtxt = note_ind.Text
        End If
    End Sub
    Private Sub note_ind_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles note_ind.Leave
        If inuller = 0 Then
            If memtxt <> note_ind.Text Then mych = 1
        End If
    End Sub
    Private Sub doc_pag_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles doc_pag.Enter
        If inuller = 0 Then
            memtxt = doc_pag.Text
        End If
    End Sub
    Private Sub doc_pag_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles doc_pag.Leave
        If inuller = 0 Then
            If memtxt <> doc_pag.Text Then mych = 1
        End If
    End Sub

    Private Sub pprof_top_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pprof_top.Enter
        If inuller = 0 Then
            memtxt = pprof_top.Text
        End If
    End Sub
    ''' <summary>
    ''' Validates the top depth and, when both depths are valid, recomputes pspessore as bottom
    ''' minus top. Example: top "1,5" and bottom "4" give 4 - 1.5 = 2.5, written as "2,5" through
    ''' Dou_Txt and toval. A negative top, or a top equal to or greater than the bottom, sets
    ''' errore; a blank bottom skips the comparison.
    ''' </summary>
    Private Sub pprof_top_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pprof_top.Leave
        ' errore marks a failed check. The field is then cleared and refocused after the inuller
        ' block, with inuller held at 1.
        Dim errore As Integer = 0
        If inuller = 0 Then
            If memtxt <> pprof_top.Text Then mych = 1
            Dim str As String = pprof_top.Text
            If IsNumeric(str) And str <> "" Then
                If Txt_Dub(pprof_top.Text) < 0 Then
                    MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                    errore = 1
                Else
                    If pprof_bot.Text <> "" And IsNumeric(pprof_bot.Text) Then
                        If Txt_Dub(pprof_top.Text) < Txt_Dub(pprof_bot.Text) Then
                            pspessore.Text = toval(Dou_Txt(Txt_Dub(pprof_bot.Text) - Txt_Dub(pprof_top.Text)))
                        Else
                            MsgBox("La profondità del top deve essere minore del bottom")
                            errore = 1
                        End If
                    End If
                End If
            Else
                ' Non-numeric text gets a message and focus, but it is neither cleared nor flagged
                ' with errore, so the text stays in the box.
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    pprof_top.Focus()
                    If mycmd = "S" Then mycmd = "noS"
                End If
            End If
            ' toval runs even when errore is set, before the field is cleared below.
            pprof_top.Text = toval(pprof_top.Text)

        End If
        If errore = 1 Then
            inuller = 1
            pprof_top.Text = ""
            pprof_top.Focus()
            inuller = 0
            If mycmd = "S" Then mycmd = "noS"
        End If


    End Sub

    Private Sub pprof_bot_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pprof_bot.Enter
        If inuller = 0 Then
            memtxt = pprof_bot.Text
        End If
    End Sub
    ''' <summary>
    ''' Mirror of pprof_top_Leave from the bottom's side: the bottom must be non-negative and
    ''' strictly greater than a filled top, success recomputes pspessore with the same bottom minus
    ''' top formula, and failure clears the bottom rather than the top.
    ''' </summary>
    Private Sub pprof_bot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pprof_bot.Leave
        Dim errore As Integer = 0
        If inuller = 0 Then
            Dim str As String = pprof_bot.Text
            If memtxt <> pprof_bot.Text Then mych = 1
            If IsNumeric(str) And str <> "" Then
                If Txt_Dub(pprof_bot.Text) < 0 Then
                    MsgBox("Il valore di profondità deve essere maggiore o uguale a zero")
                    errore = 1
                Else
                    If pprof_top.Text <> "" And IsNumeric(pprof_top.Text) Then
                        If Txt_Dub(pprof_top.Text) < Txt_Dub(pprof_bot.Text) Then
                            pspessore.Text = toval(Dou_Txt(Txt_Dub(pprof_bot.Text) - Txt_Dub(pprof_top.Text)))

                        Else
                            MsgBox("La profondità del bottom deve essere maggiore del top")
                            errore = 1
                        End If
                    End If

                End If

            Else
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    pprof_bot.Focus()
                    If mycmd = "S" Then mycmd = "noS"
                End If

            End If
            pprof_bot.Text = toval(pprof_bot.Text)
        End If
        If errore = 1 Then
            inuller = 1
            pprof_bot.Text = ""
            pprof_bot.Focus()
            inuller = 0
            If mycmd = "S" Then mycmd = "noS"
        End If

    End Sub

    Private Sub pquota_slm_top_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pquota_slm_top.Enter
        If inuller = 0 Then
            memtxt = pquota_slm_top.Text
        End If
    End Sub

    ''' <summary>
    ''' Elevation check for a parameter's top. Here inuller itself is the error flag: each failing
    ''' test sets it to 1, so both messages can appear for one value, and the clear and refocus run
    ''' while it is still 1 before it drops to 0 and the method returns without calling toval. The
    ''' top must be strictly above a filled bottom, e.g. top 100 with bottom 100 fails; only the
    ''' upper limit 4850 applies.
    ''' </summary>
    Private Sub pquota_slm_top_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pquota_slm_top.Leave
        If inuller = 0 Then
            If memtxt <> pquota_slm_top.Text Then mych = 1
            Dim str As String = pquota_slm_top.Text
            If IsNumeric(str) And str <> "" Then
                If pquota_slm_bot.Text <> "" And Txt_Dub(pquota_slm_top.Text) <= Txt_Dub(pquota_slm_bot.Text) Then
                    MsgBox("La quota del TOP deve essere maggiore della quota del BOTTOM")
                    inuller = 1
                End If
                If Txt_Dub(pquota_slm_top.Text) > 4850 Then
                    MsgBox("Il valore deve essere inferiore a 4850", MsgBoxStyle.Exclamation)
                    inuller = 1
                End If
                If inuller = 1 Then
                    pquota_slm_top.Text = ""
                    pquota_slm_top.Focus()
                    inuller = 0
                    If mycmd = "S" Then mycmd = "noS"
                    Exit Sub
                End If
            Else
                ' Non-numeric text is refocused but not cleared, and still reaches toval.
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    pquota_slm_top.Focus()
                    If mycmd = "S" Then mycmd = "noS"

                End If
            End If
            pquota_slm_top.Text = toval(pquota_slm_top.Text)
        End If
    End Sub

    Private Sub pquota_slm_bot_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pquota_slm_bot.Enter
        If inuller = 0 Then
            memtxt = pquota_slm_bot.Text
        End If
    End Sub
    ''' <summary>
    ''' Mirror of pquota_slm_top_Leave: the bottom must be strictly below a filled top and at most
    ''' 4850, with inuller again used as the error flag.
    ''' </summary>
    Private Sub pquota_slm_bot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pquota_slm_bot.Leave
        If inuller = 0 Then
            If memtxt <> pquota_slm_bot.Text Then mych = 1
            Dim str As String = pquota_slm_bot.Text
            If IsNumeric(str) And str <> "" Then
                If pquota_slm_top.Text <> "" And Txt_Dub(pquota_slm_top.Text) <= Txt_Dub(pquota_slm_bot.Text) Then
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
                If str <> "" Then
                    MsgBox("Sono ammessi solo valori numerici!", MsgBoxStyle.Exclamation)
                    pquota_slm_bot.Focus()
                    If mycmd = "S" Then mycmd = "noS"
                End If

            End If
            pquota_slm_bot.Text = toval(pquota_slm_bot.Text)
        End If
    End Sub

    ''' <summary>
    ''' Records valore's text on entry in memtxt, the snapshot the Leave handlers compare against to
    ''' set mych.
    ''' </summary>
    Private Sub valore_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles valore.Enter
        If inuller = 0 Then
            memtxt = valore.Text
        End If
    End Sub


End Class
