''' <summary>
''' Holds the shared database state and the loading routines for two sets of controls: Con_P for
''' point sites and Con_L for linear sites, chosen by myPL. Data goes down through site,
''' investigation, parameter and curve levels. Each set_* routine fills a DataSet through an adapter
''' built from myconn and rebinds that level's text boxes through a new BindingSource. A *_obj
''' routine then maps the bound codes onto combo boxes and date pickers. Each level's query is keyed
''' by the parent level's key box, so set_siti, set_inda, set_para and set_curve depend on running
''' in that order. Single-value lookups share myobjconn and myobjreader through seleDB.
''' </summary>
Module ModuleDB
    'Variabili del db
    Public mypath As String
    ''' <summary>
    ''' Connection string used by OpenDB and by every data adapter here. Adapters built from the
    ''' string open and close their own connection during Fill, separately from myobjconn.
    ''' </summary>
    Public myconn As String
    ''' <summary>
    ''' Shared connection used only through seleDB. OpenDB creates it, seleDB opens it when needed,
    ''' and carica_pkey_*, UnicoTipoPar and similar routines close it after reading.
    ''' </summary>
    Public myobjconn As OleDb.OleDbConnection
    ''' <summary>
    ''' The one current reader. Each seleDB call replaces it, so a caller has to finish reading
    ''' before any routine it calls runs another query. In set_parap_obj, UnicoTipoPar has finished
    ''' reading before u_mis runs.
    ''' </summary>
    Public myobjreader As OleDb.OleDbDataReader
    ''' <summary>
    ''' One command object reused by every seleDB call. Its Connection and CommandText are
    ''' overwritten each time, so it never holds more than the latest query.
    ''' </summary>
    Public mycmd1 As New OleDb.OleDbCommand
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Variabili del System_DB
    Public mypath1 As String
    Public myconn1 As String
    Public myobjconn1 As OleDb.OleDbConnection
    Public myobjreader1 As OleDb.OleDbDataReader
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public ds_gen As DataSet
    ''' <summary>
    ''' Scratch DataSet and adapter shared by the combo loaders and carica_lista_curve. Each call
    ''' replaces them. Controls already bound keep their own reference to the DataTable they were
    ''' given, so replacing ds_gen later does not change them.
    ''' </summary>
    Public da_gen As OleDb.OleDbDataAdapter
    Public bs_gen As BindingSource
    Public cmdB_gen As System.Data.OleDb.OleDbCommandBuilder
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Definisce le variabili del database Config - Tabella sito_puntuale-sito_lineare
    Public ds_siti As DataSet
    ''' <summary>
    ''' Adapter for the current site table, rebuilt by set_siti from myconn with a SELECT of the
    ''' whole table.
    ''' </summary>
    Public da_siti As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Site text boxes bind through this. Its current row puts the site key into the pkey_spu box,
    ''' which set_inda and carica_lista_inda then read.
    ''' </summary>
    Public bs_siti As BindingSource
    Public cmdB_siti As System.Data.OleDb.OleDbCommandBuilder
    'Definisce le variabili del database Config - Tabella indagini_puntuali
    Public ds_inda As DataSet
    ''' <summary>
    ''' Adapter for the investigations of the current site, rebuilt by set_inda.
    ''' </summary>
    Public da_inda As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Investigation text boxes bind through this. Its current row supplies the pkey_indpu key that
    ''' set_para reads.
    ''' </summary>
    Public bs_inda As BindingSource
    Public cmdB_inda As System.Data.OleDb.OleDbCommandBuilder
    'Definisce le variabili del database Config - Tabella parametri_puntuali
    Public ds_para As DataSet
    ''' <summary>
    ''' Adapter for the parameters of the current investigation, rebuilt by set_para.
    ''' </summary>
    Public da_para As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Parameter text boxes bind through this. Its current row supplies the pkey_parpu key that
    ''' set_curve reads.
    ''' </summary>
    Public bs_para As BindingSource
    Public cmdB_para As System.Data.OleDb.OleDbCommandBuilder
    'Definisce le variabili del database Config - Tabella Curve
    Public ds_curv As DataSet
    ''' <summary>
    ''' Adapter for the curves of the current parameter, rebuilt by set_curve for the point side
    ''' only.
    ''' </summary>
    Public da_curv As OleDb.OleDbDataAdapter
    Public bs_curv As BindingSource
    Public cmdB_curv As System.Data.OleDb.OleDbCommandBuilder
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Variabili di controllo e similari
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public inuller As Integer = 0
    ''' <summary>
    ''' "P" selects the point tables and Con_P; "L" selects the linear tables and Con_L. Most
    ''' routines test each value in its own If. For any other value their queries stay empty and no
    ''' control is touched. set_inda, set_para and UnicoTipoPar are the exceptions: they treat
    ''' anything but "P" as linear.
    ''' </summary>
    Public myPL As String
    ''' <summary>
    ''' Last id_par read by UnicoTipoPar. It is the only allowed parameter type exactly when nreca
    ''' is 1.
    ''' </summary>
    Public mypar As String
    ''' <summary>
    ''' Number of distinct id_par rows found by UnicoTipoPar for the current class and type.
    ''' </summary>
    Public nreca As Integer
    ''' <summary>
    ''' set_parap_obj resets this to 0, then sets it to 1 when it fills tipo_par automatically from
    ''' mypar.
    ''' </summary>
    Public myuni As Integer
    ''' <summary>
    ''' Record count handed to the carica_lista_* routines, which take it ByVal.
    ''' </summary>
    Public Pnrec As Integer
    ''' <summary>
    ''' Next site key, set by carica_pkey_spu and controlla_maxid.
    ''' </summary>
    Public myid As Integer
    ''' <summary>
    ''' The comune surveyed, set on the main form: province and comune codes, and their names.
    ''' </summary>
    Public mypro, mycom, mytpro, mytcom As String
    ''' <summary>
    ''' sepsys is the current culture's decimal separator; sepc is the other one, which toval
    ''' turns into sepsys.
    ''' </summary>
    Public sepc, sepsys As String
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Funzioni
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub OpenDB()
        ' Only builds the connection; seleDB opens it on first use. This must run before any
        ' seleDB call. Otherwise myobjconn is Nothing, reading its State throws inside seleDB's
        ' Try, and seleDB returns False.
        myobjconn = New OleDb.OleDbConnection(myconn)
    End Sub
    ''' <summary>
    ''' Runs a query on myobjconn, opening it when closed, and leaves the reader in myobjreader.
    ''' The previous reader is closed first. False when the query fails.
    ''' </summary>
    Public Function seleDB(ByVal mysql As String) As Boolean
        Try
            ' An OleDb connection allows only one open reader at a time. A reader left open from
            ' the previous query would make ExecuteReader below fail.
            If myobjreader IsNot Nothing AndAlso Not myobjreader.IsClosed Then myobjreader.Close()
            ' Opened on demand because several routines close the connection after reading. The
            ' next query reopens it here.
            If myobjconn.State <> ConnectionState.Open Then myobjconn.Open()
            mycmd1.Connection = myobjconn
            mycmd1.CommandText = mysql
            myobjreader = mycmd1.ExecuteReader()
            Return True
        Catch ex As Exception
            ' Any failure ends here, whether the connection is missing or the SQL is rejected.
            ' myobjreader then still holds the previous, closed reader, so callers read only after
            ' a True result.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the whole site table for the current kind into ds_siti and rebinds the site text boxes
    ''' through a new bs_siti. It then moves to the first row and calls set_sitip_obj to bring the
    ''' combos and date picker in line with it.
    ''' </summary>
    Public Sub set_siti()
        Dim mysql As String = ""
        inuller = 1
        If myPL = "P" Then
            mysql = "Select * from Sito_Puntuale"
        End If
        If myPL = "L" Then
            mysql = "Select * from Sito_Lineare"
        End If
        If myPL = "P" Then
            ds_siti = New DataSet("Sito_puntuale")
        End If
        If myPL = "L" Then
            ds_siti = New DataSet("Sito_lineare")
        End If
        'Crea il dataset
        da_siti = New OleDb.OleDbDataAdapter(mysql, myconn)
        If myPL = "P" Then
            ' The table name given to Fill must match the DataMember set below character for
            ' character. Otherwise the BindingSource cannot find the list. The SQL table name may
            ' differ in case because the query does not depend on it.
            da_siti.Fill(ds_siti, "Sito_puntuale")
        End If
        If myPL = "L" Then
            da_siti.Fill(ds_siti, "Sito_lineare")
        End If
        ' A new BindingSource is made on every call, so the controls must be rebound below. Their
        ' old bindings still point at the previous bs_siti and its DataSet.
        bs_siti = New BindingSource
        bs_siti.DataSource = ds_siti
        '
        If myPL = "P" Then
            bs_siti.DataMember = "Sito_puntuale"
        End If
        If myPL = "L" Then
            bs_siti.DataMember = "Sito_lineare"
        End If

        If myPL = "P" Then
            ' Clear comes before Add because a control may hold only one binding per property.
            ' Adding a second "text" binding without clearing throws ArgumentException.
            Con_P.pkey_spu.DataBindings.Clear()
            Con_P.ubicazione_prov.DataBindings.Clear()
            Con_P.ubicazione_com.DataBindings.Clear()
            Con_P.id_spu.DataBindings.Clear()
            Con_P.indirizzo.DataBindings.Clear()
            Con_P.coord_x.DataBindings.Clear()
            Con_P.coord_y.DataBindings.Clear()
            Con_P.mod_identcoord.DataBindings.Clear()
            Con_P.desc_modcoord.DataBindings.Clear()
            Con_P.quota_slm.DataBindings.Clear()
            Con_P.modo_quota.DataBindings.Clear()
            Con_P.data_sito.DataBindings.Clear()
            Con_P.note_sito.DataBindings.Clear()
            'TextBox
            Con_P.pkey_spu.DataBindings.Add("text", bs_siti, "pkey_spu")
            Con_P.ubicazione_prov.DataBindings.Add("text", bs_siti, "ubicazione_prov")
            Con_P.ubicazione_com.DataBindings.Add("text", bs_siti, "ubicazione_com")
            Con_P.id_spu.DataBindings.Add("text", bs_siti, "id_spu")
            Con_P.indirizzo.DataBindings.Add("text", bs_siti, "indirizzo")
            Con_P.coord_x.DataBindings.Add("text", bs_siti, "coord_x")
            Con_P.coord_y.DataBindings.Add("text", bs_siti, "coord_y")
            Con_P.mod_identcoord.DataBindings.Add("text", bs_siti, "mod_identcoord")
            Con_P.desc_modcoord.DataBindings.Add("text", bs_siti, "desc_modcoord")
            Con_P.quota_slm.DataBindings.Add("text", bs_siti, "quota_slm")
            Con_P.modo_quota.DataBindings.Add("text", bs_siti, "modo_quota")
            Con_P.data_sito.DataBindings.Add("text", bs_siti, "data_sito")
            Con_P.note_sito.DataBindings.Add("text", bs_siti, "note_sito")
        Else
            If myPL = "L" Then
                ' The linear form reuses the point form's control names, but the columns differ.
                ' pkey_sln and id_sln feed the key and id boxes. acoord_x, acoord_y and aquota
                ' feed the plain boxes; bcoord_x, bcoord_y and bquota feed the b-prefixed ones.
                Con_L.pkey_spu.DataBindings.Clear()
                Con_L.ubicazione_prov.DataBindings.Clear()
                Con_L.ubicazione_com.DataBindings.Clear()
                Con_L.id_spu.DataBindings.Clear()
                Con_L.coord_x.DataBindings.Clear()
                Con_L.coord_y.DataBindings.Clear()
                Con_L.bcoord_x.DataBindings.Clear()
                Con_L.bcoord_y.DataBindings.Clear()
                Con_L.mod_identcoord.DataBindings.Clear()
                Con_L.desc_modcoord.DataBindings.Clear()
                Con_L.quota_slm.DataBindings.Clear()
                Con_L.bquota_slm.DataBindings.Clear()
                Con_L.data_sito.DataBindings.Clear()
                Con_L.note_sito.DataBindings.Clear()
                'TextBox
                Con_L.pkey_spu.DataBindings.Add("text", bs_siti, "pkey_sln")
                Con_L.ubicazione_prov.DataBindings.Add("text", bs_siti, "ubicazione_prov")
                Con_L.ubicazione_com.DataBindings.Add("text", bs_siti, "ubicazione_com")
                Con_L.id_spu.DataBindings.Add("text", bs_siti, "id_sln")
                Con_L.coord_x.DataBindings.Add("text", bs_siti, "acoord_x")
                Con_L.coord_y.DataBindings.Add("text", bs_siti, "acoord_y")
                Con_L.bcoord_x.DataBindings.Add("text", bs_siti, "bcoord_x")
                Con_L.bcoord_y.DataBindings.Add("text", bs_siti, "bcoord_y")
                Con_L.mod_identcoord.DataBindings.Add("text", bs_siti, "mod_identcoord")
                Con_L.desc_modcoord.DataBindings.Add("text", bs_siti, "desc_modcoord")
                Con_L.quota_slm.DataBindings.Add("text", bs_siti, "aquota")
                Con_L.bquota_slm.DataBindings.Add("text", bs_siti, "bquota")
                Con_L.data_sito.DataBindings.Add("text", bs_siti, "data_sito")
                Con_L.note_sito.DataBindings.Add("text", bs_siti, "note_sito")
            End If
        End If
        '
        bs_siti.MoveFirst()
        set_sitip_obj()
    End Sub
    ''' <summary>
    ''' Loads the investigations whose pkey_spu equals the number in the site key box. That box is
    ''' filled by set_siti's binding or by carica_pkey_spu, so one of those runs first.
    ''' </summary>
    Public Sub set_inda()
        Dim mysql As String
        Dim mytab As String
        inuller = 1
        If myPL = "P" Then
            ' Val turns the trimmed text into a number, and text that is not numeric gives 0. "
            ' 12" becomes 12, giving "WHERE pkey_spu = 12". An empty box gives 0 and then has "0"
            ' appended, giving "= 00", which still compares with key 0.
            mysql = "Select * from Indagini_puntuali WHERE pkey_spu = " & Val(Trim(Con_P.pkey_spu.Text))
            If Con_P.pkey_spu.Text = "" Then
                mysql = mysql & "0"
            End If
            mytab = "Indagini_puntuali"
        Else
            ' Any myPL other than "P" reaches this branch, so the linear tables are used even for
            ' unexpected values.
            mysql = "Select * from Indagini_lineari WHERE pkey_sln = " & Val(Trim(Con_L.pkey_spu.Text))
            If Con_L.pkey_spu.Text = "" Then
                mysql = mysql & "0"
            End If
            mytab = "Indagini_lineari"
        End If
        'Crea il dataset
        ds_inda = New DataSet(mytab)
        da_inda = New OleDb.OleDbDataAdapter(mysql, myconn)
        da_inda.Fill(ds_inda, mytab)

        bs_inda = New BindingSource
        bs_inda.DataSource = ds_inda

        bs_inda.DataMember = mytab
        If myPL = "P" Then
            ' The boxes are blanked before their bindings are replaced with ones to the new
            ' bs_inda.
            Con_P.Ipkey_spu.Text = ""
            Con_P.pkey_indpu.Text = ""
            Con_P.classe_ind.Text = ""
            Con_P.id_indpu.Text = ""
            Con_P.tipo_ind.Text = ""
            Con_P.id_indpuex.Text = ""
            Con_P.arch_ex.Text = ""
            Con_P.note_ind.Text = ""
            Con_P.prof_top.Text = ""
            Con_P.prof_bot.Text = ""
            Con_P.spessore.Text = ""
            Con_P.quota_slm_top.Text = ""
            Con_P.quota_slm_bot.Text = ""
            Con_P.data_ind.Text = ""
            Con_P.doc_pag.Text = ""
            Con_P.doc_ind.Text = ""
            '
            Con_P.Ipkey_spu.DataBindings.Clear()
            Con_P.pkey_indpu.DataBindings.Clear()
            Con_P.classe_ind.DataBindings.Clear()
            Con_P.id_indpu.DataBindings.Clear()
            Con_P.tipo_ind.DataBindings.Clear()
            Con_P.id_indpuex.DataBindings.Clear()
            Con_P.arch_ex.DataBindings.Clear()
            Con_P.note_ind.DataBindings.Clear()
            Con_P.prof_top.DataBindings.Clear()
            Con_P.prof_bot.DataBindings.Clear()
            Con_P.spessore.DataBindings.Clear()
            Con_P.quota_slm_top.DataBindings.Clear()
            Con_P.quota_slm_bot.DataBindings.Clear()
            Con_P.data_ind.DataBindings.Clear()
            Con_P.doc_pag.DataBindings.Clear()
            Con_P.doc_ind.DataBindings.Clear()

            'TextBox
            Con_P.Ipkey_spu.DataBindings.Add("text", bs_inda, "pkey_spu")
            Con_P.pkey_indpu.DataBindings.Add("text", bs_inda, "pkey_indpu")
            Con_P.classe_ind.DataBindings.Add("text", bs_inda, "classe_ind")
            Con_P.tipo_ind.DataBindings.Add("text", bs_inda, "tipo_ind")
            Con_P.id_indpu.DataBindings.Add("text", bs_inda, "id_indpu")
            Con_P.id_indpuex.DataBindings.Add("text", bs_inda, "id_indpuex")
            Con_P.arch_ex.DataBindings.Add("text", bs_inda, "arch_ex")
            Con_P.note_ind.DataBindings.Add("text", bs_inda, "note_ind")
            Con_P.prof_top.DataBindings.Add("text", bs_inda, "prof_top")
            Con_P.prof_bot.DataBindings.Add("text", bs_inda, "prof_bot")
            Con_P.spessore.DataBindings.Add("text", bs_inda, "spessore")
            Con_P.quota_slm_top.DataBindings.Add("text", bs_inda, "quota_slm_top")
            Con_P.quota_slm_bot.DataBindings.Add("text", bs_inda, "quota_slm_bot")
            Con_P.data_ind.DataBindings.Add("text", bs_inda, "data_ind")
            Con_P.doc_pag.DataBindings.Add("text", bs_inda, "doc_pag")
            Con_P.doc_ind.DataBindings.Add("text", bs_inda, "doc_ind")
        Else
            If myPL = "L" Then
                ' The linear investigation set has no depth, thickness or quota boxes. Its key, id
                ' and note columns are pkey_sln, pkey_indln, id_indln, id_indlnex and note_indln.
                Con_L.Ipkey_spu.Text = ""
                Con_L.pkey_indpu.Text = ""
                Con_L.classe_ind.Text = ""
                Con_L.id_indpu.Text = ""
                Con_L.tipo_ind.Text = ""
                Con_L.id_indpuex.Text = ""
                Con_L.arch_ex.Text = ""
                Con_L.note_ind.Text = ""
                Con_L.data_ind.Text = ""
                Con_L.doc_pag.Text = ""
                Con_L.doc_ind.Text = ""
                '
                Con_L.Ipkey_spu.DataBindings.Clear()
                Con_L.pkey_indpu.DataBindings.Clear()
                Con_L.classe_ind.DataBindings.Clear()
                Con_L.id_indpu.DataBindings.Clear()
                Con_L.tipo_ind.DataBindings.Clear()
                Con_L.id_indpuex.DataBindings.Clear()
                Con_L.arch_ex.DataBindings.Clear()
                Con_L.note_ind.DataBindings.Clear()
                Con_L.data_ind.DataBindings.Clear()
                Con_L.doc_pag.DataBindings.Clear()
                Con_L.doc_ind.DataBindings.Clear()
                'TextBox
                Con_L.Ipkey_spu.DataBindings.Add("text", bs_inda, "pkey_sln")
                Con_L.pkey_indpu.DataBindings.Add("text", bs_inda, "pkey_indln")
                Con_L.classe_ind.DataBindings.Add("text", bs_inda, "classe_ind")
                Con_L.tipo_ind.DataBindings.Add("text", bs_inda, "tipo_ind")
                Con_L.id_indpu.DataBindings.Add("text", bs_inda, "id_indln")
                Con_L.id_indpuex.DataBindings.Add("text", bs_inda, "id_indlnex")
                Con_L.arch_ex.DataBindings.Add("text", bs_inda, "arch_ex")
                Con_L.note_ind.DataBindings.Add("text", bs_inda, "note_indln")
                Con_L.data_ind.DataBindings.Add("text", bs_inda, "data_ind")
                Con_L.doc_pag.DataBindings.Add("text", bs_inda, "doc_pag")
                Con_L.doc_ind.DataBindings.Add("text", bs_inda, "doc_ind")
            End If
        End If
        ' The first investigation is shown, then set_indap_obj reads its class, type and date
        ' texts to set the combos and picker.
        bs_inda.MoveFirst()
        set_indap_obj()
    End Sub
    ''' <summary>
    ''' Loads the parameters of the investigation whose key is in pkey_indpu, following the same
    ''' steps as set_inda one level down. It relies on set_inda having filled that box.
    ''' </summary>
    Public Sub set_para()
        Dim mysql As String
        Dim mytab As String
        inuller = 1
        If myPL = "P" Then
            ' As in set_inda, an empty key box gives "WHERE pkey_indpu = 00" and a typed " 7"
            ' gives "= 7".
            mysql = "Select * from Parametri_puntuali WHERE pkey_indpu = " & Val(Trim(Con_P.pkey_indpu.Text))
            If Con_P.pkey_indpu.Text = "" Then
                mysql = mysql & "0"
            End If
            mytab = "Parametri_puntuali"
        Else
            mysql = "Select * from Parametri_lineari WHERE pkey_indln = " & Val(Trim(Con_L.pkey_indpu.Text))
            If Con_L.pkey_indpu.Text = "" Then
                mysql = mysql & "0"
            End If
            mytab = "Parametri_lineari"
        End If
        'Crea il dataset
        ds_para = New DataSet(mytab)
        da_para = New OleDb.OleDbDataAdapter(mysql, myconn)
        da_para.Fill(ds_para, mytab)
        '
        bs_para = New BindingSource
        bs_para.DataSource = ds_para
        bs_para.DataMember = mytab
        '
        inuller = 1
        If myPL = "P" Then
            Con_P.Ppkey_indpu.Text = ""
            Con_P.pkey_parpu.Text = ""
            Con_P.tipo_par.Text = ""
            Con_P.id_parpu.Text = ""
            Con_P.pprof_top.Text = ""
            Con_P.pprof_bot.Text = ""
            Con_P.pspessore.Text = ""
            Con_P.pquota_slm_top.Text = ""
            Con_P.pquota_slm_bot.Text = ""
            Con_P.valore.Text = ""
            Con_P.attend_mis.Text = ""
            Con_P.tab_curve.Text = ""
            Con_P.note_par.Text = ""
            Con_P.data_par.Text = ""
            '
            Con_P.Ppkey_indpu.DataBindings.Clear()
            Con_P.pkey_parpu.DataBindings.Clear()
            Con_P.tipo_par.DataBindings.Clear()
            Con_P.id_parpu.DataBindings.Clear()
            Con_P.pprof_top.DataBindings.Clear()
            Con_P.pprof_bot.DataBindings.Clear()
            Con_P.pspessore.DataBindings.Clear()
            Con_P.pquota_slm_top.DataBindings.Clear()
            Con_P.pquota_slm_bot.DataBindings.Clear()
            Con_P.valore.DataBindings.Clear()
            Con_P.attend_mis.DataBindings.Clear()
            Con_P.tab_curve.DataBindings.Clear()
            Con_P.note_par.DataBindings.Clear()
            Con_P.data_par.DataBindings.Clear()


            'TextBox
            Con_P.Ppkey_indpu.DataBindings.Add("text", bs_para, "pkey_indpu")
            Con_P.pkey_parpu.DataBindings.Add("text", bs_para, "pkey_parpu")
            ' On the point side the parameter type column is tipo_parpu and the id column is
            ' id_parpu. The depth and quota columns share names with the investigation table but
            ' bind to the p-prefixed boxes.
            Con_P.tipo_par.DataBindings.Add("text", bs_para, "tipo_parpu")
            Con_P.id_parpu.DataBindings.Add("text", bs_para, "id_parpu")
            Con_P.pprof_top.DataBindings.Add("text", bs_para, "prof_top")
            Con_P.pprof_bot.DataBindings.Add("text", bs_para, "prof_bot")
            Con_P.pspessore.DataBindings.Add("text", bs_para, "spessore")
            Con_P.pquota_slm_top.DataBindings.Add("text", bs_para, "quota_slm_top")
            Con_P.pquota_slm_bot.DataBindings.Add("text", bs_para, "quota_slm_bot")
            Con_P.valore.DataBindings.Add("text", bs_para, "valore")
            Con_P.attend_mis.DataBindings.Add("text", bs_para, "attend_mis")
            Con_P.tab_curve.DataBindings.Add("text", bs_para, "tab_curve")
            Con_P.note_par.DataBindings.Add("text", bs_para, "note_par")
            Con_P.data_par.DataBindings.Add("text", bs_para, "data_par")
        Else
            If myPL = "L" Then
                ' The linear parameter set has no tab_curve box. Its key, type and id columns are
                ' pkey_indln, pkey_parln, tipo_parln and id_parln.
                Con_L.Ppkey_indpu.Text = ""
                Con_L.pkey_parpu.Text = ""
                Con_L.tipo_par.Text = ""
                Con_L.id_parpu.Text = ""
                Con_L.pprof_top.Text = ""
                Con_L.pprof_bot.Text = ""
                Con_L.pspessore.Text = ""
                Con_L.pquota_slm_top.Text = ""
                Con_L.pquota_slm_bot.Text = ""
                Con_L.valore.Text = ""
                Con_L.attend_mis.Text = ""
                Con_L.note_par.Text = ""
                Con_L.data_par.Text = ""
                '
                Con_L.Ppkey_indpu.DataBindings.Clear()
                Con_L.pkey_parpu.DataBindings.Clear()
                Con_L.tipo_par.DataBindings.Clear()
                Con_L.id_parpu.DataBindings.Clear()
                Con_L.pprof_top.DataBindings.Clear()
                Con_L.pprof_bot.DataBindings.Clear()
                Con_L.pspessore.DataBindings.Clear()
                Con_L.pquota_slm_top.DataBindings.Clear()
                Con_L.pquota_slm_bot.DataBindings.Clear()
                Con_L.valore.DataBindings.Clear()
                Con_L.attend_mis.DataBindings.Clear()
                Con_L.note_par.DataBindings.Clear()
                Con_L.data_par.DataBindings.Clear()

                'TextBox
                Con_L.Ppkey_indpu.DataBindings.Add("text", bs_para, "pkey_indln")
                Con_L.pkey_parpu.DataBindings.Add("text", bs_para, "pkey_parln")
                Con_L.tipo_par.DataBindings.Add("text", bs_para, "tipo_parln")
                Con_L.id_parpu.DataBindings.Add("text", bs_para, "id_parln")
                Con_L.pprof_top.DataBindings.Add("text", bs_para, "prof_top")
                Con_L.pprof_bot.DataBindings.Add("text", bs_para, "prof_bot")
                Con_L.pspessore.DataBindings.Add("text", bs_para, "spessore")
                Con_L.pquota_slm_top.DataBindings.Add("text", bs_para, "quota_slm_top")
                Con_L.pquota_slm_bot.DataBindings.Add("text", bs_para, "quota_slm_bot")
                Con_L.valore.DataBindings.Add("text", bs_para, "valore")
                Con_L.attend_mis.DataBindings.Add("text", bs_para, "attend_mis")
                Con_L.note_par.DataBindings.Add("text", bs_para, "note_par")
                Con_L.data_par.DataBindings.Add("text", bs_para, "data_par")
            End If
        End If
        ' The first parameter is shown, then set_parap_obj derives the type, value, bounds,
        ' reliability and date controls from it.
        bs_para.MoveFirst()
        set_parap_obj()
    End Sub
    ''' <summary>
    ''' Loads the curves of the parameter whose key is in Con_P.pkey_parpu. It uses Con_P controls
    ''' whatever myPL holds, since curves are handled only on the point side.
    ''' </summary>
    Public Sub set_curve()
        Dim mysql As String
        Dim mytab As String
        inuller = 1
        ' An empty parameter key gives "WHERE pkey_parpu = 00"; a key of " 9" gives "= 9".
        mysql = "Select * from Curve WHERE pkey_parpu = " & Val(Trim(Con_P.pkey_parpu.Text))
        If Con_P.pkey_parpu.Text = "" Then
            mysql = mysql & "0"
        End If
        mytab = "Curve"
        'Crea il dataset
        ds_curv = New DataSet(mytab)
        da_curv = New OleDb.OleDbDataAdapter(mysql, myconn)
        da_curv.Fill(ds_curv, mytab)
        '
        bs_curv = New BindingSource
        bs_curv.DataSource = ds_curv
        bs_curv.DataMember = mytab

        Con_P.pkey_curve.Text = ""
        Con_P.Cpkey_parpu.Text = ""
        Con_P.cond_curve.Text = ""
        Con_P.varx.Text = ""
        Con_P.vary.Text = ""
        '
        Con_P.pkey_curve.DataBindings.Clear()
        Con_P.Cpkey_parpu.DataBindings.Clear()
        Con_P.cond_curve.DataBindings.Clear()
        Con_P.varx.DataBindings.Clear()
        Con_P.vary.DataBindings.Clear()
        'TextBox
        Con_P.pkey_curve.DataBindings.Add("text", bs_curv, "pkey_curve")
        Con_P.Cpkey_parpu.DataBindings.Add("text", bs_curv, "pkey_parpu")
        Con_P.cond_curve.DataBindings.Add("text", bs_curv, "cond_curve")
        Con_P.varx.DataBindings.Add("text", bs_curv, "varx")
        Con_P.vary.DataBindings.Add("text", bs_curv, "vary")


        ' Unlike the other levels, no routine follows to sync combos, because the curve boxes are
        ' plain text.
        bs_curv.MoveFirst()
    End Sub

    ''' <summary>
    ''' Brings the unbound controls in the site section in line with the bound texts. It sets the
    ''' province and comune name boxes from mytpro and mytcom, the coordinate method combo, the
    ''' quota method combo (point only), and the date picker.
    ''' </summary>
    Public Sub set_sitip_obj()
        Dim i As Integer
        inuller = 1
        If myPL = "P" Then
            Con_P.TextBox2.Text = mytpro
        End If
        If myPL = "P" Then
            Con_P.TextBox3.Text = mytcom
        End If
        If myPL = "L" Then
            Con_L.TextBox2.Text = mytpro
        End If
        If myPL = "L" Then
            Con_L.TextBox3.Text = mytcom
        End If

        i = -1
        If myPL = "P" Then
            If Con_P.mod_identcoord.Text <> "" Then
                ' The combo shows descriptions while the bound box holds a code. DisplayMember is
                ' switched to the code column so FindStringExact can match the stored code. It is
                ' then switched back to descriptions, and the found index selects that same row.
                ' An unmatched code gives i = -1, which clears the selection.
                Con_P.CBmodcoor.DisplayMember = "leg_tipo_coor"
                i = Con_P.CBmodcoor.FindStringExact(Con_P.mod_identcoord.Text)
                Con_P.CBmodcoor.DisplayMember = "des_tipo_coor"
                Con_P.CBmodcoor.SelectedIndex = i
                ' The code box is made read-only whether or not it held a value.
                Con_P.mod_identcoord.ReadOnly = True
            Else
                Con_P.CBmodcoor.Text = ""
                Con_P.mod_identcoord.ReadOnly = True
            End If
            If Con_P.modo_quota.Text <> "" Then
                Con_P.CBmodquo.DisplayMember = "leg_tipo_coor"
                i = Con_P.CBmodquo.FindStringExact(Con_P.modo_quota.Text)
                Con_P.CBmodquo.DisplayMember = "des_tipo_coor"
                Con_P.CBmodquo.SelectedIndex = i
                Con_P.modo_quota.ReadOnly = True
            Else
                Con_P.CBmodquo.Text = ""
                Con_P.modo_quota.ReadOnly = True
            End If
            If Con_P.data_sito.Text <> "" Then
                ' CDate parses with the current culture. An empty date shows 01/01/1900, the same
                ' placeholder carica_pkey_spu writes for new sites. Its day and month are both 01,
                ' so it reads the same in day-month or month-day order.
                Con_P.dp_siti.Value = CDate(Con_P.data_sito.Text)
            Else
                Con_P.dp_siti.Value = CDate("01/01/1900")
            End If
        Else
            If myPL = "L" Then
                If Con_L.mod_identcoord.Text <> "" Then
                    Con_L.CBmodcoor.DisplayMember = "leg_tipo_coor"
                    i = Con_L.CBmodcoor.FindStringExact(Con_L.mod_identcoord.Text)
                    Con_L.CBmodcoor.DisplayMember = "des_tipo_coor"
                    Con_L.CBmodcoor.SelectedIndex = i
                    Con_L.mod_identcoord.ReadOnly = True
                Else
                    Con_L.CBmodcoor.Text = ""
                    Con_L.mod_identcoord.ReadOnly = True
                End If
                If Con_L.data_sito.Text <> "" Then
                    Con_L.dp_siti.Value = CDate(Con_L.data_sito.Text)
                Else
                    Con_L.dp_siti.Value = CDate("01/01/1900")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs in a fixed order. It sets the class combo, reloads the type list filtered by the class
    ''' text, sets the type, reloads the parameter list filtered by class and type, and then sets
    ''' the date. Each reload reads the text set by the step before it.
    ''' </summary>
    Public Sub set_indap_obj()
        inuller = 1
        Dim i As Integer = -1
        If myPL = "P" Then
            Con_P.CBclaInd.Enabled = True
            If Con_P.classe_ind.Text <> "" Then
                Con_P.CBclaInd.DisplayMember = "id_cla"
                i = Con_P.CBclaInd.FindStringExact(Trim(Con_P.classe_ind.Text))
                Con_P.CBclaInd.DisplayMember = "des_classe_indagine"
                Con_P.CBclaInd.SelectedIndex = i
                ' A class code that is found disables the combo, so the class of an existing
                ' investigation cannot be changed there. An empty or unknown class leaves the
                ' combo enabled for entry.
                If i > -1 Then Con_P.CBclaInd.Enabled = False
            Else
                Con_P.CBclaInd.Text = ""
            End If
            ' Reloaded only after the class is known, because caricaCBtipInd narrows its query
            ' with classe_ind.
            caricaCBtipInd()
            Con_P.CBtipInd.Enabled = True
            If Con_P.tipo_ind.Text <> "" Then
                Con_P.CBtipInd.DisplayMember = "id_tip"
                i = Con_P.CBtipInd.FindStringExact(Trim(Con_P.tipo_ind.Text))
                Con_P.CBtipInd.DisplayMember = "des_tipo_indagine"
                Con_P.CBtipInd.SelectedIndex = i
                ' As with the class, a matched type code locks the type combo.
                If i > -1 Then Con_P.CBtipInd.Enabled = False
            Else
                Con_P.CBtipInd.Text = ""
            End If
            ' caricaCBtipPar rebuilds the parameter type and bounds lists for this class and type
            ' before set_parap_obj uses them.
            caricaCBtipPar()
            If Con_P.data_ind.Text <> "" Then
                Con_P.dp_inda.Value = CDate(Con_P.data_ind.Text)
            Else
                Con_P.dp_inda.Value = CDate("01/01/1900")
            End If
        Else
            If myPL = "L" Then
                Con_L.CBclaInd.Enabled = True
                If Con_L.classe_ind.Text <> "" Then
                    Con_L.CBclaInd.DisplayMember = "id_cla"
                    i = Con_L.CBclaInd.FindStringExact(Trim(Con_L.classe_ind.Text))
                    Con_L.CBclaInd.DisplayMember = "des_classe_indagine"
                    Con_L.CBclaInd.SelectedIndex = i
                    If i > -1 Then Con_L.CBclaInd.Enabled = False
                Else
                    Con_L.CBclaInd.Text = ""
                End If
                caricaCBtipInd()
                Con_L.CBtipInd.Enabled = True
                If Con_L.tipo_ind.Text <> "" Then
                    Con_L.CBtipInd.DisplayMember = "id_tip"
                    i = Con_L.CBtipInd.FindStringExact(Trim(Con_L.tipo_ind.Text))
                    Con_L.CBtipInd.DisplayMember = "des_tipo_indagine"
                    Con_L.CBtipInd.SelectedIndex = i
                    If i > -1 Then Con_L.CBtipInd.Enabled = False
                Else
                    Con_L.CBtipInd.Text = ""
                End If
                caricaCBtipPar()
                If Con_L.data_ind.Text <> "" Then
                    Con_L.dp_inda.Value = CDate(Con_L.data_ind.Text)
                Else
                    Con_L.dp_inda.Value = CDate("01/01/1900")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prepares the parameter section. UnicoTipoPar first counts the parameter types allowed for
    ''' the current class and type. Then the type combo, the value control, the bounds, the
    ''' reliability combo and the date picker are set from the bound texts.
    ''' </summary>
    Public Sub set_parap_obj()
        Dim i As Integer = -1
        inuller = 1
        myuni = 0
        ' UnicoTipoPar leaves myobjconn closed; the later u_mis call reopens it through seleDB.
        UnicoTipoPar()
        If myPL = "P" Then
            'Tipo Parametro
            Con_P.CBtipPar.Enabled = True
            ' When exactly one type is allowed and the record has none, that type is filled in.
            ' Say class and type allow only one id_par: nreca is 1, tipo_par is empty, so tipo_par
            ' becomes mypar and myuni becomes 1. With two or more allowed types the box is left
            ' empty for the user.
            If nreca = 1 And Con_P.tipo_par.Text = "" Then
                Con_P.tipo_par.Text = mypar
                myuni = 1
            End If
            If Con_P.tipo_par.Text <> "" Then
                Con_P.CBtipPar.DisplayMember = "id_par"
                i = Con_P.CBtipPar.FindStringExact(Trim(Con_P.tipo_par.Text))
                Con_P.CBtipPar.DisplayMember = "descr_par"
                Con_P.CBtipPar.SelectedIndex = i
                If i > -1 Then Con_P.CBtipPar.Enabled = False
                ' The unit of measure is looked up for the type now in tipo_par, which may have
                ' just been filled from mypar.
                Con_P.umis.Text = u_mis("P")
            Else
                Con_P.CBtipPar.Text = ""
            End If
            'Valore del parametro
            If Con_P.tipo_par.Text = "L" Or Con_P.tipo_par.Text = "LID" Then
                Con_P.CBvalore.Visible = True
                Con_P.valore.Visible = False
                If Con_P.valore.Text <> "" Then
                    Con_P.CBvalore.DisplayMember = "id_s_lito"
                    i = Con_P.CBvalore.FindStringExact(Trim(Con_P.valore.Text))
                    Con_P.CBvalore.DisplayMember = "des_s_lito"
                    Con_P.CBvalore.SelectedIndex = i
                Else
                    Con_P.CBvalore.Text = ""
                End If
            Else
                Con_P.CBvalore.Visible = False
                Con_P.valore.Visible = True
            End If
            'Limiti del parametro
            Con_P.CBbounds.SelectedIndex = Con_P.CBtipPar.SelectedIndex
            'Attendibilità della misura
            If Con_P.attend_mis.Text <> "" Then
                ' The reliability code is mapped to its description the same way, by searching
                ' id_aff_mis and then showing des_aff_mis.
                Con_P.CBattmis.DisplayMember = "id_aff_mis"
                i = Con_P.CBattmis.FindStringExact(Trim(Con_P.attend_mis.Text))
                Con_P.CBattmis.DisplayMember = "des_aff_mis"
                Con_P.CBattmis.SelectedIndex = i
            Else
                Con_P.CBattmis.Text = ""
            End If
            'Data Parametro
            If Con_P.data_par.Text <> "" Then
                Con_P.dp_para.Value = CDate(Con_P.data_par.Text)
            Else
                Con_P.dp_para.Value = CDate("01/01/1900")
            End If
        Else
            If myPL = "L" Then
                'Tipo Parametro
                Con_L.CBtipPar.Enabled = True
                If nreca = 1 And Con_L.tipo_par.Text = "" Then
                    Con_L.tipo_par.Text = mypar
                    myuni = 1
                End If
                If Con_L.tipo_par.Text <> "" Then
                    Con_L.CBtipPar.DisplayMember = "id_par"
                    i = Con_L.CBtipPar.FindStringExact(Trim(Con_L.tipo_par.Text))
                    Con_L.CBtipPar.DisplayMember = "descr_par"
                    Con_L.CBtipPar.SelectedIndex = i
                    If i > -1 Then Con_L.CBtipPar.Enabled = False
                    Con_L.umis.Text = u_mis("L")
                Else
                    Con_L.CBtipPar.Text = ""
                End If
                'Valore del parametro
                If Con_L.tipo_par.Text = "L" Or Con_L.tipo_par.Text = "LID" Then
                    Con_L.CBvalore.Visible = True
                    Con_L.valore.Visible = False
                    If Con_L.valore.Text <> "" Then
                        Con_L.CBvalore.DisplayMember = "id_s_lito"
                        i = Con_L.CBvalore.FindStringExact(Trim(Con_L.valore.Text))
                        Con_L.CBvalore.DisplayMember = "des_s_lito"
                        Con_L.CBvalore.SelectedIndex = i
                    Else
                        Con_L.CBvalore.Text = ""
                    End If
                Else
                    Con_L.CBvalore.Visible = False
                    Con_L.valore.Visible = True
                End If
                'Limiti del parametro
                Con_L.CBbounds.SelectedIndex = Con_L.CBtipPar.SelectedIndex
                'Attendibilità della misura
                If Con_L.attend_mis.Text <> "" Then
                    Con_L.CBattmis.DisplayMember = "id_aff_mis"
                    i = Con_L.CBattmis.FindStringExact(Trim(Con_L.attend_mis.Text))
                    Con_L.CBattmis.DisplayMember = "des_aff_mis"
                    Con_L.CBattmis.SelectedIndex = i
                Else
                    Con_L.CBattmis.Text = ""
                End If
                'Data Parametro
                If Con_L.data_par.Text <> "" Then
                    Con_L.dp_para.Value = CDate(Con_L.data_par.Text)
                Else
                    Con_L.dp_para.Value = CDate("01/01/1900")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the site list with the ids of every site of the current kind, sorted as text, and
    ''' looks up the current site's id in it. Panel1 is disabled when the list is empty. nrec is
    ''' taken ByVal, so the count set inside does not reach the caller.
    ''' </summary>
    Public Sub carica_lista_siti(ByVal nrec As Integer)
        Dim mysql As String = ""
        Dim mylista As New List(Of String)
        Dim i As Integer
        If myPL = "P" Then
            mysql = "SELECT ID_SPU FROM Sito_Puntuale"
        End If
        If myPL = "L" Then
            mysql = "SELECT ID_Sln FROM Sito_lineare"
        End If

        inuller = 1
        ' When the query fails, the list stays empty and is still bound below, so the list box
        ' shows nothing.
        If seleDB(mysql) Then
            While myobjreader.Read
                mylista.Add(CStr(myobjreader.GetValue(0)))
            End While
            ' The sort compares strings, not numbers: "12345P10" comes before "12345P9" because
            ' the character 1 sorts before 9.
            mylista.Sort()
        End If
        If myPL = "P" Then
            Con_P.LBsiti.DataSource = Nothing
            Con_P.LBsiti.DataSource = mylista
            ' The count is taken from the bound list box, which holds exactly the ids read above.
            nrec = Con_P.LBsiti.Items.Count
            If Con_P.id_spu.Text <> "" Then
                i = Con_P.LBsiti.FindStringExact(Trim(Con_P.id_spu.Text))
            Else
                i = -1
            End If
            If i > 0 Then
                Con_P.LBsiti.SetSelected(i, True)
            End If
            ' An empty list disables Panel1; nothing in this routine enables it again.
            If nrec = 0 Then
                Con_P.Panel1.Enabled = False
            End If
        Else
            If myPL = "L" Then
                Con_L.LBsiti.DataSource = Nothing
                Con_L.LBsiti.DataSource = mylista
                nrec = Con_L.LBsiti.Items.Count
                If Con_L.id_spu.Text <> "" Then
                    i = Con_L.LBsiti.FindStringExact(Trim(Con_L.id_spu.Text))
                Else
                    i = -1
                End If
                If i > 0 Then
                    Con_L.LBsiti.SetSelected(i, True)
                End If
                If nrec = 0 Then
                    Con_L.Panel1.Enabled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists the investigation ids belonging to the site key in the site key box. The steps match
    ''' carica_lista_siti, with Panel3 disabled when there are none.
    ''' </summary>
    Public Sub carica_lista_inda(ByVal nrec As Integer)
        Dim mysql As String = ""
        Dim mylista As New List(Of String)
        Dim i As Integer
        inuller = 1
        If myPL = "P" Then
            ' An empty key box gives "pkey_spu = 0" and then has "-1" appended, giving "pkey_spu =
            ' 0-1". That evaluates to -1, which matches no positive key.
            mysql = "SELECT ID_INDPU FROM Indagini_Puntuali WHERE pkey_spu = " & Val(Trim(Con_P.pkey_spu.Text))
            If Con_P.pkey_spu.Text = "" Then mysql = mysql & "-1"
        Else
            If myPL = "L" Then
                mysql = "SELECT ID_INDln FROM Indagini_lineari WHERE pkey_sln = " & Val(Trim(Con_L.pkey_spu.Text))
                If Con_L.pkey_spu.Text = "" Then mysql = mysql & "-1"
            End If
        End If

        If seleDB(mysql) Then
            While myobjreader.Read
                mylista.Add(CStr(myobjreader.GetValue(0)))
            End While
            mylista.Sort()
        End If
        If myPL = "P" Then
            Con_P.LBinda.DataSource = Nothing
            Con_P.LBinda.DataSource = mylista
            nrec = Con_P.LBinda.Items.Count
            ' The current investigation id is looked up in the sorted list to find its position.
            If Con_P.id_indpu.Text <> "" Then
                i = Con_P.LBinda.FindStringExact(Trim(Con_P.id_indpu.Text))
            Else
                i = -1
            End If
            If i > 0 Then
                Con_P.LBinda.SetSelected(i, True)
            End If
            If nrec = 0 Then
                Con_P.Panel3.Enabled = False
            End If
        Else
            If myPL = "L" Then
                Con_L.LBinda.DataSource = Nothing
                Con_L.LBinda.DataSource = mylista
                nrec = Con_L.LBinda.Items.Count
                If Con_L.id_indpu.Text <> "" Then
                    i = Con_L.LBinda.FindStringExact(Trim(Con_L.id_indpu.Text))
                Else
                    i = -1
                End If
                If i > 0 Then
                    Con_L.LBinda.SetSelected(i, True)
                End If
                If nrec = 0 Then
                    Con_L.Panel3.Enabled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists the parameter ids belonging to the investigation key in pkey_indpu. Panel4 is disabled
    ''' when there are none.
    ''' </summary>
    Public Sub carica_lista_para(ByVal nrec As Integer)
        Dim mysql As String = ""
        Dim mylista As New List(Of String)
        Dim i As Integer
        inuller = 1
        If myPL = "P" Then
            mysql = "SELECT ID_PARPU FROM Parametri_Puntuali WHERE pkey_indpu = " & Val(Trim(Con_P.pkey_indpu.Text))
            ' As for investigations, an empty key gives "pkey_indpu = 0-1", a comparison with -1.
            If Con_P.pkey_indpu.Text = "" Then mysql = mysql & "-1"
        Else
            If myPL = "L" Then
                mysql = "SELECT ID_PARln FROM Parametri_lineari WHERE pkey_indln = " & Val(Trim(Con_L.pkey_indpu.Text))
                If Con_L.pkey_indpu.Text = "" Then mysql = mysql & "-1"
            End If
        End If

        If seleDB(mysql) Then
            ' Null ids are skipped, so the list, and the count taken from it, hold only non-null
            ' ids.
            If myobjreader.HasRows Then
                Try
                    While myobjreader.Read
                        If Not IsDBNull(myobjreader.GetValue(0)) Then
                            mylista.Add(CStr(myobjreader.GetValue(0)))
                        End If
                    End While
                    mylista.Sort()
                Catch ex As Exception
                    ' A read error is shown, and whatever ids were read before it stay in the
                    ' list, which is still bound below.
                    MsgBox(ex.Message)
                End Try
            End If
        End If
        If myPL = "P" Then
            Con_P.LBpara.DataSource = Nothing
            Con_P.LBpara.DataSource = mylista
            nrec = Con_P.LBpara.Items.Count
            If Con_P.id_parpu.Text <> "" Then
                i = Con_P.LBpara.FindStringExact(Trim(Con_P.id_parpu.Text))
            Else
                i = -1
            End If
            If i > 0 Then
                Con_P.LBpara.SetSelected(i, True)
            End If
            If nrec = 0 Then
                Con_P.Panel4.Enabled = False
            End If
        Else
            If myPL = "L" Then
                Con_L.LBpara.DataSource = Nothing
                Con_L.LBpara.DataSource = mylista
                nrec = Con_L.LBpara.Items.Count
                If Con_L.id_parpu.Text <> "" Then
                    i = Con_L.LBpara.FindStringExact(Trim(Con_L.id_parpu.Text))
                Else
                    i = -1
                End If
                If i > 0 Then
                    Con_L.LBpara.SetSelected(i, True)
                End If
                If nrec = 0 Then
                    Con_L.Panel4.Enabled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists the curve keys of the parameter in Con_P.pkey_parpu. Unlike the other lists, it binds
    ''' the filled DataTable directly, with pkey_curve as both display and value. Panel6 is disabled
    ''' when no curves exist.
    ''' </summary>
    Public Sub carica_lista_curve(ByVal nrec As Integer)
        Dim mysql As String
        Dim i As Integer
        mysql = "SELECT pkey_curve FROM curve WHERE pkey_parpu = " & Val(Trim(Con_P.pkey_parpu.Text))
        ' An empty parameter key gives "pkey_parpu = 0-1", a comparison with -1.
        If Con_P.pkey_parpu.Text = "" Then mysql = mysql & "-1"

        inuller = 1

        ds_gen = New DataSet("lis_curve")
        da_gen = New OleDb.OleDbDataAdapter(mysql, myconn)
        da_gen.Fill(ds_gen, "lis_curve")

        ' The list box keeps this DataTable even after a later combo loader replaces ds_gen.
        Con_P.LBCurve.DataSource = ds_gen.Tables("lis_curve")
        Con_P.LBCurve.DisplayMember = "pkey_curve"
        Con_P.LBCurve.ValueMember = "pkey_curve"

        nrec = Con_P.LBCurve.Items.Count
        If Con_P.pkey_curve.Text <> "" Then
            ' FindStringExact compares against each row's pkey_curve as displayed text.
            i = Con_P.LBCurve.FindStringExact(Trim(Con_P.pkey_curve.Text))
        Else
            i = -1
        End If
        If i > 0 Then
            Con_P.LBCurve.SetSelected(i, True)
        End If
        If nrec = 0 Then
            Con_P.Panel6.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Proposes the next site key as MAX + 1 of the key column, then fills the site boxes for a new
    ''' record. It writes the key, the province and comune codes and names, a composed id and the
    ''' placeholder date. An empty table makes MAX return NULL, so the key starts at 1.
    ''' </summary>
    Public Sub carica_pkey_spu()
        Dim siok As Boolean
        Dim j As Integer = 0
        ' For keys 1 to 41 the query returns 42.
        If myPL = "P" Then siok = seleDB("SELECT MAX (pkey_spu) + 1 FROM Sito_Puntuale")
        If myPL = "L" Then siok = seleDB("SELECT MAX (pkey_sln) + 1 FROM Sito_lineare")
        inuller = 1
        If siok Then
            Try
                myobjreader.Read()
                If IsDBNull(myobjreader.GetValue(0)) Then
                    myid = 1
                Else
                    ' The value read is converted to Integer implicitly on assignment.
                    myid = myobjreader.GetValue(0)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        ' The connection is closed here and the next seleDB call reopens it.
        myobjconn.Close()
        If myPL = "P" Then
            ' Str puts a leading space before non-negative numbers, so 42 is written as " 42".
            ' Later readers pass this through Trim before Val.
            Con_P.pkey_spu.Text = Str(myid)

            Con_P.TextBox2.Text = mytpro
            Con_P.ubicazione_prov.Text = mypro
            Con_P.TextBox3.Text = mytcom
            Con_P.ubicazione_com.Text = mycom
            ' The id joins the province code, the comune code, the kind letter and the key. With
            ' mypro "12", mycom "345" and myid 42 it is "12345P42"; the linear side uses "L".
            Con_P.id_spu.Text = mypro + mycom + "P" + Trim(Str(myid))
            ' The placeholder date that set_sitip_obj also uses for an empty date.
            Con_P.data_sito.Text = "01/01/1900"
        Else
            If myPL = "L" Then
                Con_L.pkey_spu.Text = Str(myid)
                Con_L.TextBox2.Text = mytpro
                Con_L.ubicazione_prov.Text = mypro
                Con_L.TextBox3.Text = mytcom
                Con_L.ubicazione_com.Text = mycom
                Con_L.id_spu.Text = mypro + mycom + "L" + Trim(Str(myid))
                Con_L.data_sito.Text = "01/01/1900"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Proposes the next investigation key as MAX + 1 over the whole table, not per site. It copies
    ''' the current site key into Ipkey_spu so the new record is linked to that site.
    ''' </summary>
    Public Sub carica_pkey_indpu()
        Dim siok As Boolean
        Dim j As Integer = 0
        If myPL = "P" Then siok = seleDB("SELECT MAX (pkey_indpu) + 1 FROM Indagini_Puntuali")
        If myPL = "L" Then siok = seleDB("SELECT MAX (pkey_indln) + 1 FROM Indagini_lineari")
        inuller = 1
        If siok Then
            Try
                myobjreader.Read()

                ' An empty table gives NULL and therefore key 1. If the query fails or reading
                ' throws, j stays 0 and Str writes " 0".
                If IsDBNull(myobjreader.GetValue(0)) Then
                    j = 1
                Else
                    j = myobjreader.GetValue(0)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        myobjconn.Close()
        If myPL = "P" Then
            Con_P.pkey_indpu.Text = Str(j)
            ' The new investigation takes the site key shown in the site section.
            Con_P.Ipkey_spu.Text = Con_P.pkey_spu.Text
            Con_P.data_ind.Text = "01/01/1900"
        Else
            If myPL = "L" Then
                Con_L.pkey_indpu.Text = Str(j)
                Con_L.Ipkey_spu.Text = Con_L.pkey_spu.Text
                Con_L.data_ind.Text = "01/01/1900"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Proposes the next parameter key the same way, one level down. Ppkey_indpu receives the
    ''' current investigation key.
    ''' </summary>
    Public Sub carica_pkey_parpu()
        Dim siok As Boolean
        Dim j As Integer = 0
        If myPL = "P" Then siok = seleDB("SELECT MAX (pkey_parpu) + 1 FROM Parametri_Puntuali")
        If myPL = "L" Then siok = seleDB("SELECT MAX (pkey_parln) + 1 FROM Parametri_lineari")
        inuller = 1
        If siok Then
            Try
                myobjreader.Read()
                ' An empty table starts at 1; a failed read leaves j at 0.
                If IsDBNull(myobjreader.GetValue(0)) Then
                    j = 1
                Else
                    j = myobjreader.GetValue(0)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        myobjconn.Close()
        If myPL = "P" Then
            Con_P.pkey_parpu.Text = Str(j)
            Con_P.Ppkey_indpu.Text = Con_P.pkey_indpu.Text
            Con_P.data_par.Text = "01/01/1900"
        Else
            If myPL = "L" Then
                Con_L.pkey_parpu.Text = Str(j)
                Con_L.Ppkey_indpu.Text = Con_L.pkey_indpu.Text
                Con_L.data_par.Text = "01/01/1900"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Proposes the next curve key as MAX + 1 over the Curve table, point side only. Cpkey_parpu
    ''' receives the current parameter key.
    ''' </summary>
    Public Sub carica_pkey_curve()
        Dim siok As Boolean
        Dim j As Integer = 0
        inuller = 1
        siok = seleDB("SELECT MAX (pkey_curve) + 1 FROM Curve")
        If siok Then
            Try
                myobjreader.Read()
                ' As in the other key routines, NULL from an empty table gives 1.
                If IsDBNull(myobjreader.GetValue(0)) Then
                    j = 1
                Else
                    j = myobjreader.GetValue(0)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        myobjconn.Close()
        Con_P.pkey_curve.Text = Str(j)
        Con_P.Cpkey_parpu.Text = Con_P.pkey_parpu.Text
    End Sub
    ''' <summary>
    ''' Fills the coordinate method combo, showing des_tipo_coor with leg_tipo_coor as the value.
    ''' Nothing is selected until set_sitip_obj searches the leg_tipo_coor column for the stored
    ''' code.
    ''' </summary>
    Public Sub caricaCBmodcoor()
        Dim mytext As String
        inuller = 1
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ds_gen = New DataSet("des_tipo_coor")
        'ComboBox
        mytext = "Select des_tipo_coor, leg_tipo_coor from des_tipo_coor"
        'ComboBox
        da_gen = New OleDb.OleDbDataAdapter(mytext, myconn)
        ' Fill opens and closes its own connection from myconn, so myobjconn and myobjreader are
        ' not affected.
        da_gen.Fill(ds_gen, "des_tipo_coor")
        If myPL = "P" Then
            Con_P.CBmodcoor.DataSource = ds_gen.Tables("des_tipo_coor")
            Con_P.CBmodcoor.DisplayMember = "des_tipo_coor"
            Con_P.CBmodcoor.ValueMember = "leg_tipo_coor"
            ' Index -1 leaves the combo blank after binding rather than showing the first row.
            Con_P.CBmodcoor.SelectedIndex = -1
        Else
            If myPL = "L" Then
                Con_L.CBmodcoor.DataSource = ds_gen.Tables("des_tipo_coor")
                Con_L.CBmodcoor.DisplayMember = "des_tipo_coor"
                Con_L.CBmodcoor.ValueMember = "leg_tipo_coor"
                Con_L.CBmodcoor.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the quota method combo, point side only. Its table uses the same column names as the
    ''' coordinate table, so set_sitip_obj can apply the same DisplayMember switch to both combos.
    ''' </summary>
    Public Sub caricaCBmodquo()
        Dim mytext As String
        inuller = 1
        ds_gen = New DataSet("des_tipo_quota")
        '''''''''
        'ComboBox
        mytext = "Select des_tipo_coor, leg_tipo_coor from des_tipo_quota"
        'ComboBox
        da_gen = New OleDb.OleDbDataAdapter(mytext, myconn)
        da_gen.Fill(ds_gen, "des_tipo_quota")
        Con_P.CBmodquo.DataSource = ds_gen.Tables("des_tipo_quota")
        Con_P.CBmodquo.DisplayMember = "des_tipo_coor"
        Con_P.CBmodquo.ValueMember = "leg_tipo_coor"
        Con_P.CBmodquo.SelectedIndex = -1
    End Sub
    ''' <summary>
    ''' Lists the distinct investigation classes that appear in ANA_Parametri for the current kind.
    ''' Each class is joined to its description on the class code.
    ''' </summary>
    Public Sub caricaCBclaInd()
        Dim mytext As String
        inuller = 1
        mytext = "Select distinct id_cla, des_classe_indagine "
        mytext = mytext & "FROM ANA_Parametri as a, DES_classe_indagine as b "
        mytext = mytext & "WHERE a.id_gen = '" & myPL & "' "
        ' The join is written as a comma join with the matching condition in the WHERE clause.
        mytext = mytext & "AND b.sig_classe_indagine = a.id_cla"
        inuller = 1
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ds_gen = New DataSet("des_classe_indagine")
        'ComboBox
        da_gen = New OleDb.OleDbDataAdapter(mytext, myconn)
        da_gen.Fill(ds_gen, "des_classe_indagine")
        '''''''''
        If myPL = "P" Then
            ' The combo shows the class description and keeps id_cla as its value. set_indap_obj
            ' searches id_cla to select a stored class.
            Con_P.CBclaInd.DataSource = ds_gen.Tables("des_classe_indagine")
            Con_P.CBclaInd.DisplayMember = "des_classe_indagine"
            Con_P.CBclaInd.ValueMember = "id_cla"
            Con_P.CBclaInd.SelectedIndex = -1
        Else
            If myPL = "L" Then
                Con_L.CBclaInd.DataSource = ds_gen.Tables("des_classe_indagine")
                Con_L.CBclaInd.DisplayMember = "des_classe_indagine"
                Con_L.CBclaInd.ValueMember = "id_cla"
                Con_L.CBclaInd.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists the investigation types for the current kind. The list is narrowed to the current
    ''' class when the class box holds a code; an empty class box lists every type for the kind.
    ''' </summary>
    Public Sub caricaCBtipInd()
        Dim mytext As String
        inuller = 1
        mytext = "Select distinct id_tip, des_tipo_indagine "
        mytext = mytext & "FROM DES_tipo_indagine as b, ANA_Parametri as a "
        mytext = mytext & "WHERE a.id_gen = '" & myPL & "' "
        If myPL = "P" Then
            If Con_P.classe_ind.Text <> "" Then
                ' Replace doubles each single quote so the value stays inside the SQL literal: O'K
                ' becomes 'O''K'.
                mytext = mytext & "AND a.id_cla = '" & Replace(Con_P.classe_ind.Text, "'", "''") & "' "
            End If
        Else
            If myPL = "L" Then
                If Con_L.classe_ind.Text <> "" Then
                    mytext = mytext & "AND a.id_cla = '" & Replace(Con_L.classe_ind.Text, "'", "''") & "' "
                End If
            End If
        End If

        ' The join on the type code is appended last because it always applies, whichever filters
        ' came before it.
        mytext = mytext & "AND b.sig_tipo_indagine = a.id_tip"
        inuller = 1
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ds_gen = New DataSet("des_tipo_indagine")
        'ComboBox
        da_gen = New OleDb.OleDbDataAdapter(mytext, myconn)
        da_gen.Fill(ds_gen, "des_tipo_indagine")
        '''''''''
        If myPL = "P" Then
            Con_P.CBtipInd.DataSource = ds_gen.Tables("des_tipo_indagine")
            Con_P.CBtipInd.DisplayMember = "des_tipo_indagine"
            Con_P.CBtipInd.ValueMember = "id_tip"
            Con_P.CBtipInd.SelectedIndex = -1
        Else
            If myPL = "L" Then
                Con_L.CBtipInd.DataSource = ds_gen.Tables("des_tipo_indagine")
                Con_L.CBtipInd.DisplayMember = "des_tipo_indagine"
                Con_L.CBtipInd.ValueMember = "id_tip"
                Con_L.CBtipInd.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists the parameter types for the current kind, narrowed by class and by type when those
    ''' boxes are filled. It also fetches val_min and val_max, which feed CBbounds.
    ''' </summary>
    Public Sub caricaCBtipPar()
        Dim mytext As String
        inuller = 1
        mytext = "Select distinct id_par, descr_par, val_min, val_max "
        mytext = mytext & "FROM DES_parametri as b, ANA_Parametri as a "
        mytext = mytext & "WHERE a.id_gen = '" & myPL & "' "
        If myPL = "P" Then
            If Con_P.classe_ind.Text <> "" Then
                mytext = mytext & "AND a.id_cla = '" & Replace(Con_P.classe_ind.Text, "'", "''") & "' "
            End If
            If Con_P.tipo_ind.Text <> "" Then
                mytext = mytext & "AND a.id_tip = '" & Replace(Con_P.tipo_ind.Text, "'", "''") & "' "
            End If
        Else
            If myPL = "L" Then
                If Con_L.classe_ind.Text <> "" Then
                    mytext = mytext & "AND a.id_cla = '" & Replace(Con_L.classe_ind.Text, "'", "''") & "' "
                End If
                If Con_L.tipo_ind.Text <> "" Then
                    mytext = mytext & "AND a.id_tip = '" & Replace(Con_L.tipo_ind.Text, "'", "''") & "' "
                End If
            End If
        End If

        mytext = mytext & "AND b.tipo_par = a.id_par"
        inuller = 1
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ds_gen = New DataSet("des_parametri")
        'ComboBox
        da_gen = New OleDb.OleDbDataAdapter(mytext, myconn)
        da_gen.Fill(ds_gen, "des_parametri")
        '''''''''
        Dim myind As Integer
        If myPL = "P" Then
            Con_P.CBtipPar.DataSource = ds_gen.Tables("des_parametri")
            Con_P.CBtipPar.DisplayMember = "descr_par"
            Con_P.CBtipPar.ValueMember = "id_par"
            Con_P.CBtipPar.SelectedIndex = -1
            ' CBbounds is bound to the same DataTable, so set_parap_obj can copy CBtipPar's index
            ' into it to show the matching bounds.
            Con_P.CBbounds.DataSource = ds_gen.Tables("des_parametri")
            Con_P.CBbounds.DisplayMember = "val_min"
            Con_P.CBbounds.ValueMember = "val_max"
            Con_P.CBbounds.SelectedIndex = -1
        Else
            If myPL = "L" Then
                Con_L.CBtipPar.DataSource = ds_gen.Tables("des_parametri")
                Con_L.CBtipPar.DisplayMember = "descr_par"
                Con_L.CBtipPar.ValueMember = "id_par"
                Con_L.CBtipPar.SelectedIndex = -1
                Con_L.CBbounds.DataSource = ds_gen.Tables("des_parametri")
                Con_L.CBbounds.DisplayMember = "val_min"
                Con_L.CBbounds.ValueMember = "val_max"
                Con_L.CBbounds.SelectedIndex = -1
                ' Linear side only. If the first entry reads exactly "-------", Panel9 and Label66
                ' are shown in front. Otherwise they are hidden and Panel9 is sent back.
                ' FindStringExact returns 0 only when that first row matches.
                myind = Con_L.CBtipPar.FindStringExact("-------")
                If myind = 0 Then
                    Con_L.Panel9.Visible = True
                    Con_L.Panel9.BringToFront()
                    Con_L.Label66.Visible = True
                Else
                    Con_L.Panel9.Visible = False
                    Con_L.Panel9.SendToBack()
                    Con_L.Label66.Visible = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the lithology list that set_parap_obj shows in place of the value box for "L" and
    ''' "LID" types.
    ''' </summary>
    Public Sub caricaCBvalore()
        Dim mytext As String
        mytext = "Select id_s_lito, des_s_lito from DES_strati_lito "
        inuller = 1
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ds_gen = New DataSet("des_strati_lito")
        'ComboBox
        da_gen = New OleDb.OleDbDataAdapter(mytext, myconn)
        da_gen.Fill(ds_gen, "des_strati_lito")
        '''''''''
        If myPL = "P" Then
            Con_P.CBvalore.DataSource = ds_gen.Tables("des_strati_lito")
            Con_P.CBvalore.DisplayMember = "des_s_lito"
            Con_P.CBvalore.ValueMember = "id_s_lito"
            Con_P.CBvalore.SelectedIndex = -1
        Else
            If myPL = "L" Then
                Con_L.CBvalore.DataSource = ds_gen.Tables("des_strati_lito")
                Con_L.CBvalore.DisplayMember = "des_s_lito"
                Con_L.CBvalore.ValueMember = "id_s_lito"
                Con_L.CBvalore.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the measurement reliability combo. The DataSet and DataTable are named des_att_misura,
    ''' while the query reads DES_aff_misura. Only the Tables lookup has to match the Fill name.
    ''' </summary>
    Public Sub caricaCBattmis()
        Dim mytext As String
        mytext = "Select id_aff_mis, des_aff_mis from DES_aff_misura "
        inuller = 1
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ds_gen = New DataSet("des_att_misura")
        'ComboBox
        da_gen = New OleDb.OleDbDataAdapter(mytext, myconn)
        da_gen.Fill(ds_gen, "des_att_misura")
        '''''''''
        If myPL = "P" Then
            Con_P.CBattmis.DataSource = ds_gen.Tables("des_att_misura")
            Con_P.CBattmis.DisplayMember = "des_aff_mis"
            Con_P.CBattmis.ValueMember = "id_aff_mis"
            Con_P.CBattmis.SelectedIndex = -1
        Else
            If myPL = "L" Then
                Con_L.CBattmis.DataSource = ds_gen.Tables("des_att_misura")
                Con_L.CBattmis.DisplayMember = "des_aff_mis"
                Con_L.CBattmis.ValueMember = "id_aff_mis"
                Con_L.CBattmis.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the key range limits from the Limiti table and works out the next site key within the
    ''' range for the given kind. The result, or -999 on any refusal, is left in myid.
    ''' </summary>
    Public Sub controlla_maxid(ByVal tiposito As String)
        Dim minp, maxp, minl, maxl As Integer
        Dim newid As Integer
        Dim mysql As String
        mysql = "select minp,maxp,minl,maxl from Limiti;"
        If seleDB(mysql) Then
            myobjreader.Read()
            ' Only the first Limiti row is read, and each limit is converted implicitly to
            ' Integer.
            minp = myobjreader.GetValue(0)
            maxp = myobjreader.GetValue(1)
            minl = myobjreader.GetValue(2)
            maxl = myobjreader.GetValue(3)
            ' Any limit still at zero means the key ranges have not been set. The method shows a
            ' message and leaves here with myid at -999.
            If minp = 0 Or maxp = 0 Or minl = 0 Or maxl = 0 Then
                MsgBox("I limiti di chiave non sono stati impostati, fare prima l'operazione di amministrazione", vbOKOnly)
                myid = -999
                Exit Sub
            End If
        Else
            MsgBox("Errore nella lettura dei Limiti di chiave", vbOKOnly)
            ' A failed read of Limiti also leaves with myid at -999.
            myid = -999
            Exit Sub
        End If
        ' Say minp is 1000 and maxp is 1999. An empty table gives NULL, so newid stays at 1000. A
        ' largest key of 1500 gives 1501. A largest key of 1999 gives 2000, which exceeds maxp, so
        ' the message is shown and the result is -999.
        If tiposito = "P" Then
            mysql = "select max(pkey_spu) from Sito_Puntuale"
            newid = minp
        ElseIf tiposito = "L" Then
            mysql = "select max(pkey_sln) from Sito_lineare"
            newid = minl
        End If
        If seleDB(mysql) Then
            myobjreader.Read()
            ' MAX always returns one row, holding NULL when the table is empty. The null test
            ' keeps the range start in that case.
            If myobjreader.HasRows AndAlso Not IsDBNull(myobjreader.GetValue(0)) Then
                newid = myobjreader.GetValue(0) + 1
            End If
        End If
        If (tiposito = "P") And (newid > maxp) Then
            MsgBox("Superato il limite massimo del valore impostato per l'ID dei Siti Puntuali", vbOKOnly)
            newid = -999
        ElseIf (tiposito = "L") And (newid > maxl) Then
            MsgBox("Superato il limite massimo del valore impostato per l'ID dei Siti Lineari", vbOKOnly)
            newid = -999
        End If
        ' Callers can tell a refused key by the value -999.
        myid = newid
    End Sub
    ''' <summary>
    ''' Counts the distinct parameter types that ANA_Parametri allows for the current kind, class
    ''' and type, using GROUP BY id_par. The count goes to nreca and the last type read to mypar.
    ''' </summary>
    Public Sub UnicoTipoPar()
        Dim mysql As String
        mysql = "SELECT id_par FROM ANA_Parametri WHERE"
        mysql = mysql & " id_gen = '" & myPL & "'"
        If myPL = "P" Then
            ' Unlike caricaCBtipInd, both filters are always added. An empty class or type box
            ' therefore matches only rows with an empty code.
            mysql = mysql & " AND id_cla = '" & Replace(Con_P.classe_ind.Text, "'", "''") & "'"
            mysql = mysql & " AND id_tip = '" & Replace(Con_P.tipo_ind.Text, "'", "''") & "'"
        Else
            mysql = mysql & " AND id_cla = '" & Replace(Con_L.classe_ind.Text, "'", "''") & "'"
            mysql = mysql & " AND id_tip = '" & Replace(Con_L.tipo_ind.Text, "'", "''") & "'"
        End If
        mysql = mysql & " group by id_par;"
        If seleDB(mysql) Then
            Try
                ' nreca is reset only when the query succeeds. When seleDB fails, nreca and mypar
                ' keep their previous values.
                nreca = 0
                While myobjreader.Read
                    ' GetString requires a text column. Any other value throws into the Catch
                    ' below, leaving the count so far.
                    mypar = myobjreader.GetString(0)
                    nreca = nreca + 1
                End While
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        ' Closing here frees the connection; the u_mis call in set_parap_obj reopens it.
        myobjconn.Close()
    End Sub
    ''' <summary>
    ''' Returns the unit of measure for the type in the tipo_par box of the form chosen by orig,
    ''' taking the first matching row; NULL gives "". For an orig other than "P" or "L" no WHERE is
    ''' added, so the first row of the whole table is used.
    ''' </summary>
    Public Function u_mis(ByVal orig As String) As String
        Dim mysql As String
        Dim numis As String = ""
        mysql = "Select u_misura FROM DES_Parametri "
        If orig = "P" Then
            mysql = mysql & "WHERE tipo_par = '" & Replace(Con_P.tipo_par.Text, "'", "''") & "'"
        End If
        If orig = "L" Then
            mysql = mysql & "WHERE tipo_par = '" & Replace(Con_L.tipo_par.Text, "'", "''") & "'"
        End If
        If seleDB(mysql) Then
            Try
                ' When no row matches, Read returns False and GetValue throws. The message is
                ' shown and "" is returned.
                myobjreader.Read()
                If IsDBNull(myobjreader.GetValue(0)) Then
                    numis = ""
                Else
                    numis = myobjreader.GetValue(0)
                End If
                ' Assigning to the function name sets the same value that the final Return passes
                ' back.
                u_mis = numis
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return numis
            End Try
        End If
        Return numis
    End Function
    Public Function toval(ByVal mystr As String) As String
        Dim pt As Integer = 0
        ' Only the first occurrence of sepc is replaced. With sepc "," and sepsys ".", "1,234,5"
        ' becomes "1.234,5". A string without sepc is returned unchanged.
        pt = InStr(mystr, sepc)
        If pt > 0 Then
            ' Mid from pt + 1 for Len - pt characters is everything after the separator. For
            ' "3,5", pt is 2, so Mid("3,5", 3, 1) is "5".
            Return Mid(mystr, 1, pt - 1) & sepsys & Mid(mystr, pt + 1, Len(mystr) - pt)
        Else
            Return mystr
        End If
    End Function
End Module
