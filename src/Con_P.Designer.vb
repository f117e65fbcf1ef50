<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Con_P
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_agg1 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_del1 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_save1 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_anu1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_agg2 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_del2 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_save2 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_anu2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_agg3 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_del3 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_save3 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_anu3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_agg4 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_del4 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_save4 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_anu4 = New System.Windows.Forms.ToolStripButton()
        Me.SS_p = New System.Windows.Forms.StatusStrip()
        Me.TSS_p = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LBsiti = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.pkey_spu = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.ubicazione_prov = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.ubicazione_com = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.id_spu = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.indirizzo = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.coord_x = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.coord_y = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mod_identcoord = New System.Windows.Forms.TextBox()
        Me.CBmodcoor = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.desc_modcoord = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.quota_slm = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.modo_quota = New System.Windows.Forms.TextBox()
        Me.CBmodquo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.data_sito = New System.Windows.Forms.TextBox()
        Me.dp_siti = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.note_sito = New System.Windows.Forms.TextBox()
        Me.LBinda = New System.Windows.Forms.ListBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Ipkey_spu = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pkey_indpu = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.classe_ind = New System.Windows.Forms.TextBox()
        Me.CBclaInd = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tipo_ind = New System.Windows.Forms.TextBox()
        Me.CBtipInd = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.id_indpu = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.id_indpuex = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.arch_ex = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.note_ind = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.prof_top = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.prof_bot = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.spessore = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.quota_slm_top = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.quota_slm_bot = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.data_ind = New System.Windows.Forms.TextBox()
        Me.dp_inda = New System.Windows.Forms.DateTimePicker()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.doc_pag = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.doc_ind = New System.Windows.Forms.TextBox()
        Me.Bseldoc = New System.Windows.Forms.Button()
        Me.LBpara = New System.Windows.Forms.ListBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Ppkey_indpu = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pkey_parpu = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tipo_par = New System.Windows.Forms.TextBox()
        Me.CBtipPar = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.id_parpu = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.pprof_top = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.pprof_bot = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.pspessore = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.pquota_slm_top = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.pquota_slm_bot = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.valore = New System.Windows.Forms.TextBox()
        Me.CBvalore = New System.Windows.Forms.ComboBox()
        Me.umis = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CBbounds = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.attend_mis = New System.Windows.Forms.TextBox()
        Me.CBattmis = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.tab_curve = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.note_par = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.data_par = New System.Windows.Forms.TextBox()
        Me.dp_para = New System.Windows.Forms.DateTimePicker()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.LBCurve = New System.Windows.Forms.ListBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.pkey_curve = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Cpkey_parpu = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cond_curve = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.varx = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.vary = New System.Windows.Forms.TextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.SS_p.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_agg1, Me.TSB_del1, Me.TSB_save1, Me.TSB_anu1, Me.ToolStripSeparator9, Me.TSB_agg2, Me.TSB_del2, Me.TSB_save2, Me.TSB_anu2, Me.ToolStripSeparator10, Me.TSB_agg3, Me.TSB_del3, Me.TSB_save3, Me.TSB_anu3, Me.ToolStripSeparator11, Me.TSB_agg4, Me.TSB_del4, Me.TSB_save4, Me.TSB_anu4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_agg1
        '
        Me.TSB_agg1.Name = "TSB_agg1"
        Me.TSB_agg1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_agg1.Text = "Nuovo sito"
        '
        'TSB_del1
        '
        Me.TSB_del1.Name = "TSB_del1"
        Me.TSB_del1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_del1.Text = "Cancella"
        '
        'TSB_save1
        '
        Me.TSB_save1.Name = "TSB_save1"
        Me.TSB_save1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_save1.Text = "Salva"
        '
        'TSB_anu1
        '
        Me.TSB_anu1.Name = "TSB_anu1"
        Me.TSB_anu1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_anu1.Text = "Annulla"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        '
        'TSB_agg2
        '
        Me.TSB_agg2.Name = "TSB_agg2"
        Me.TSB_agg2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_agg2.Text = "Nuovo indagine"
        '
        'TSB_del2
        '
        Me.TSB_del2.Name = "TSB_del2"
        Me.TSB_del2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_del2.Text = "Cancella"
        '
        'TSB_save2
        '
        Me.TSB_save2.Name = "TSB_save2"
        Me.TSB_save2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_save2.Text = "Salva"
        '
        'TSB_anu2
        '
        Me.TSB_anu2.Name = "TSB_anu2"
        Me.TSB_anu2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_anu2.Text = "Annulla"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        '
        'TSB_agg3
        '
        Me.TSB_agg3.Name = "TSB_agg3"
        Me.TSB_agg3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_agg3.Text = "Nuovo parametro"
        '
        'TSB_del3
        '
        Me.TSB_del3.Name = "TSB_del3"
        Me.TSB_del3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_del3.Text = "Cancella"
        '
        'TSB_save3
        '
        Me.TSB_save3.Name = "TSB_save3"
        Me.TSB_save3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_save3.Text = "Salva"
        '
        'TSB_anu3
        '
        Me.TSB_anu3.Name = "TSB_anu3"
        Me.TSB_anu3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_anu3.Text = "Annulla"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        '
        'TSB_agg4
        '
        Me.TSB_agg4.Name = "TSB_agg4"
        Me.TSB_agg4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_agg4.Text = "Nuovo curva"
        '
        'TSB_del4
        '
        Me.TSB_del4.Name = "TSB_del4"
        Me.TSB_del4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_del4.Text = "Cancella"
        '
        'TSB_save4
        '
        Me.TSB_save4.Name = "TSB_save4"
        Me.TSB_save4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_save4.Text = "Salva"
        '
        'TSB_anu4
        '
        Me.TSB_anu4.Name = "TSB_anu4"
        Me.TSB_anu4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_anu4.Text = "Annulla"
        '
        'SS_p
        '
        Me.SS_p.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSS_p})
        Me.SS_p.Name = "SS_p"
        Me.TSS_p.Name = "TSS_p"
        '
        'LBsiti
        '
        Me.LBsiti.Location = New System.Drawing.Point(5, 30)
        Me.LBsiti.Name = "LBsiti"
        Me.LBsiti.Size = New System.Drawing.Size(100, 440)
        Me.LBsiti.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(110, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(295, 337)
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(5, 11)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(95, 13)
        Me.Label60.Text = "Chiave sito"
        '
        'pkey_spu
        '
        Me.pkey_spu.Location = New System.Drawing.Point(100, 8)
        Me.pkey_spu.Name = "pkey_spu"
        Me.pkey_spu.Size = New System.Drawing.Size(60, 20)
        Me.pkey_spu.TabIndex = 1
        Me.pkey_spu.ReadOnly = True
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(5, 36)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(95, 13)
        Me.Label61.Text = "Provincia"
        '
        'ubicazione_prov
        '
        Me.ubicazione_prov.Location = New System.Drawing.Point(100, 33)
        Me.ubicazione_prov.Name = "ubicazione_prov"
        Me.ubicazione_prov.Size = New System.Drawing.Size(40, 20)
        Me.ubicazione_prov.TabIndex = 2
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(145, 33)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(140, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.ReadOnly = True
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(5, 61)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(95, 13)
        Me.Label62.Text = "Comune"
        '
        'ubicazione_com
        '
        Me.ubicazione_com.Location = New System.Drawing.Point(100, 58)
        Me.ubicazione_com.Name = "ubicazione_com"
        Me.ubicazione_com.Size = New System.Drawing.Size(40, 20)
        Me.ubicazione_com.TabIndex = 4
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(145, 58)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(140, 20)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.ReadOnly = True
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(5, 86)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(95, 13)
        Me.Label63.Text = "ID sito"
        '
        'id_spu
        '
        Me.id_spu.Location = New System.Drawing.Point(100, 83)
        Me.id_spu.Name = "id_spu"
        Me.id_spu.Size = New System.Drawing.Size(185, 20)
        Me.id_spu.TabIndex = 6
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(5, 111)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(95, 13)
        Me.Label64.Text = "Indirizzo"
        '
        'indirizzo
        '
        Me.indirizzo.Location = New System.Drawing.Point(100, 108)
        Me.indirizzo.Name = "indirizzo"
        Me.indirizzo.Size = New System.Drawing.Size(185, 20)
        Me.indirizzo.TabIndex = 7
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(5, 136)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(95, 13)
        Me.Label68.Text = "Coordinata X"
        '
        'coord_x
        '
        Me.coord_x.Location = New System.Drawing.Point(100, 133)
        Me.coord_x.Name = "coord_x"
        Me.coord_x.Size = New System.Drawing.Size(100, 20)
        Me.coord_x.TabIndex = 8
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(5, 161)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(95, 13)
        Me.Label69.Text = "Coordinata Y"
        '
        'coord_y
        '
        Me.coord_y.Location = New System.Drawing.Point(100, 158)
        Me.coord_y.Name = "coord_y"
        Me.coord_y.Size = New System.Drawing.Size(100, 20)
        Me.coord_y.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 186)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.Text = "Modo coordinate"
        '
        'mod_identcoord
        '
        Me.mod_identcoord.Location = New System.Drawing.Point(100, 183)
        Me.mod_identcoord.Name = "mod_identcoord"
        Me.mod_identcoord.Size = New System.Drawing.Size(40, 20)
        Me.mod_identcoord.TabIndex = 10
        '
        'CBmodcoor
        '
        Me.CBmodcoor.Location = New System.Drawing.Point(145, 183)
        Me.CBmodcoor.Name = "CBmodcoor"
        Me.CBmodcoor.Size = New System.Drawing.Size(140, 20)
        Me.CBmodcoor.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(5, 211)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.Text = "Descr. modo coord."
        '
        'desc_modcoord
        '
        Me.desc_modcoord.Location = New System.Drawing.Point(100, 208)
        Me.desc_modcoord.Name = "desc_modcoord"
        Me.desc_modcoord.Size = New System.Drawing.Size(185, 20)
        Me.desc_modcoord.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(5, 236)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.Text = "Quota slm"
        '
        'quota_slm
        '
        Me.quota_slm.Location = New System.Drawing.Point(100, 233)
        Me.quota_slm.Name = "quota_slm"
        Me.quota_slm.Size = New System.Drawing.Size(100, 20)
        Me.quota_slm.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 261)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 13)
        Me.Label4.Text = "Modo quota"
        '
        'modo_quota
        '
        Me.modo_quota.Location = New System.Drawing.Point(100, 258)
        Me.modo_quota.Name = "modo_quota"
        Me.modo_quota.Size = New System.Drawing.Size(40, 20)
        Me.modo_quota.TabIndex = 14
        '
        'CBmodquo
        '
        Me.CBmodquo.Location = New System.Drawing.Point(145, 258)
        Me.CBmodquo.Name = "CBmodquo"
        Me.CBmodquo.Size = New System.Drawing.Size(140, 20)
        Me.CBmodquo.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(5, 286)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.Text = "Data sito"
        '
        'data_sito
        '
        Me.data_sito.Location = New System.Drawing.Point(100, 283)
        Me.data_sito.Name = "data_sito"
        Me.data_sito.Size = New System.Drawing.Size(90, 20)
        Me.data_sito.TabIndex = 16
        '
        'dp_siti
        '
        Me.dp_siti.Location = New System.Drawing.Point(195, 283)
        Me.dp_siti.Name = "dp_siti"
        Me.dp_siti.Size = New System.Drawing.Size(90, 20)
        Me.dp_siti.TabIndex = 17
        Me.dp_siti.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 311)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.Text = "Note"
        '
        'note_sito
        '
        Me.note_sito.Location = New System.Drawing.Point(100, 308)
        Me.note_sito.Name = "note_sito"
        Me.note_sito.Size = New System.Drawing.Size(185, 20)
        Me.note_sito.TabIndex = 18
        '
        'LBinda
        '
        Me.LBinda.Location = New System.Drawing.Point(410, 30)
        Me.LBinda.Name = "LBinda"
        Me.LBinda.Size = New System.Drawing.Size(100, 440)
        Me.LBinda.TabIndex = 19
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(515, 30)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(295, 412)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(5, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.Text = "Chiave sito"
        '
        'Ipkey_spu
        '
        Me.Ipkey_spu.Location = New System.Drawing.Point(100, 8)
        Me.Ipkey_spu.Name = "Ipkey_spu"
        Me.Ipkey_spu.Size = New System.Drawing.Size(60, 20)
        Me.Ipkey_spu.TabIndex = 20
        Me.Ipkey_spu.ReadOnly = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(5, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 13)
        Me.Label8.Text = "Chiave indagine"
        '
        'pkey_indpu
        '
        Me.pkey_indpu.Location = New System.Drawing.Point(100, 33)
        Me.pkey_indpu.Name = "pkey_indpu"
        Me.pkey_indpu.Size = New System.Drawing.Size(60, 20)
        Me.pkey_indpu.TabIndex = 21
        Me.pkey_indpu.ReadOnly = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(5, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 13)
        Me.Label9.Text = "Classe indagine"
        '
        'classe_ind
        '
        Me.classe_ind.Location = New System.Drawing.Point(100, 58)
        Me.classe_ind.Name = "classe_ind"
        Me.classe_ind.Size = New System.Drawing.Size(40, 20)
        Me.classe_ind.TabIndex = 22
        Me.classe_ind.ReadOnly = True
        '
        'CBclaInd
        '
        Me.CBclaInd.Location = New System.Drawing.Point(145, 58)
        Me.CBclaInd.Name = "CBclaInd"
        Me.CBclaInd.Size = New System.Drawing.Size(140, 20)
        Me.CBclaInd.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(5, 86)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.Text = "Tipo indagine"
        '
        'tipo_ind
        '
        Me.tipo_ind.Location = New System.Drawing.Point(100, 83)
        Me.tipo_ind.Name = "tipo_ind"
        Me.tipo_ind.Size = New System.Drawing.Size(40, 20)
        Me.tipo_ind.TabIndex = 24
        Me.tipo_ind.ReadOnly = True
        '
        'CBtipInd
        '
        Me.CBtipInd.Location = New System.Drawing.Point(145, 83)
        Me.CBtipInd.Name = "CBtipInd"
        Me.CBtipInd.Size = New System.Drawing.Size(140, 20)
        Me.CBtipInd.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(5, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 13)
        Me.Label11.Text = "ID indagine"
        '
        'id_indpu
        '
        Me.id_indpu.Location = New System.Drawing.Point(100, 108)
        Me.id_indpu.Name = "id_indpu"
        Me.id_indpu.Size = New System.Drawing.Size(185, 20)
        Me.id_indpu.TabIndex = 26
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(5, 136)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 13)
        Me.Label12.Text = "ID indagine est."
        '
        'id_indpuex
        '
        Me.id_indpuex.Location = New System.Drawing.Point(100, 133)
        Me.id_indpuex.Name = "id_indpuex"
        Me.id_indpuex.Size = New System.Drawing.Size(185, 20)
        Me.id_indpuex.TabIndex = 27
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(5, 161)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 13)
        Me.Label13.Text = "Archivio est."
        '
        'arch_ex
        '
        Me.arch_ex.Location = New System.Drawing.Point(100, 158)
        Me.arch_ex.Name = "arch_ex"
        Me.arch_ex.Size = New System.Drawing.Size(185, 20)
        Me.arch_ex.TabIndex = 28
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(5, 186)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 13)
        Me.Label14.Text = "Note"
        '
        'note_ind
        '
        Me.note_ind.Location = New System.Drawing.Point(100, 183)
        Me.note_ind.Name = "note_ind"
        Me.note_ind.Size = New System.Drawing.Size(185, 20)
        Me.note_ind.TabIndex = 29
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(5, 211)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 13)
        Me.Label15.Text = "Profondita top"
        '
        'prof_top
        '
        Me.prof_top.Location = New System.Drawing.Point(100, 208)
        Me.prof_top.Name = "prof_top"
        Me.prof_top.Size = New System.Drawing.Size(100, 20)
        Me.prof_top.TabIndex = 30
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(5, 236)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 13)
        Me.Label16.Text = "Profondita bottom"
        '
        'prof_bot
        '
        Me.prof_bot.Location = New System.Drawing.Point(100, 233)
        Me.prof_bot.Name = "prof_bot"
        Me.prof_bot.Size = New System.Drawing.Size(100, 20)
        Me.prof_bot.TabIndex = 31
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(5, 261)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(95, 13)
        Me.Label17.Text = "Spessore"
        '
        'spessore
        '
        Me.spessore.Location = New System.Drawing.Point(100, 258)
        Me.spessore.Name = "spessore"
        Me.spessore.Size = New System.Drawing.Size(100, 20)
        Me.spessore.TabIndex = 32
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(5, 286)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(95, 13)
        Me.Label18.Text = "Quota slm top"
        '
        'quota_slm_top
        '
        Me.quota_slm_top.Location = New System.Drawing.Point(100, 283)
        Me.quota_slm_top.Name = "quota_slm_top"
        Me.quota_slm_top.Size = New System.Drawing.Size(100, 20)
        Me.quota_slm_top.TabIndex = 33
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(5, 311)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 13)
        Me.Label19.Text = "Quota slm bottom"
        '
        'quota_slm_bot
        '
        Me.quota_slm_bot.Location = New System.Drawing.Point(100, 308)
        Me.quota_slm_bot.Name = "quota_slm_bot"
        Me.quota_slm_bot.Size = New System.Drawing.Size(100, 20)
        Me.quota_slm_bot.TabIndex = 34
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(5, 336)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 13)
        Me.Label20.Text = "Data indagine"
        '
        'data_ind
        '
        Me.data_ind.Location = New System.Drawing.Point(100, 333)
        Me.data_ind.Name = "data_ind"
        Me.data_ind.Size = New System.Drawing.Size(90, 20)
        Me.data_ind.TabIndex = 35
        '
        'dp_inda
        '
        Me.dp_inda.Location = New System.Drawing.Point(195, 333)
        Me.dp_inda.Name = "dp_inda"
        Me.dp_inda.Size = New System.Drawing.Size(90, 20)
        Me.dp_inda.TabIndex = 36
        Me.dp_inda.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(5, 361)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(95, 13)
        Me.Label21.Text = "Pagine documento"
        '
        'doc_pag
        '
        Me.doc_pag.Location = New System.Drawing.Point(100, 358)
        Me.doc_pag.Name = "doc_pag"
        Me.doc_pag.Size = New System.Drawing.Size(185, 20)
        Me.doc_pag.TabIndex = 37
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(5, 386)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(95, 13)
        Me.Label22.Text = "Documento"
        '
        'doc_ind
        '
        Me.doc_ind.Location = New System.Drawing.Point(100, 383)
        Me.doc_ind.Name = "doc_ind"
        Me.doc_ind.Size = New System.Drawing.Size(150, 20)
        Me.doc_ind.TabIndex = 38
        '
        'Bseldoc
        '
        Me.Bseldoc.Location = New System.Drawing.Point(255, 383)
        Me.Bseldoc.Name = "Bseldoc"
        Me.Bseldoc.Size = New System.Drawing.Size(30, 20)
        Me.Bseldoc.TabIndex = 39
        Me.Bseldoc.Text = "..."
        '
        'LBpara
        '
        Me.LBpara.Location = New System.Drawing.Point(815, 30)
        Me.LBpara.Name = "LBpara"
        Me.LBpara.Size = New System.Drawing.Size(100, 440)
        Me.LBpara.TabIndex = 40
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(920, 30)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(295, 387)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(5, 11)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 13)
        Me.Label23.Text = "Chiave indagine"
        '
        'Ppkey_indpu
        '
        Me.Ppkey_indpu.Location = New System.Drawing.Point(100, 8)
        Me.Ppkey_indpu.Name = "Ppkey_indpu"
        Me.Ppkey_indpu.Size = New System.Drawing.Size(60, 20)
        Me.Ppkey_indpu.TabIndex = 41
        Me.Ppkey_indpu.ReadOnly = True
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(5, 36)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(95, 13)
        Me.Label24.Text = "Chiave parametro"
        '
        'pkey_parpu
        '
        Me.pkey_parpu.Location = New System.Drawing.Point(100, 33)
        Me.pkey_parpu.Name = "pkey_parpu"
        Me.pkey_parpu.Size = New System.Drawing.Size(60, 20)
        Me.pkey_parpu.TabIndex = 42
        Me.pkey_parpu.ReadOnly = True
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(5, 61)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(95, 13)
        Me.Label25.Text = "Tipo parametro"
        '
        'tipo_par
        '
        Me.tipo_par.Location = New System.Drawing.Point(100, 58)
        Me.tipo_par.Name = "tipo_par"
        Me.tipo_par.Size = New System.Drawing.Size(40, 20)
        Me.tipo_par.TabIndex = 43
        Me.tipo_par.ReadOnly = True
        '
        'CBtipPar
        '
        Me.CBtipPar.Location = New System.Drawing.Point(145, 58)
        Me.CBtipPar.Name = "CBtipPar"
        Me.CBtipPar.Size = New System.Drawing.Size(140, 20)
        Me.CBtipPar.TabIndex = 44
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(5, 86)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(95, 13)
        Me.Label26.Text = "ID parametro"
        '
        'id_parpu
        '
        Me.id_parpu.Location = New System.Drawing.Point(100, 83)
        Me.id_parpu.Name = "id_parpu"
        Me.id_parpu.Size = New System.Drawing.Size(185, 20)
        Me.id_parpu.TabIndex = 45
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(5, 111)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(95, 13)
        Me.Label27.Text = "Profondita top"
        '
        'pprof_top
        '
        Me.pprof_top.Location = New System.Drawing.Point(100, 108)
        Me.pprof_top.Name = "pprof_top"
        Me.pprof_top.Size = New System.Drawing.Size(100, 20)
        Me.pprof_top.TabIndex = 46
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(5, 136)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(95, 13)
        Me.Label28.Text = "Profondita bottom"
        '
        'pprof_bot
        '
        Me.pprof_bot.Location = New System.Drawing.Point(100, 133)
        Me.pprof_bot.Name = "pprof_bot"
        Me.pprof_bot.Size = New System.Drawing.Size(100, 20)
        Me.pprof_bot.TabIndex = 47
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(5, 161)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(95, 13)
        Me.Label29.Text = "Spessore"
        '
        'pspessore
        '
        Me.pspessore.Location = New System.Drawing.Point(100, 158)
        Me.pspessore.Name = "pspessore"
        Me.pspessore.Size = New System.Drawing.Size(100, 20)
        Me.pspessore.TabIndex = 48
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(5, 186)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(95, 13)
        Me.Label30.Text = "Quota slm top"
        '
        'pquota_slm_top
        '
        Me.pquota_slm_top.Location = New System.Drawing.Point(100, 183)
        Me.pquota_slm_top.Name = "pquota_slm_top"
        Me.pquota_slm_top.Size = New System.Drawing.Size(100, 20)
        Me.pquota_slm_top.TabIndex = 49
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(5, 211)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(95, 13)
        Me.Label31.Text = "Quota slm bottom"
        '
        'pquota_slm_bot
        '
        Me.pquota_slm_bot.Location = New System.Drawing.Point(100, 208)
        Me.pquota_slm_bot.Name = "pquota_slm_bot"
        Me.pquota_slm_bot.Size = New System.Drawing.Size(100, 20)
        Me.pquota_slm_bot.TabIndex = 50
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(5, 236)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(95, 13)
        Me.Label32.Text = "Valore"
        '
        'valore
        '
        Me.valore.Location = New System.Drawing.Point(100, 233)
        Me.valore.Name = "valore"
        Me.valore.Size = New System.Drawing.Size(100, 20)
        Me.valore.TabIndex = 51
        '
        'CBvalore
        '
        Me.CBvalore.Location = New System.Drawing.Point(100, 233)
        Me.CBvalore.Name = "CBvalore"
        Me.CBvalore.Size = New System.Drawing.Size(100, 20)
        Me.CBvalore.TabIndex = 52
        Me.CBvalore.Visible = False
        '
        'umis
        '
        Me.umis.Location = New System.Drawing.Point(205, 233)
        Me.umis.Name = "umis"
        Me.umis.Size = New System.Drawing.Size(80, 20)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(5, 261)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(95, 13)
        Me.Label33.Text = "Valore minimo"
        '
        'CBbounds
        '
        Me.CBbounds.Location = New System.Drawing.Point(100, 258)
        Me.CBbounds.Name = "CBbounds"
        Me.CBbounds.Size = New System.Drawing.Size(100, 20)
        Me.CBbounds.TabIndex = 53
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(5, 286)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(95, 13)
        Me.Label34.Text = "Attendibilita"
        '
        'attend_mis
        '
        Me.attend_mis.Location = New System.Drawing.Point(100, 283)
        Me.attend_mis.Name = "attend_mis"
        Me.attend_mis.Size = New System.Drawing.Size(40, 20)
        Me.attend_mis.TabIndex = 54
        Me.attend_mis.ReadOnly = True
        '
        'CBattmis
        '
        Me.CBattmis.Location = New System.Drawing.Point(145, 283)
        Me.CBattmis.Name = "CBattmis"
        Me.CBattmis.Size = New System.Drawing.Size(140, 20)
        Me.CBattmis.TabIndex = 55
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(5, 311)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(95, 13)
        Me.Label35.Text = "Tabella curve"
        '
        'tab_curve
        '
        Me.tab_curve.Location = New System.Drawing.Point(100, 308)
        Me.tab_curve.Name = "tab_curve"
        Me.tab_curve.Size = New System.Drawing.Size(185, 20)
        Me.tab_curve.TabIndex = 56
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(5, 336)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(95, 13)
        Me.Label36.Text = "Note"
        '
        'note_par
        '
        Me.note_par.Location = New System.Drawing.Point(100, 333)
        Me.note_par.Name = "note_par"
        Me.note_par.Size = New System.Drawing.Size(185, 20)
        Me.note_par.TabIndex = 57
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(5, 361)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(95, 13)
        Me.Label37.Text = "Data parametro"
        '
        'data_par
        '
        Me.data_par.Location = New System.Drawing.Point(100, 358)
        Me.data_par.Name = "data_par"
        Me.data_par.Size = New System.Drawing.Size(90, 20)
        Me.data_par.TabIndex = 58
        '
        'dp_para
        '
        Me.dp_para.Location = New System.Drawing.Point(195, 358)
        Me.dp_para.Name = "dp_para"
        Me.dp_para.Size = New System.Drawing.Size(90, 20)
        Me.dp_para.TabIndex = 59
        Me.dp_para.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Panel9
        '
        Me.Panel9.Location = New System.Drawing.Point(100, 55)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(185, 22)
        Me.Panel9.BackColor = System.Drawing.SystemColors.Info
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(3, 4)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(178, 13)
        Me.Label66.Text = "Parametro unico per questa indagine"
        '
        'LBCurve
        '
        Me.LBCurve.Location = New System.Drawing.Point(5, 520)
        Me.LBCurve.Name = "LBCurve"
        Me.LBCurve.Size = New System.Drawing.Size(100, 95)
        Me.LBCurve.TabIndex = 60
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Location = New System.Drawing.Point(110, 520)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(700, 62)
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(5, 11)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(95, 13)
        Me.Label38.Text = "Chiave curva"
        '
        'pkey_curve
        '
        Me.pkey_curve.Location = New System.Drawing.Point(100, 8)
        Me.pkey_curve.Name = "pkey_curve"
        Me.pkey_curve.Size = New System.Drawing.Size(60, 20)
        Me.pkey_curve.TabIndex = 61
        Me.pkey_curve.ReadOnly = True
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(165, 11)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(95, 13)
        Me.Label39.Text = "Chiave parametro"
        '
        'Cpkey_parpu
        '
        Me.Cpkey_parpu.Location = New System.Drawing.Point(265, 8)
        Me.Cpkey_parpu.Name = "Cpkey_parpu"
        Me.Cpkey_parpu.Size = New System.Drawing.Size(60, 20)
        Me.Cpkey_parpu.TabIndex = 62
        Me.Cpkey_parpu.ReadOnly = True
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(330, 11)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(70, 13)
        Me.Label40.Text = "Condizione"
        '
        'cond_curve
        '
        Me.cond_curve.Location = New System.Drawing.Point(405, 8)
        Me.cond_curve.Name = "cond_curve"
        Me.cond_curve.Size = New System.Drawing.Size(185, 20)
        Me.cond_curve.TabIndex = 63
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(5, 36)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(95, 13)
        Me.Label41.Text = "Variabile X"
        '
        'varx
        '
        Me.varx.Location = New System.Drawing.Point(100, 33)
        Me.varx.Name = "varx"
        Me.varx.Size = New System.Drawing.Size(100, 20)
        Me.varx.TabIndex = 64
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(205, 36)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(95, 13)
        Me.Label42.Text = "Variabile Y"
        '
        'vary
        '
        Me.vary.Location = New System.Drawing.Point(305, 33)
        Me.vary.Name = "vary"
        Me.vary.Size = New System.Drawing.Size(100, 20)
        Me.vary.TabIndex = 65
        Me.Panel1.Controls.Add(Me.Label60)
        Me.Panel1.Controls.Add(Me.pkey_spu)
        Me.Panel1.Controls.Add(Me.Label61)
        Me.Panel1.Controls.Add(Me.ubicazione_prov)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.Label62)
        Me.Panel1.Controls.Add(Me.ubicazione_com)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.Label63)
        Me.Panel1.Controls.Add(Me.id_spu)
        Me.Panel1.Controls.Add(Me.Label64)
        Me.Panel1.Controls.Add(Me.indirizzo)
        Me.Panel1.Controls.Add(Me.Label68)
        Me.Panel1.Controls.Add(Me.coord_x)
        Me.Panel1.Controls.Add(Me.Label69)
        Me.Panel1.Controls.Add(Me.coord_y)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.mod_identcoord)
        Me.Panel1.Controls.Add(Me.CBmodcoor)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.desc_modcoord)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.quota_slm)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.modo_quota)
        Me.Panel1.Controls.Add(Me.CBmodquo)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.data_sito)
        Me.Panel1.Controls.Add(Me.dp_siti)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.note_sito)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Ipkey_spu)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.pkey_indpu)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.classe_ind)
        Me.Panel3.Controls.Add(Me.CBclaInd)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.tipo_ind)
        Me.Panel3.Controls.Add(Me.CBtipInd)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.id_indpu)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.id_indpuex)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.arch_ex)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.note_ind)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.prof_top)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.prof_bot)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.spessore)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.quota_slm_top)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.quota_slm_bot)
        Me.Panel3.Controls.Add(Me.Label20)
        Me.Panel3.Controls.Add(Me.data_ind)
        Me.Panel3.Controls.Add(Me.dp_inda)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.doc_pag)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.doc_ind)
        Me.Panel3.Controls.Add(Me.Bseldoc)
        Me.Panel4.Controls.Add(Me.Label23)
        Me.Panel4.Controls.Add(Me.Ppkey_indpu)
        Me.Panel4.Controls.Add(Me.Label24)
        Me.Panel4.Controls.Add(Me.pkey_parpu)
        Me.Panel4.Controls.Add(Me.Label25)
        Me.Panel4.Controls.Add(Me.tipo_par)
        Me.Panel4.Controls.Add(Me.CBtipPar)
        Me.Panel4.Controls.Add(Me.Label26)
        Me.Panel4.Controls.Add(Me.id_parpu)
        Me.Panel4.Controls.Add(Me.Label27)
        Me.Panel4.Controls.Add(Me.pprof_top)
        Me.Panel4.Controls.Add(Me.Label28)
        Me.Panel4.Controls.Add(Me.pprof_bot)
        Me.Panel4.Controls.Add(Me.Label29)
        Me.Panel4.Controls.Add(Me.pspessore)
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Controls.Add(Me.pquota_slm_top)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.pquota_slm_bot)
        Me.Panel4.Controls.Add(Me.Label32)
        Me.Panel4.Controls.Add(Me.valore)
        Me.Panel4.Controls.Add(Me.CBvalore)
        Me.Panel4.Controls.Add(Me.umis)
        Me.Panel4.Controls.Add(Me.Label33)
        Me.Panel4.Controls.Add(Me.CBbounds)
        Me.Panel4.Controls.Add(Me.Label34)
        Me.Panel4.Controls.Add(Me.attend_mis)
        Me.Panel4.Controls.Add(Me.CBattmis)
        Me.Panel4.Controls.Add(Me.Label35)
        Me.Panel4.Controls.Add(Me.tab_curve)
        Me.Panel4.Controls.Add(Me.Label36)
        Me.Panel4.Controls.Add(Me.note_par)
        Me.Panel4.Controls.Add(Me.Label37)
        Me.Panel4.Controls.Add(Me.data_par)
        Me.Panel4.Controls.Add(Me.dp_para)
        Me.Panel4.Controls.Add(Me.Panel9)
        Me.Panel9.Controls.Add(Me.Label66)
        Me.Panel6.Controls.Add(Me.Label38)
        Me.Panel6.Controls.Add(Me.pkey_curve)
        Me.Panel6.Controls.Add(Me.Label39)
        Me.Panel6.Controls.Add(Me.Cpkey_parpu)
        Me.Panel6.Controls.Add(Me.Label40)
        Me.Panel6.Controls.Add(Me.cond_curve)
        Me.Panel6.Controls.Add(Me.Label41)
        Me.Panel6.Controls.Add(Me.varx)
        Me.Panel6.Controls.Add(Me.Label42)
        Me.Panel6.Controls.Add(Me.vary)
        '
        'Con_P
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1222, 650)
        Me.Name = "Con_P"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Siti puntuali"
        Me.Controls.Add(Me.LBsiti)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LBinda)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.LBpara)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.LBCurve)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.SS_p)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SS_p.ResumeLayout(False)
        Me.SS_p.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_agg1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_agg2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_agg3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_agg4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents LBsiti As System.Windows.Forms.ListBox
    Friend WithEvents pkey_spu As System.Windows.Forms.TextBox
    Friend WithEvents ubicazione_prov As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ubicazione_com As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents id_spu As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mod_identcoord As System.Windows.Forms.TextBox
    Friend WithEvents CBmodcoor As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents modo_quota As System.Windows.Forms.TextBox
    Friend WithEvents CBmodquo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dp_siti As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LBinda As System.Windows.Forms.ListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Ipkey_spu As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pkey_indpu As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents classe_ind As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tipo_ind As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents id_indpu As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents dp_inda As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents LBpara As System.Windows.Forms.ListBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents attend_mis As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents dp_para As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBCurve As System.Windows.Forms.ListBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
End Class
