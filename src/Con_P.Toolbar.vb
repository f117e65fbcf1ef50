' Toolbar and dropdown handlers for a four-level editor of sites, surveys, parameters and curves,
' each level bound through its own BindingSource (bs_siti, bs_inda, bs_para, bs_curv) to a DataSet
' table that an OleDbDataAdapter writes back. The handlers share form-level state: mycmd holds the
' running command letter, myliv the level whose panel last took focus, mych is 1 while there are
' unsaved edits, inuller is 1 while code is changing controls so the change handlers stay quiet,
' and myind keeps the row position to go back to on cancel. Add, delete, save and cancel each end
' by calling set_tsb or set_tsbagg, which decide which buttons, lists and panels are usable.
Imports System.Data.OleDb

Partial Public Class Con_P
    Inherits Form

#Region "Toolstrip Button"

    'TOOLSTRIP-BUTTON
    ' tasto Aggiungi
    Private Sub TSB_agg4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_agg4.Click
        ' mycmd is "A" for the length of the add and is cleared at the end; the nested save below
        ' also sets it and then clears it.
        mycmd = "A"
        LBCurve.Enabled = True
        LBCurve.Focus()

        ' If the curve panel holds unsaved edits, the user may save them first by calling the save
        ' handler directly; on Cancel the pending edits are left alone while the new row is added.
        If myliv = 4 And mych = 1 Then
            If (MessageBox.Show("Ci sono modifiche, Le salvi prima?", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK) Then TSB_save4_Click("", myarg)
        End If

        ' This position is the one TSB_anu4 goes back to after it drops the new row.
        myind = bs_curv.Position 'non necessario
        myliv = 4 'non necessario
        ' AddNew appends an empty row and makes it current, so the controls bound to bs_curv now
        ' show the new record.
        bs_curv.AddNew()
        carica_pkey_curve()
        ' Level 3 locks every list, panel and button except the curve panel and its Save and
        ' Cancel, so the user cannot move off the new row until it is saved or dropped.
        set_tsbagg(3) 'gestione tsb e pannelli
        ' From here on, edits made by the user set mych again.
        inuller = 0
        TSS_p.Text = "Inserire i dati e poi salvare"
        'ripristina abilitazione (per evitare casini)
        mycmd = ""
    End Sub

    ' tasto Cancella
    Private Sub TSB_del1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_del1.Click
        Dim mystring As String
        Dim mychoice As Boolean

        ' mycmd is "D" while the cascade runs and is cleared at the end, whether or not the user
        ' confirmed.
        mycmd = "D"
        mystring = "Cancellare il sito " + id_spu.Text + " con indagini, parametri e curve collegate?"
        TSS_p.Text = ""
        mychoice = (MessageBox.Show(mystring, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK)
        ' Children are removed before their parent, and each table's Update is sent right after
        ' its removal, so curves reach the database before their parameter, parameters before
        ' their survey, and surveys before the site.
        If mychoice Then
            'prepara la gestione dei null con un valore di default: inuller=1
            inuller = 1
            ' inuller stays 1 through the whole cascade so the dropdown, date and panel handlers,
            ' which all test inuller = 0, ignore the control changes caused by removing rows.
            mych = 0
            'cancella indagini
            While bs_inda.Count > 0
                'cancella parametri
                While bs_para.Count > 0
                    'cancella curve
                    While bs_curv.Count > 0
                        ' MoveFirst makes sure RemoveCurrent always has a current row to take
                        ' while the count is above zero.
                        bs_curv.MoveFirst()
                        bs_curv.RemoveCurrent()
                        ' A new OleDbCommandBuilder is attached before each Update so the adapter
                        ' has generated DELETE, INSERT and UPDATE commands for the removed rows.
                        cmdB_curv = New OleDbCommandBuilder(da_curv)
                        da_curv.Update(ds_curv, "Curve")
                    End While
                    bs_para.RemoveCurrent()
                    cmdB_para = New OleDbCommandBuilder(da_para)
                    da_para.Update(ds_para, "Parametri_puntuali")
                    ' Since 2 is below 3, set_tsb(2) reruns set_curve and carica_lista_curve, so
                    ' bs_curv is reloaded for the next parameter before the inner loop checks its
                    ' count again.
                    set_tsb(2)
                End While

                bs_inda.RemoveCurrent()
                cmdB_inda = New OleDbCommandBuilder(da_inda)
                da_inda.Update(ds_inda, "Indagini_puntuali")
                ' set_tsb(1) reruns the parameter and curve setup and lists, so the parameter loop
                ' sees the children of the next survey on its next pass.
                set_tsb(1)
            End While

            'cancella sito
            If bs_siti.Count > 0 Then
                bs_siti.RemoveCurrent()
                cmdB_siti = New OleDbCommandBuilder(da_siti)
                da_siti.Update(ds_siti, "Sito_puntuale")
            End If
            ' After the site is gone, set_tsb(0) rebuilds every lower level and turns buttons on
            ' only for the ids that are still filled in.
            set_tsb(0)
            set_sitip_obj()
            carica_lista_siti(Pnrec)
            TSS_p.Text = "Sito ed eventuali indagini, parametri e curve cancellati correttamente"
        End If
        'ripristina abilitazione (per evitare casini)
        inuller = 0
        'ripristina abilitazione (per evitare casini)
        mycmd = ""
    End Sub

    ''' <summary>
    ''' Same cascade as the site delete, one level lower: curves, then parameters, then the current
    ''' survey, each saved right after removal.
    ''' </summary>
    Private Sub TSB_del2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_del2.Click
        Dim mystring As String
        Dim mychoice As Boolean

        mycmd = "D"
        mystring = "Cancellare la indagine " + id_indpu.Text + " con parametri e curve collegate?"
        TSS_p.Text = ""
        mychoice = (MessageBox.Show(mystring, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK)
        If mychoice Then
            'prepara la gestione dei null con un valore di default: inuller=1
            inuller = 1
            mych = 0

            'cancella parametri
            While bs_para.Count > 0
                'cancella curve
                While bs_curv.Count > 0
                    bs_curv.MoveFirst()
                    bs_curv.RemoveCurrent()
                    cmdB_curv = New OleDbCommandBuilder(da_curv)
                    da_curv.Update(ds_curv, "Curve")
                End While
                bs_para.RemoveCurrent()
                cmdB_para = New OleDbCommandBuilder(da_para)
                da_para.Update(ds_para, "Parametri_puntuali")
                ' Since 2 is below 3, the curve lists are reloaded after each parameter, so the
                ' inner loop sees the curves of the next parameter.
                set_tsb(2)
            End While

            'cancella indagine
            If bs_inda.Count > 0 Then
                bs_inda.RemoveCurrent()
                cmdB_inda = New OleDbCommandBuilder(da_inda)
                da_inda.Update(ds_inda, "Indagini_puntuali")
            End If
            ' set_tsb(1) runs even if there was no survey to remove, so the toolbar state is
            ' rebuilt either way.
            set_tsb(1)
            set_indap_obj()
            carica_lista_inda(Pnrec)
            TSS_p.Text = "Indagine ed eventuali parametri e curve cancellati correttamente"
        End If
        'ripristina abilitazione (per evitare casini)
        inuller = 0
        'ripristina abilitazione (per evitare casini)
        mycmd = ""
    End Sub

    ''' <summary>
    ''' Removes every curve of the current parameter and then the parameter, saving each table right
    ''' after its removal.
    ''' </summary>
    Private Sub TSB_del3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_del3.Click
        Dim mystring As String
        Dim mychoice As Boolean

        mycmd = "D"
        mystring = "Cancellare il parametro " + id_parpu.Text + " con le curve collegate?"
        TSS_p.Text = ""
        mychoice = (MessageBox.Show(mystring, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK)
        If mychoice Then
            'prepara la gestione dei null con un valore di default: inuller=1
            inuller = 1
            mych = 0
            'cancella curve
            While bs_curv.Count > 0
                ' MoveFirst keeps a current row in place for each RemoveCurrent until bs_curv is
                ' empty.
                bs_curv.MoveFirst()
                bs_curv.RemoveCurrent()
                cmdB_curv = New OleDbCommandBuilder(da_curv)
                da_curv.Update(ds_curv, "Curve")
            End While

            'cancella parametro
            If bs_para.Count > 0 Then
                bs_para.RemoveCurrent()
                cmdB_para = New OleDbCommandBuilder(da_para)
                da_para.Update(ds_para, "Parametri_puntuali")
            End If
            set_tsb(2)
            set_parap_obj()
            carica_lista_para(Pnrec)
            TSS_p.Text = "Parametri ed eventuali curve cancellati correttamente"
        End If
        'ripristina abilitazione (per evitare casini)
        inuller = 0
        'ripristina abilitazione (per evitare casini)
        mycmd = ""
    End Sub


    ''' <summary>
    ''' Only the current curve is removed, since nothing depends on it.
    ''' </summary>
    Private Sub TSB_del4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_del4.Click
        Dim mystring As String
        Dim mychoice As Boolean

        mycmd = "D"
        mystring = "Cancellare la curva " + pkey_curve.Text + "?"
        TSS_p.Text = ""
        mychoice = (MessageBox.Show(mystring, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK)
        If mychoice Then
            'prepara la gestione dei null con un valore di default: inuller=1
            inuller = 1
            mych = 0
            'cancella curve
            If bs_curv.Count > 0 Then
                bs_curv.RemoveCurrent()
                cmdB_curv = New OleDbCommandBuilder(da_curv)
                da_curv.Update(ds_curv, "Curve")
            End If
            set_tsb(3)
            carica_lista_curve(Pnrec)
            TSS_p.Text = "Curva cancellata correttamente"
        End If
        'ripristina abilitazione (per evitare casini)
        inuller = 0
        'ripristina abilitazione (per evitare casini)
        mycmd = ""
    End Sub


    ' tasto Salva 
    Private Sub TSB_save1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_save1.Click
        ' The focus change below may fire panel Leave handlers; the "noS" test after it can only
        ' stop the save if one of them has set mycmd to that value.
        mycmd = "S"
        LBsiti.Enabled = True
        LBsiti.Focus()

        If mycmd = "noS" Then ' SOLO SE chiamato da Pn_Cambia avviene il salvataggio (o altro evento)
            Exit Sub
        End If

        ' Nothing is written unless the site panel was the last one entered and an edit set mych;
        ' otherwise the status bar only reports that nothing changed.
        If myliv = 1 And mych = 1 Then
            ' EndEdit pushes the values still held in the bound controls into the current row, so
            ' Update sees them.
            bs_siti.EndEdit()
            cmdB_siti = New OleDbCommandBuilder(da_siti)
            da_siti.Update(ds_siti, "Sito_puntuale")
            set_sitip_obj()
            set_tsb(0)
            carica_lista_siti(Pnrec)
            ' inuller and mych are reset only after a successful save, so a failed or skipped save
            ' leaves the pending state as it was.
            inuller = 0
            mych = 0
            TSS_p.Text = "Sito salvato correttamente"
        Else
            TSS_p.Text = "Nessun cambiamento"
        End If
        mycmd = ""
    End Sub

    Private Sub TSB_save2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_save2.Click
        mycmd = "S"
        LBinda.Enabled = True
        LBinda.Focus()

        If mycmd = "noS" Then ' SOLO SE chiamato da Pn_Cambia avviene il salvataggio (o altro evento)
            Exit Sub
        End If

        ' Both the survey class and the type must be chosen; without them the handler returns with
        ' mycmd still "S".
        If CBclaInd.Text = "" Or CBtipInd.Text = "" Then
            MsgBox("Prima di salvare bisogna scegliere classe e tipo indagine")
            Exit Sub
        End If
        ' Saves only when the survey panel was the last one entered (myliv 2) and an edit is
        ' pending.
        If myliv = 2 And mych = 1 Then
            bs_inda.EndEdit()
            cmdB_inda = New OleDbCommandBuilder(da_inda)
            da_inda.Update(ds_inda, "Indagini_puntuali")
            set_indap_obj()
            set_tsb(1)
            carica_lista_inda(Pnrec)
            inuller = 0
            mych = 0
            TSS_p.Text = "Indagine salvata correttamente"
        Else
            TSS_p.Text = "Nessun cambiamento"
        End If
        mycmd = ""

    End Sub

    Private Sub TSB_save3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_save3.Click
        mycmd = "S"
        LBpara.Enabled = True
        LBpara.Focus()

        If mycmd = "noS" Then ' SOLO SE chiamato da Pn_Cambia avviene il salvataggio (o altro evento)
            Exit Sub
        End If

        ' A parameter without a type is refused before any other check, and mycmd is left at "S".
        If CBtipPar.Text = "" Then
            MsgBox("Prima di salvare bisogna scegliere il tipo parametro")
            Exit Sub
        End If
        'Se il parametro e un param puntuale (D=5.5) ma uno dei 2 campi decimali e vuoto 
        If valore.Text = "" And Me.Height = 545 And mych = 1 Then
            'sposta il focus sul campo vuoto se visibile
            If CBvalore.Visible = True Then
                CBvalore.Focus()
            Else
                valore.Focus()
            End If
            Exit Sub
        End If
        If myliv = 3 And mych = 1 Then
            bs_para.EndEdit()
            cmdB_para = New OleDbCommandBuilder(da_para)
            Try
                ' If Update throws, its message is shown and the edit stays pending, unsaved.
                da_para.Update(ds_para, "Parametri_puntuali")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                ' mycmd is cleared here too, because the early exit skips the reset at the end of
                ' the handler.
                mycmd = ""
                Exit Sub
            End Try
            ' These follow-up calls run only after a successful Update.
            set_parap_obj()
            set_tsb(2)
            carica_lista_para(Pnrec)
            inuller = 0
            mych = 0
            TSS_p.Text = "Parametro salvato correttamente"
        Else
            TSS_p.Text = "Nessun cambiamento"
        End If
        mycmd = ""
    End Sub

    Private Sub TSB_save4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_save4.Click
        mycmd = "S"
        LBCurve.Enabled = True
        LBCurve.Focus()

        If mycmd = "noS" Then ' SOLO SE chiamato da Pn_Cambia avviene il salvataggio (o altro evento)
            Exit Sub
        End If

        ' Saves only when the curve panel was the last one entered and an edit is pending;
        ' TSB_agg4 also reaches this by calling it directly.
        If myliv = 4 And mych = 1 Then
            bs_curv.EndEdit()
            cmdB_curv = New OleDbCommandBuilder(da_curv)
            da_curv.Update(ds_curv, "Curve")
            set_tsb(3)
            carica_lista_curve(Pnrec)
            mych = 0
            inuller = 0
            TSS_p.Text = "Curva salvata correttamente"
        Else
            TSS_p.Text = "Nessun cambiamento"
        End If
        mycmd = ""
    End Sub

    'ANNULLA
    Private Sub TSB_anu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_anu1.Click
        mycmd = "An"
        mych = 0
        ' inuller is 1 while the row is removed and the position moves, so the bound controls
        ' changing do not set mych again.
        inuller = 1
        LBsiti.Enabled = True
        LBsiti.Focus()
        ' RemoveCurrent takes whichever row is current. After AddNew that is the new row; with 5
        ' rows and myind 3, the add makes 6 rows with position 5, the removal leaves 5, and
        ' position 3 is selected again.
        bs_siti.RemoveCurrent()
        bs_siti.Position = myind
        set_sitip_obj()
        set_tsb(0)
        inuller = 0
        TSS_p.Text = ""
        mycmd = ""
    End Sub

    ''' <summary>
    ''' Same as the site cancel, for the survey level.
    ''' </summary>
    Private Sub TSB_anu2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_anu2.Click
        mycmd = "An"
        mych = 0
        inuller = 1
        LBinda.Enabled = True
        LBinda.Focus()
        bs_inda.RemoveCurrent()
        bs_inda.Position = myind
        set_indap_obj()
        set_tsb(1)
        inuller = 0
        TSS_p.Text = ""
        mycmd = ""
    End Sub

    ''' <summary>
    ''' Same as the site cancel, for the parameter level.
    ''' </summary>
    Private Sub TSB_anu3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_anu3.Click
        mycmd = "An"
        mych = 0
        inuller = 1
        LBpara.Enabled = True
        LBpara.Focus()
        bs_para.RemoveCurrent()
        bs_para.Position = myind
        set_parap_obj()
        set_tsb(2)
        inuller = 0
        TSS_p.Text = ""
        mycmd = ""
    End Sub

    ''' <summary>
    ''' Same as the site cancel, for the curve level; there is no set_..._obj call here, only
    ''' set_tsb(3).
    ''' </summary>
    Private Sub TSB_anu4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_anu4.Click
        mycmd = "An"
        mych = 0
        inuller = 1
        LBCurve.Enabled = True
        LBCurve.Focus()
        bs_curv.RemoveCurrent()
        bs_curv.Position = myind
        set_tsb(3)
        inuller = 0
        TSS_p.Text = ""
        mycmd = ""
    End Sub

#End Region

#Region "Controlli con Dropdown"

    'CBmodcoor
    Private Sub CBmodcoor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBmodcoor.SelectedIndexChanged
        ' The empty-text check skips events raised while the list is cleared or refilled; the
        ' chosen SelectedValue is copied into the bound text box and marks an unsaved edit.
        If inuller = 0 And CBmodcoor.Text <> "" Then
            mod_identcoord.Text = CBmodcoor.SelectedValue.ToString
            mych = 1
        End If
    End Sub

    'CBmodquo
    Private Sub CBmodquo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBmodquo.SelectedIndexChanged
        ' Same pattern as CBmodcoor: the chosen code goes into modo_quota and an edit is flagged.
        If inuller = 0 And CBmodquo.Text <> "" Then
            modo_quota.Text = CBmodquo.SelectedValue.ToString
            mych = 1
        End If
    End Sub

    ''' <summary>
    ''' Changing the class refills the type list and blanks the type and survey id, because both
    ''' depend on the class; mych is not set here.
    ''' </summary>
    Private Sub CBclaInd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBclaInd.SelectedIndexChanged
        If inuller = 0 Then
            classe_ind.Text = CBclaInd.SelectedValue.ToString
            caricaCBtipInd()
            ' inuller is raised while the dependent boxes are cleared, so any handler that tests
            ' it ignores these changes.
            inuller = 1
            tipo_ind.Text = ""
            id_indpu.Text = ""
            inuller = 0
            TSS_p.Text = "Selezionare il tipo di indagine"
        End If
    End Sub

    Private Sub CBtipInd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBtipInd.SelectedIndexChanged
        If inuller = 0 Then
            ' A type cannot be taken before a class; the message box is the only effect.
            If CBclaInd.Text = "" Then
                MsgBox("Selezionare prima la classe di indagine")
            Else
                tipo_ind.Text = CBtipInd.SelectedValue.ToString
                caricaCBtipPar()
                inuller = 1
                tipo_par.Text = ""
                id_parpu.Text = ""
                ' Both combos are locked once the id has been built from them, so class and type
                ' cannot drift from id_indpu.
                CBclaInd.Enabled = False
                CBtipInd.Enabled = False

                ' The id joins the site id, the type code and the trimmed survey key. For example,
                ' "S1", "AB" and " 12" give "S1AB12". With Ipkey_spu empty the id is left blank
                ' instead.
                If Ipkey_spu.Text = "" Then
                    id_indpu.Text = ""
                Else
                    id_indpu.Text = id_spu.Text + tipo_ind.Text + Trim(pkey_indpu.Text)
                End If

                TSB_save2.Enabled = True

                ' These detail fields were turned off by set_tsbagg(1) and become editable only
                ' now that a type is chosen.
                id_indpuex.Enabled = True
                arch_ex.Enabled = True
                note_ind.Enabled = True
                prof_top.Enabled = True
                prof_bot.Enabled = True
                spessore.Enabled = True
                quota_slm_top.Enabled = True
                quota_slm_bot.Enabled = True
                dp_inda.Enabled = True
                doc_pag.Enabled = True
                doc_ind.Enabled = True
                inuller = 0
                mych = 1
                TSS_p.Text = "Inserire i dati e poi salvare"
            End If
        End If
    End Sub

    Private Sub CBtipPar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBtipPar.SelectedIndexChanged

        If inuller = 0 Then
            ' A parameter type cannot be taken before a survey type; only the message box follows.
            If CBtipInd.Text = "" Then
                MsgBox("Selezionare prima il tipo di indagine")
            Else
                inuller = 1
                tipo_par.Text = CBtipPar.SelectedValue.ToString
                CBtipPar.Enabled = False
                ' The bounds combo follows the type combo by index, so both lists must hold their
                ' items in the same order.
                CBbounds.SelectedIndex = CBtipPar.SelectedIndex
                ' Types "L" and "LID" take their value from the CBvalore dropdown; every other
                ' type uses the free-text valore box.
                If tipo_par.Text = "L" Or tipo_par.Text = "LID" Then
                    CBvalore.Visible = True
                    valore.Visible = False
                Else
                    CBvalore.Visible = False
                    valore.Visible = True
                End If

                ' Built like the survey id: the survey id, then the parameter type, then the
                ' trimmed parameter key, or blank when Ppkey_indpu is empty.
                If Ppkey_indpu.Text = "" Then
                    id_parpu.Text = ""
                Else
                    id_parpu.Text = id_indpu.Text + tipo_par.Text + Trim(pkey_parpu.Text)
                End If
                ' The taller form shows the curve panel; the height set here is also what
                ' TSB_save3 checks to decide whether a value is required.
                If opz_curve() Then Me.Height = 680 Else Me.Height = 545

                TSB_save3.Enabled = True

                ' These fields were turned off by set_tsbagg(2) and become editable once a type is
                ' chosen.
                pprof_top.Enabled = True
                pprof_bot.Enabled = True
                pspessore.Enabled = True
                pquota_slm_top.Enabled = True
                pquota_slm_bot.Enabled = True
                valore.Enabled = True
                attend_mis.Enabled = True
                tab_curve.Enabled = True
                note_par.Enabled = True
                dp_para.Enabled = True

                CBattmis.Enabled = True
                umis.Text = u_mis("P")

                inuller = 0
                mych = 1
                TSS_p.Text = "Inserire i dati e poi salvare"
            End If
        End If
    End Sub

    'valoreopz
    Private Sub CBvalore_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBvalore.SelectedIndexChanged
        ' Copies the code chosen from the dropdown into the bound valore box; this only matters
        ' for the "L" and "LID" types that show CBvalore.
        If inuller = 0 And CBvalore.Text <> "" Then
            valore.Text = CBvalore.SelectedValue.ToString
            mych = 1
        End If
    End Sub

    'Attendibilita misurazione
    Private Sub CBattmis_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBattmis.SelectedIndexChanged
        ' Same pattern: the chosen reliability code goes into attend_mis and an edit is flagged.
        If inuller = 0 And CBattmis.Text <> "" Then
            attend_mis.Text = CBattmis.SelectedValue.ToString
            mych = 1
        End If
    End Sub

    'data_sito dateTime
    Private Sub dp_siti_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dp_siti.ValueChanged
        ' The date goes into the bound text box through CStr, so its text uses the current
        ' culture's date format.
        If inuller = 0 Then
            data_sito.Text = CStr(dp_siti.Value)
            mych = 1
        End If
    End Sub

    'data_ind dateTime
    Private Sub dp_inda_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dp_inda.ValueChanged
        ' Same as dp_siti, for the survey date.
        If inuller = 0 Then
            data_ind.Text = CStr(dp_inda.Value)
            mych = 1
        End If
    End Sub

    'data_par dateTime
    Private Sub dp_para_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dp_para.ValueChanged
        ' Same as dp_siti, for the parameter date.
        If inuller = 0 Then
            data_par.Text = CStr(Me.dp_para.Value)
            mych = 1
        End If
    End Sub

#End Region

#Region "Funzioni da chiamare"
    'funzione set tsb
    Private Sub set_tsb(ByVal liv As Integer)
        ' Every button and panel is first turned off (except the first Add), then turned back on
        ' below from what is loaded.
        TSB_agg1.Enabled = True
        TSB_del1.Enabled = False
        TSB_save1.Enabled = False
        TSB_anu1.Visible = False
        TSB_agg2.Enabled = False
        TSB_del2.Enabled = False
        TSB_save2.Enabled = False
        TSB_anu2.Visible = False
        TSB_agg3.Enabled = False
        TSB_del3.Enabled = False
        TSB_save3.Enabled = False
        TSB_anu3.Visible = False
        TSB_agg4.Enabled = False
        TSB_del4.Enabled = False
        TSB_save4.Enabled = False
        TSB_anu4.Visible = False
        Panel1.Enabled = False
        Panel3.Enabled = False
        Panel4.Enabled = False
        Panel6.Enabled = False

        ' Levels cascade downward: set_tsb(0) reruns the survey, parameter and curve setup,
        ' set_tsb(1) the parameter and curve ones, set_tsb(2) only the curve ones, and set_tsb(3)
        ' none.
        If liv < 1 Then
            set_inda()
            carica_lista_inda(Pnrec)
        End If

        If liv < 2 Then
            set_para()
            carica_lista_para(Pnrec)
        End If

        If liv < 3 Then
            ' The form height and the curve Add button are changed only when a parameter key is
            ' loaded; otherwise the height stays as it was.
            If pkey_parpu.Text <> "" Then
                If opz_curve() Then
                    TSB_agg4.Enabled = True
                    Me.Height = 680
                Else
                    Me.Height = 545
                End If
            End If
            set_curve()
            carica_lista_curve(Pnrec)
        End If

        ' Each filled id turns on the delete, save and panel of its own level and the Add of the
        ' level below, so a child can only be added under a loaded parent.
        If id_spu.Text <> "" Then
            TSB_agg1.Enabled = True
            TSB_del1.Enabled = True
            TSB_save1.Enabled = True
            TSB_agg2.Enabled = True
            Panel1.Enabled = True
        End If

        If id_indpu.Text <> "" Then
            id_indpuex.Enabled = True
            arch_ex.Enabled = True
            note_ind.Enabled = True
            prof_top.Enabled = True
            prof_bot.Enabled = True
            spessore.Enabled = True
            quota_slm_top.Enabled = True
            quota_slm_bot.Enabled = True
            dp_inda.Enabled = True
            doc_pag.Enabled = True
            doc_ind.Enabled = True

            TSB_del2.Enabled = True
            TSB_save2.Enabled = True
            TSB_agg3.Enabled = True
            Panel3.Enabled = True
        End If

        If id_parpu.Text <> "" Then
            pprof_top.Enabled = True
            pprof_bot.Enabled = True
            pspessore.Enabled = True
            pquota_slm_top.Enabled = True
            pquota_slm_bot.Enabled = True
            valore.Enabled = True
            attend_mis.Enabled = True
            tab_curve.Enabled = True
            note_par.Enabled = True
            dp_para.Enabled = True
            CBattmis.Enabled = True
            TSB_del3.Enabled = True
            TSB_save3.Enabled = True

            ' The curve Add button depends on the same opz_curve lookup as the form height.
            If opz_curve() Then TSB_agg4.Enabled = True

            Panel4.Enabled = True
        End If

        If pkey_curve.Text <> "" Then
            TSB_del4.Enabled = True
            TSB_save4.Enabled = True
            Panel6.Enabled = True
        End If

        ' The lists are turned back on last, undoing the lock that set_tsbagg puts on them during
        ' an add.
        LBsiti.Enabled = True
        LBinda.Enabled = True
        LBpara.Enabled = True
        LBCurve.Enabled = True

    End Sub

    'funzione set tsb_agg
    Private Sub set_tsbagg(ByVal liv As Integer)
        ' Locks every button, list and panel, then turns on only Save, Cancel and the panel of the
        ' level being added.
        TSB_agg1.Enabled = False
        TSB_del1.Enabled = False
        TSB_save1.Enabled = False
        LBsiti.Enabled = False
        Panel1.Enabled = False
        TSB_agg2.Enabled = False
        TSB_del2.Enabled = False
        TSB_save2.Enabled = False
        LBinda.Enabled = False
        Panel3.Enabled = False
        TSB_agg3.Enabled = False
        TSB_del3.Enabled = False
        TSB_save3.Enabled = False
        LBpara.Enabled = False
        Panel4.Enabled = False
        TSB_agg4.Enabled = False
        TSB_del4.Enabled = False
        TSB_save4.Enabled = False
        LBCurve.Enabled = False
        Panel6.Enabled = False

        Select Case liv
            Case 0 'SITO
                TSB_save1.Enabled = True
                TSB_anu1.Visible = True
                Panel1.Enabled = True
            ' The survey panel opens with its detail fields off; CBtipInd_SelectedIndexChanged
            ' turns them on once a type is chosen.
            Case 1 'INDAGINE DOC EST --> Modifica il solo doc esterno
                TSB_save2.Enabled = True
                TSB_anu2.Visible = True
                Panel3.Enabled = True
                id_indpuex.Enabled = False
                arch_ex.Enabled = False
                note_ind.Enabled = False
                prof_top.Enabled = False
                prof_bot.Enabled = False
                spessore.Enabled = False
                quota_slm_top.Enabled = False
                quota_slm_bot.Enabled = False
                dp_inda.Enabled = False
                doc_pag.Enabled = False
                doc_ind.Enabled = False
            ' Likewise, the parameter detail fields stay off until CBtipPar_SelectedIndexChanged
            ' turns them on.
            Case 2 'PARAMETRO
                TSB_save3.Enabled = True
                TSB_anu3.Visible = True
                Panel4.Enabled = True
                pprof_top.Enabled = False
                pprof_bot.Enabled = False
                pspessore.Enabled = False
                pquota_slm_top.Enabled = False
                pquota_slm_bot.Enabled = False
                valore.Enabled = False
                attend_mis.Enabled = False
                tab_curve.Enabled = False
                note_par.Enabled = False
                dp_para.Enabled = False

                CBattmis.Enabled = False
            Case 3
                TSB_save4.Enabled = True
                TSB_anu4.Visible = True
                Panel6.Enabled = True
        End Select

    End Sub

    ''' <summary>
    ''' Returns the opz_curve flag stored for the current class, survey type and parameter type; it
    ''' returns False when seleDB fails, when no row matches, when the value is DBNull, or when
    ''' reading it throws.
    ''' </summary>
    Private Function opz_curve() As Boolean
        Dim sel As String

        opz_curve = False
        sel = "Select opz_curve "
        sel = sel + "FROM ANA_Parametri "
        sel = sel + "WHERE id_gen = 'P' AND "
        ' Single quotes are doubled so a quote inside the text does not end the SQL literal.
        sel = sel + "id_cla = '" & Replace(Me.classe_ind.Text, "'", "''") & "' AND "
        sel = sel + "id_tip = '" & Replace(Me.tipo_ind.Text, "'", "''") & "' AND "
        sel = sel + "id_par = '" & Replace(Me.tipo_par.Text, "'", "''") & "'"
        If seleDB(sel) Then
            If myobjreader.HasRows Then
                Try
                    myobjreader.Read()
                    ' Only the first column of the first row is read; CBool turns the stored value
                    ' into the result.
                    If Not IsDBNull(myobjreader.GetValue(0)) Then opz_curve = CBool(myobjreader.GetValue(0))
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If
    End Function


#End Region

#Region "Enter-Leave"

    Private Sub panel1_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Enter
        ' myind is stored only when focus comes from another level, so moving inside the same
        ' panel keeps the position first recorded there.
        If inuller = 0 Then
            If myliv <> 1 Then myind = bs_siti.Position
            myliv = 1
        End If
    End Sub

    Private Sub panel3_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Enter
        If inuller = 0 Then
            If myliv <> 2 Then myind = bs_inda.Position
            myliv = 2
        End If
    End Sub

    Private Sub panel4_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.Enter
        If inuller = 0 Then
            If myliv <> 3 Then myind = bs_para.Position
            myliv = 3
        End If
    End Sub

    Private Sub panel6_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel6.Enter
        If inuller = 0 Then
            If myliv <> 4 Then myind = bs_curv.Position
            myliv = 4
        End If
    End Sub


    ''' <summary>
    ''' Only Panel1 and Panel3 are wired to Lascia_pan here, and the call is skipped while inuller
    ''' is 1.
    ''' </summary>
    Private Sub panel1_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Leave
        'chiamato quando si clicca in uno dei 4 pannelli
        If inuller = 0 Then
            Lascia_pan()
        End If
    End Sub

    Private Sub panel3_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Leave
        'chiamato quando si clicca in uno dei 4 pannelli
        If inuller = 0 Then
            Lascia_pan()
        End If
    End Sub

#End Region

End Class
