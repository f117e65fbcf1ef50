' Browses and adds records across the LBsiti, LBinda, LBpara and LBCurve lists, each backed by its
' own binding source, with myliv holding the current level from 1 to 4. Selecting an item moves
' its binding source to the matching key, loads the edit fields and sets the toolbar. Each add
' button offers to save pending changes (mych = 1) at its level, then appends a row and generates
' its key. The shared inuller flag is set to 1 around programmatic changes so the selection
' handlers ignore the events those changes trigger. Load opens the connection that closing the
' form shuts.
Partial Public Class Con_P
    Inherits System.Windows.Forms.Form

    Friend WithEvents pquota_slm_top As TextBox
    Friend WithEvents pspessore As TextBox
    Friend WithEvents pprof_bot As TextBox
    Friend WithEvents pprof_top As TextBox
    Friend WithEvents id_parpu As TextBox
    Friend WithEvents tipo_par As TextBox
    Friend WithEvents pkey_parpu As TextBox
    Friend WithEvents Ppkey_indpu As TextBox
    Friend WithEvents vary As TextBox
    Friend WithEvents varx As TextBox
    Friend WithEvents cond_curve As TextBox
    Friend WithEvents pkey_curve As TextBox
    Friend WithEvents Label60 As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents Label64 As Label
    Friend WithEvents Label63 As Label
    Friend WithEvents Label62 As Label
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents TSB_save2 As ToolStripButton
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents TSB_save3 As ToolStripButton
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents TSB_save4 As ToolStripButton
    Friend WithEvents Cpkey_parpu As TextBox
    Friend WithEvents data_sito As TextBox
    Friend WithEvents data_ind As TextBox
    Friend WithEvents data_par As TextBox
    Friend WithEvents CBtipInd As ComboBox
    Friend WithEvents CBclaInd As ComboBox
    Friend WithEvents CBtipPar As ComboBox
    Friend WithEvents CBvalore As ComboBox
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Label66 As Label
    Friend WithEvents CBattmis As ComboBox
    Friend WithEvents SS_p As StatusStrip
    Friend WithEvents TSS_p As ToolStripStatusLabel
    Friend WithEvents Label69 As Label
    Friend WithEvents Label68 As Label
    Friend WithEvents CBbounds As ComboBox
    Friend WithEvents Bseldoc As Button
    Friend WithEvents TSB_anu1 As ToolStripButton
    Friend WithEvents TSB_anu2 As ToolStripButton
    Friend WithEvents TSB_anu3 As ToolStripButton
    Friend WithEvents TSB_anu4 As ToolStripButton
    Friend WithEvents umis As Label

    ''' <summary>
    ''' OpenDB runs before the combo and list loaders. mych and inuller are cleared only after all
    ''' of them, so the form starts with no pending change and with the selection handlers active.
    ''' </summary>
    Private Sub Con_P_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        myPL = "P"
        Panel9.Visible = False
        Me.Height = 545
        OpenDB()

        CBclaInd.Enabled = True
        CBtipInd.Enabled = True

        caricaCBmodcoor()
        caricaCBmodquo()
        caricaCBclaInd()
        caricaCBvalore()
        caricaCBattmis()

        set_siti()
        set_tsb(0)

        carica_lista_siti(Pnrec)

        mych = 0
        inuller = 0
    End Sub

    ''' <summary>
    ''' Lascia_pan is offered only when a change is pending and no programmatic update is running.
    ''' inuller is left at 1 afterwards, so every selection handler that checks it ignores list
    ''' events raised while the form closes.
    ''' </summary>
    Private Sub Con_p_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        If inuller = 0 And mych = 1 Then
            Lascia_pan()
        End If
        myobjconn.Close()
        mych = 0
        myliv = 0
        inuller = 1
    End Sub

    Private Sub Con_p_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Find returns the bs_siti index of the row whose id_spu equals the trimmed selected value.
    ''' inuller stays 1 while the position moves and set_sitip_obj refreshes the fields, so changes
    ''' these make to other lists do not re-enter their handlers.
    ''' </summary>
    Private Sub LBsiti_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBsiti.SelectedIndexChanged
        If inuller = 0 Then
            myind = bs_siti.Find("id_spu", Trim(LBsiti.SelectedValue.ToString))
            myliv = 1
            inuller = 1
            bs_siti.Position = myind
            set_sitip_obj()

            ' set_tsb takes a zero-based index, so level 1 maps to 0, just as the other list
            ' handlers pass 1, 2 and 3 for levels 2 to 4.
            set_tsb(myliv - 1)

            inuller = 0
        End If
    End Sub


    ''' <summary>
    ''' mycmd holds "A" only while the add runs. Saving is offered only if level 1 is current and
    ''' has changes. Cancel skips the save, but the add still proceeds.
    ''' </summary>
    Private Sub TSB_agg1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_agg1.Click

        mycmd = "A"
        LBsiti.Enabled = True
        LBsiti.Focus()

        If myliv = 1 And mych = 1 Then
            If MessageBox.Show("Ci sono modifiche, Le salvi prima?", _
               "", MessageBoxButtons.OKCancel, _
               MessageBoxIcon.Exclamation, _
               MessageBoxDefaultButton.Button1, _
               MessageBoxOptions.RightAlign) = Windows.Forms.DialogResult.OK Then

                TSB_save1_Click("", myarg)
            End If
        End If

        inuller = 1
        'rileggo l'indice di uscita
        myind = bs_siti.Position
        myliv = 1

        ' AddNew appends a row and moves bs_siti to it, which is why the old position had to be
        ' read first. carica_pkey_spu then gives the row its key, and set_sitip_obj shows it.
        bs_siti.AddNew()
        carica_pkey_spu()
        set_sitip_obj()

        set_tsbagg(0)
        TSS_p.Text = "Inserire i dati e poi salvare"
        inuller = 0
        mycmd = ""

    End Sub


    ''' <summary>
    ''' Follows the same pattern as the LBsiti handler, at level 2. It locates the row by id_indpu
    ''' in bs_inda and loads it through set_indap_obj.
    ''' </summary>
    Private Sub LBinda_SelectedindexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBinda.SelectedIndexChanged
        If inuller = 0 Then
            Dim mykey As String
            mykey = Trim(LBinda.SelectedValue.ToString)
            myind = bs_inda.Find("id_indpu", Trim(LBinda.SelectedValue.ToString))
            myliv = 2
            inuller = 1
            bs_inda.Position = myind
            set_indap_obj()
            set_tsb(1)

            inuller = 0
        End If
    End Sub

    ''' <summary>
    ''' Level 3 counterpart, keyed on id_parpu in bs_para and loaded by set_parap_obj.
    ''' </summary>
    Private Sub LBpara_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBpara.SelectedIndexChanged
        If inuller = 0 Then
            Dim mykey As String
            mykey = Trim(LBpara.SelectedValue.ToString)
            myind = bs_para.Find("id_parpu", Trim(LBpara.SelectedValue.ToString))
            myliv = 3
            inuller = 1
            bs_para.Position = myind
            set_parap_obj()
            set_tsb(2)

            inuller = 0
        End If
    End Sub

    ''' <summary>
    ''' At level 4 only the bs_curv position and the toolbar change. Unlike the other three list
    ''' handlers, no fields are reloaded.
    ''' </summary>
    Private Sub LBCurve_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBCurve.SelectedIndexChanged
        If inuller = 0 Then
            Dim mykey As String
            mykey = Trim(LBCurve.SelectedValue.ToString)
            myind = bs_curv.Find("pkey_curve", Trim(LBCurve.SelectedValue.ToString))
            myliv = 4
            inuller = 1
            bs_curv.Position = myind
            set_tsb(3)

            inuller = 0
        End If
    End Sub

    ''' <summary>
    ''' Adds at level 2 exactly as TSB_agg1 does at level 1. It offers TSB_save2 first and asks for
    ''' the class once the new row is shown.
    ''' </summary>
    Private Sub TSB_agg2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_agg2.Click
        mycmd = "A"
        LBinda.Enabled = True
        LBinda.Focus()

        If myliv = 2 And mych = 1 Then
            If MessageBox.Show("Ci sono modifiche, Le salvi prima?", _
               "", MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Exclamation, _
                MessageBoxDefaultButton.Button1, _
                MessageBoxOptions.RightAlign) = Windows.Forms.DialogResult.OK Then

                TSB_save2_Click("", myarg)
            End If
        End If

        inuller = 1
        myind = bs_inda.Position
        myliv = 2

        bs_inda.AddNew()
        carica_pkey_indpu()
        set_indap_obj()

        set_tsbagg(1)
        TSS_p.Text = "Selezionare la classe di indagine"
        inuller = 0
        mycmd = ""

    End Sub

    ''' <summary>
    ''' Adds at level 3 like the other add buttons. When myuni is 1, it also preselects the
    ''' parameter type matching the code in tipo_par.
    ''' </summary>
    Private Sub TSB_agg3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSB_agg3.Click

        Dim indCB As Integer = -1
        mycmd = "A"
        LBpara.Enabled = True
        LBpara.Focus()

        If myliv = 3 And mych = 1 Then
            If MessageBox.Show("Ci sono modifiche, Le salvi prima?", _
               "", MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Exclamation, _
                MessageBoxDefaultButton.Button1, _
                MessageBoxOptions.RightAlign) = Windows.Forms.DialogResult.OK Then

                TSB_save3_Click("", myarg)
            End If
        End If

        inuller = 1
        myind = bs_para.Position
        myliv = 3

        bs_para.AddNew()
        carica_pkey_parpu()
        set_parap_obj()

        set_tsbagg(2)
        ' With myuni = 1 the type is selected below, so the prompt appears only when the user must
        ' choose it.
        If myuni = 0 Then
            TSS_p.Text = "Selezionare il tipo parametro"
        End If

        inuller = 0
        mycmd = ""
        If myuni = 1 Then
            ''Devo trovare il nome corrispondente ad un codice per inizialiazzarlo
            CBtipPar.DisplayMember = "id_par"
            ' DisplayMember is switched to id_par so that FindStringExact matches the code rather
            ' than the description. It is restored before any selection is made, and indCB stays
            ' -1 when no item matches.
            indCB = CBtipPar.FindStringExact((Trim(tipo_par.Text)))

            CBtipPar.DisplayMember = "descr_par"
            ' Cleared first, under inuller, so that the selection below is a change and its
            ' handler builds the parameter id and opens the fields.
            inuller = 1 : CBtipPar.SelectedIndex = -1 : inuller = 0
            ' If the match is the third item, indCB is 2 and the move from -1 to 2 raises
            ' SelectedIndexChanged. With no match, both assignments are -1 and nothing is
            ' selected.
            CBtipPar.SelectedIndex = indCB

        End If

    End Sub

End Class
