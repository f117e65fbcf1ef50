' Edits a three-level hierarchy of linear sites, their investigations and each investigation's
' parameters, kept in the Sito_lineare, Indagini_lineari and Parametri_lineari tables and shown
' through the bs_siti, bs_inda and bs_para binding sources with OleDb adapters. The three lists
' select a current row, the add, save, delete and cancel buttons each act on one level, and the
' combo and date handlers copy choices into the bound fields. All handlers share a few flags:
' inuller set to 1 mutes them during programmatic changes, mych marks unsaved edits, myliv holds
' the active level 1 to 3, and myind keeps the position to return to after a cancel. A new
' investigation or parameter is made in a fixed order: add, pick class or type, then save.
Imports System.Data.OleDb

Partial Public Class Con_L
    Inherits System.Windows.Forms.Form

    Friend WithEvents Bseldoc As System.Windows.Forms.Button
    Friend WithEvents TSB_anu1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_anu2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_anu3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents bquota_slm As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents bcoord_y As System.Windows.Forms.TextBox
    Friend WithEvents bcoord_x As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shows the measurement unit that u_mis("L") returns once a parameter type has been chosen.
    ''' </summary>
    Friend WithEvents umis As System.Windows.Forms.Label

    '-------------------------------------------------------------------------------
    Private Sub Con_L_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lookup combos are filled before the site list so the list handlers and bound fields
        ' can find their values.
        myPL = "L"
        Panel9.Visible = False
        Me.Height = 556
        OpenDB()
        CBclaInd.Enabled = True
        CBtipInd.Enabled = True
        caricaCBmodcoor()
        caricaCBclaInd()
        caricaCBvalore()
        caricaCBattmis()

        set_siti()

        set_tsb(0)

        carica_lista_siti(Pnrec)
        ' These are reset only after loading ends, so any change flag raised while combos and
        ' lists were filled is not taken as a user edit.
        mych = 0
        inuller = 0

    End Sub

    Private Sub Con_L_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        ' Lascia_pan runs only when there are pending edits and no programmatic change is in
        ' progress, and it runs before the connection is closed.
        If inuller = 0 And mych = 1 Then
            Lascia_pan()
        End If
        myobjconn.Close()
        mych = 0
        myliv = 0
        inuller = 1
    End Sub

    Private Sub LBsiti_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBsiti.SelectedIndexChanged
        If inuller = 0 Then
            ' Find returns the index of the row whose id_sln equals the selected list value. The
            ' position is then moved while inuller is 1, so bound combos and pickers that change
            ' with it do not set mych.
            myind = bs_siti.Find("id_sln", Trim(LBsiti.SelectedValue.ToString))
            myliv = 1
            inuller = 1
            bs_siti.Position = myind
            set_sitip_obj()
            ' set_tsb takes the level minus one, so sites, investigations and parameters map to 0,
            ' 1 and 2, as in the other two list handlers.
            set_tsb(myliv - 1)
            inuller = 0
        End If
    End Sub

    Private Sub LBinda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBinda.SelectedIndexChanged
        If inuller = 0 Then
            Dim mychk As String = Trim(LBinda.SelectedValue.ToString)
            myind = bs_inda.Find("id_indln", Trim(LBinda.SelectedValue.ToString))
            myliv = 2
            inuller = 1
            bs_inda.Position = myind
            set_indap_obj()
            set_tsb(1)
            inuller = 0
        End If
    End Sub

    Private Sub LBpara_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBpara.SelectedIndexChanged
        If inuller = 0 Then
            Dim mychk As String = Trim(LBpara.SelectedValue.ToString)
            myind = bs_para.Find("id_parln", Trim(LBpara.SelectedValue.ToString))
            myliv = 3
            inuller = 1
            bs_para.Position = myind
            set_parap_obj()
            set_tsb(2)
            inuller = 0
        End If
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub TSB_agg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_agg1.Click
        Dim myres As Boolean
        mycmd = "A"
        LBsiti.Enabled = True
        LBsiti.Focus()
        ' If the current level has unsaved edits, OK saves them first. Cancel skips the save and
        ' goes on to the new row.
        If myliv = 1 And mych = 1 Then
            myres = MessageBox.Show("Ci sono modifiche, Le salvi prima?", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK
            If myres = True Then TSB_save1_Click("", myarg)
        End If
        inuller = 1
        ' The position before AddNew is stored so TSB_anu1 can return to it after removing the new
        ' row.
        myind = bs_siti.Position
        myliv = 1
        ' AddNew makes the blank row current. carica_pkey_spu and set_sitip_obj then work on that
        ' row.
        bs_siti.AddNew()
        carica_pkey_spu()
        set_sitip_obj()
        set_tsbagg(0)
        TSS_p.Text = "Inserire i dati e poi salvare"
        inuller = 0
        mycmd = ""
    End Sub

    Private Sub TSB_agg2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_agg2.Click
        Dim myres As Boolean
        mycmd = "A"
        LBinda.Enabled = True
        LBinda.Focus()
        ' Same pattern as the site level, checked against level 2.
        If myliv = 2 And mych = 1 Then
            myres = MessageBox.Show("Ci sono modifiche, Le salvi prima?", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK
            If myres = True Then TSB_save2_Click("", myarg)
        End If
        inuller = 1
        myind = bs_inda.Position
        myliv = 2
        bs_inda.AddNew()
        carica_pkey_indpu()
        set_indap_obj()
        set_tsbagg(1)
        ' The new investigation has no id yet. Picking a class and then a type in
        ' CBtipInd_SelectedIndexChanged builds it and opens the fields.
        TSS_p.Text = "Selezionare la classe di indagine"
        inuller = 0
        mycmd = ""
    End Sub

    Private Sub TSB_agg3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_agg3.Click
        ' This stays at -1 unless the myuni branch below finds the earlier parameter type.
        Dim myrecpos As Integer = -1
        mycmd = "A"
        LBpara.Enabled = True
        LBpara.Focus()

        If myliv = 3 And mych = 1 Then
            Dim myres As Boolean = MessageBox.Show("Ci sono modifiche, Le salvi prima?", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK
            If myres = True Then TSB_save3_Click("", myarg)
        End If
        inuller = 1
        ' Kept in myind for TSB_anu3 to return here after cancelling.
        myind = bs_para.Position
        myliv = 3
        bs_para.AddNew()
        carica_pkey_parpu()

        set_parap_obj()

        set_tsbagg(2)

        ' se c'è lascio solo il tipo parametro scelto
        CBtipPar.Enabled = True
        ' If the placeholder entry exists it is selected with inuller at 0, so
        ' CBtipPar_SelectedIndexChanged runs, and then the combo is locked. It was cleared just
        ' before so that this selection counts as a change.
        Dim myindtip As Integer = CBtipPar.FindStringExact("-------")
        If myindtip > -1 Then
            CBtipPar.SelectedIndex = -1
            inuller = 0
            CBtipPar.SelectedIndex = myindtip
            CBtipPar.Enabled = False
            TSS_p.Text = "Inserire i dati e salvare"
        Else
            If myuni = 0 Then TSS_p.Text = "Selezionare il tipo parametro"
        End If

        mycmd = ""
        inuller = 0
        If myuni = 1 Then ' cioè faccio passare anche l'altro record
            ' Matching is done on id_par because tipo_par holds the id, not the description.
            ' DisplayMember is then set back so the user still sees descriptions.
            CBtipPar.DisplayMember = "id_par"
            myrecpos = CBtipPar.FindStringExact(Trim(tipo_par.Text))
            CBtipPar.DisplayMember = "descr_par"
            ' Cleared first, under inuller, so that the selection below is a change and its
            ' handler builds the parameter id and opens the fields.
            inuller = 1 : CBtipPar.SelectedIndex = -1 : inuller = 0
            CBtipPar.SelectedIndex = myrecpos
        End If

    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub TSB_del1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_del1.Click
        mycmd = "D"
        Dim myres As Boolean
        Dim myTextMsg = "Cancellare il sito " & id_spu.Text & " con indagini e parametri collegati?"
        TSS_p.Text = ""
        myres = MessageBox.Show(myTextMsg, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK
        If myres = True Then
            inuller = 1
            mych = 0
            ' The cascade runs bottom-up: each parameter row is removed and written to the
            ' database before its investigation, and each investigation before the site. Each
            ' RemoveCurrent lowers Count by one, so the loops end once the sources are empty.
            While bs_inda.Count > 0
                While bs_para.Count > 0
                    bs_para.RemoveCurrent()
                    ' A command builder is attached before each Update so the adapter has
                    ' generated commands to send the removal.
                    cmdB_para = New OleDbCommandBuilder(da_para)
                    da_para.Update(ds_para, "Parametri_lineari")
                    set_tsb(2)
                End While
                bs_inda.RemoveCurrent()
                cmdB_inda = New OleDbCommandBuilder(da_inda)
                da_inda.Update(ds_inda, "Indagini_lineari")
                set_tsb(1)
            End While
            ' The site row is removed only if one exists, so an empty site list does not throw
            ' here.
            If bs_siti.Count > 0 Then
                bs_siti.RemoveCurrent()
                cmdB_siti = New OleDbCommandBuilder(da_siti)
                da_siti.Update(ds_siti, "Sito_lineare")
            End If
            set_tsb(0)
            set_sitip_obj()
            carica_lista_siti(Pnrec)
            TSS_p.Text = "Sito ed eventuali indagini e parametri cancellati correttamente"
        End If
        inuller = 0
        mycmd = ""
    End Sub

    Private Sub TSB_del2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_del2.Click
        mycmd = "D"
        Dim myres As Boolean
        Dim myTextMsg = "Cancellare la indagine " & id_indpu.Text & " con parametri collegati?"
        TSS_p.Text = ""
        myres = MessageBox.Show(myTextMsg, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK
        If myres = True Then
            inuller = 1
            mych = 0
            ' Child parameters are removed and saved one at a time before their investigation.
            While bs_para.Count > 0
                bs_para.RemoveCurrent()
                cmdB_para = New OleDbCommandBuilder(da_para)
                da_para.Update(ds_para, "Parametri_lineari")
                set_tsb(2)
            End While
            ' The Count guard leaves the refresh steps below to run even when there is no
            ' investigation row.
            If bs_inda.Count > 0 Then
                bs_inda.RemoveCurrent()
                cmdB_inda = New OleDbCommandBuilder(da_inda)
                da_inda.Update(ds_inda, "Indagini_lineari")
            End If
            set_tsb(1)
            set_indap_obj()
            carica_lista_inda(Pnrec)
            TSS_p.Text = "Indagine ed eventuali parametri cancellati correttamente"
        End If
        inuller = 0
        mycmd = ""
    End Sub

    Private Sub TSB_del3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_del3.Click
        mycmd = "D"
        Dim myres As Boolean
        Dim myTextMsg = "Cancellare il parametro " & id_parpu.Text & "?"
        TSS_p.Text = ""
        myres = MessageBox.Show(myTextMsg, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign) = DialogResult.OK
        If myres = True Then
            inuller = 1
            mych = 0
            ' Only the current parameter row is removed. The status text is shown whether or not a
            ' row existed.
            If bs_para.Count > 0 Then
                bs_para.RemoveCurrent()
                cmdB_para = New OleDbCommandBuilder(da_para)
                da_para.Update(ds_para, "Parametri_lineari")
            End If
            set_tsb(2)
            set_parap_obj()
            carica_lista_para(Pnrec)
            TSS_p.Text = "Parametri ed eventuali curve cancellati correttamente"
        End If
        inuller = 0
        mycmd = ""
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub TSB_save1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_save1.Click
        mycmd = "S"
        ' Moving focus to the list makes the edited control lose focus, which pushes its bound
        ' value to the data source before EndEdit.
        LBsiti.Enabled = True
        LBsiti.Focus()
        If mycmd = "noS" Then Exit Sub

        If myliv = 1 And mych = 1 Then
            ' EndEdit commits the pending edit into the DataRow. Without it Update would not see
            ' the current row's changes.
            bs_siti.EndEdit()
            cmdB_siti = New OleDbCommandBuilder(da_siti)
            da_siti.Update(ds_siti, "Sito_lineare")
            set_sitip_obj()
            set_tsb(0)
            carica_lista_siti(Pnrec)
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
        If mycmd = "noS" Then Exit Sub

        ' Class and type are required because they form part of id_indpu.
        If CBclaInd.Text = "" Or CBtipInd.Text = "" Then
            MsgBox("Prima di salvare bisogna scegliere classe e tipo indagine")
        Else
            If myliv = 2 And mych = 1 Then
                bs_inda.EndEdit()
                cmdB_inda = New OleDbCommandBuilder(da_inda)
                da_inda.Update(ds_inda, "Indagini_lineari")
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
        End If
    End Sub

    Private Sub TSB_save3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_save3.Click
        mycmd = "S"
        LBpara.Enabled = True
        LBpara.Focus()
        If mycmd = "noS" Then Exit Sub

        If CBtipPar.Text = "" Then
            MsgBox("Prima di salvare bisogna scegliere il tipo parametro")
        ElseIf valore.Text = "" And mych = 1 Then
            If CBvalore.Visible = True Then
                CBvalore.Focus()
            Else
                valore.Focus()
            End If
        Else
            If myliv = 3 And mych = 1 Then
                bs_para.EndEdit()
                cmdB_para = New OleDbCommandBuilder(da_para)
                da_para.Update(ds_para, "Parametri_lineari")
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
        End If
    End Sub

    Private Sub TSB_anu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_anu1.Click
        mycmd = "An"
        mych = 0
        inuller = 1
        LBsiti.Enabled = True
        LBsiti.Focus()
        ' Removes the current row, which is the one AddNew created, and returns to the position
        ' stored in myind by the matching add handler.
        bs_siti.RemoveCurrent()
        bs_siti.Position = myind
        set_sitip_obj()
        set_tsb(0)
        inuller = 0
        TSS_p.Text = ""
        mycmd = ""
    End Sub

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
    '--------------------------------------------------------------------------------
    Private Sub CBmodcoor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBmodcoor.SelectedIndexChanged
        ' The empty-text check skips states with no selection, such as SelectedIndex -1 during a
        ' reset or a refill.
        If inuller = 0 And CBmodcoor.Text <> "" Then
            mod_identcoord.Text = CBmodcoor.SelectedValue.ToString
            mych = 1
        End If
    End Sub

    Private Sub CBclaInd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBclaInd.SelectedIndexChanged
        If inuller = 0 Then
            classe_ind.Text = CBclaInd.SelectedValue.ToString
            caricaCBtipInd()
            ' The dependent type and id are cleared under inuller so the reset is not taken as a
            ' user edit. A new class therefore always needs a new type.
            inuller = 1
            tipo_ind.Text = ""
            id_indpu.Text = ""
            inuller = 0
            TSS_p.Text = "Selezionare il tipo di indagine"
        End If
    End Sub

    Private Sub CBtipInd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBtipInd.SelectedIndexChanged
        If inuller = 0 Then
            ' A type cannot be accepted before a class, since the class decides which types
            ' caricaCBtipInd loaded.
            If CBclaInd.Text = "" Then
                MsgBox("Selezionare prima la classe di indagine")
                Exit Sub
            End If
            tipo_ind.Text = CBtipInd.SelectedValue.ToString
            inuller = 1
            caricaCBtipPar()
            CBclaInd.Enabled = False
            CBtipInd.Enabled = False
            ' The id is the site id, then the type, then the trimmed key. For example, site S12,
            ' type ABC and key " 7" give S12ABC7. Both combos are then locked, so the id cannot go
            ' out of step with them.
            id_indpu.Text = id_spu.Text & tipo_ind.Text & Trim(pkey_indpu.Text)
            TSB_save2.Enabled = True
            id_indpuex.Enabled = True
            arch_ex.Enabled = True
            note_ind.Enabled = True
            dp_inda.Enabled = True
            doc_pag.Enabled = True
            doc_ind.Enabled = True
            inuller = 0
            mych = 1
            TSS_p.Text = "Inserire i dati e poi salvare"
        End If
    End Sub

    Private Sub CBtipPar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBtipPar.SelectedIndexChanged
        If inuller = 0 Then
            If CBtipInd.Text = "" Then
                MsgBox("Selezionare prima il tipo di indagine")
                Exit Sub
            End If
            inuller = 1
            tipo_par.Text = CBtipPar.SelectedValue.ToString
            CBtipPar.Enabled = False
            ' Only the index is copied, so this relies on CBbounds listing its entries in the same
            ' order as CBtipPar.
            CBbounds.SelectedIndex = CBtipPar.SelectedIndex
            ' Types L and LID take their value from the CBvalore list, and every other type uses
            ' free text in valore. TSB_save3 checks which one is visible when it asks for a value.
            If tipo_par.Text = "L" Or tipo_par.Text = "LID" Then
                CBvalore.Visible = True
                valore.Visible = False
            Else
                CBvalore.Visible = False
                valore.Visible = True
            End If
            ' If Ppkey_indpu is empty the parameter id is left blank. Otherwise it joins the
            ' investigation id, the type and the trimmed key, so S12ABC7 with type L and key 3
            ' gives S12ABC7L3.
            If Ppkey_indpu.Text = "" Then
                id_parpu.Text = ""
            Else
                id_parpu.Text = id_indpu.Text & tipo_par.Text & Trim(pkey_parpu.Text)
            End If
            TSB_save3.Enabled = True
            pprof_top.Enabled = True
            pprof_bot.Enabled = True
            pspessore.Enabled = True
            pquota_slm_top.Enabled = True
            pquota_slm_bot.Enabled = True
            valore.Enabled = True
            attend_mis.Enabled = True
            note_par.Enabled = True
            dp_para.Enabled = True
            CBattmis.Enabled = True
            umis.Text = u_mis("L")
            mych = 1
            inuller = 0
            TSS_p.Text = "Inserire i dati e poi salvare"
        End If
    End Sub

    Private Sub CBvalore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBvalore.SelectedIndexChanged
        ' The chosen list entry's value goes into the bound valore field, which TSB_save3 checks
        ' before saving.
        If inuller = 0 And CBvalore.Text <> "" Then
            valore.Text = CBvalore.SelectedValue.ToString
            mych = 1
        End If
    End Sub

    Private Sub CBattmis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBattmis.SelectedIndexChanged
        If inuller = 0 And CBattmis.Text <> "" Then
            attend_mis.Text = CBattmis.SelectedValue.ToString
            mych = 1
        End If
    End Sub

    Private Sub dp_siti_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dp_siti.ValueChanged
        If inuller = 0 Then
            ' CStr formats the date using the current culture, so the stored text follows regional
            ' settings.
            data_sito.Text = CStr(dp_siti.Value)
            mych = 1
        End If
    End Sub

    Private Sub dp_inda_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dp_inda.ValueChanged
        If inuller = 0 Then
            data_ind.Text = CStr(dp_inda.Value)
            mych = 1
        End If
    End Sub

    Private Sub dp_para_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dp_para.ValueChanged
        If inuller = 0 Then
            data_par.Text = CStr(dp_para.Value)
            mych = 1
        End If
    End Sub

End Class
