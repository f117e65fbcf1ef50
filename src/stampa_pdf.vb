' Builds PDF printouts from an OleDb database behind a Windows form. The user picks one of five
' print kinds with radio buttons, chooses a site and an investigation in two list views, and
' presses Button1, which writes mypdf.pdf in the executable's folder and opens it. Button1_Click
' fills the position table f_p with one set_lincol_* routine, resets the paging counters through
' set_local, and then runs one stmp_* routine. Each stmp_* reads database rows into f_val and
' loads its images through an image_* routine. It calls the matching page_* routine whenever
' ch_page is 0, and that routine draws the repeated page content and the header from f_val. Record
' rows are then written at f_p positions, moved down by nr_block times my_block_height.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Public Class stampa_pdf
    ''' <summary>
    ''' Folder of the executable. The output PDF and every GIF loaded by the image_* routines are
    ''' resolved against it.
    ''' </summary>
    Dim mypath As String = Application.StartupPath()
    ''' <summary>
    ''' Text values shared between the stmp_* routines that fill them and the page_* routines that
    ''' print them as page header. What a slot means depends on the print kind: in point prints,
    ''' slots 0..12 are site columns 0..12 and slots 13..27 are investigation columns 1..15. In the
    ''' curve print, slots 0..14 are investigation columns and slots 15..27 are parameter columns.
    ''' No shown routine goes past index 27 of the 51 slots.
    ''' </summary>
    Dim f_val(50) As String
    ''' <summary>
    ''' Drawing positions in PDF points, with the origin at the bottom-left corner, filled by one
    ''' set_lincol_* routine per print. For header slots, f_p(i) is where f_val(i) is drawn. The
    ''' upper indices hold the positions of the top record block. Point stores Integer coordinates,
    ''' so each Decimal constant is converted when it is assigned.
    ''' </summary>
    Dim f_p(50) As Point
    ''' <summary>
    ''' Column X coordinates in points, measured from the left edge of an A4 page that is 595 wide.
    ''' The b variants lie between their neighbours, for example col03b = 241 between 218 and 262.
    ''' col11 and col12 fall back inside the range of the others.
    ''' </summary>
    Dim col01 As Decimal = 154
    Dim col02 As Decimal = 199
    Dim col03 As Decimal = 218
    Dim col03b As Decimal = 241
    Dim col04 As Decimal = 262
    Dim col04b As Decimal = 272
    Dim col05 As Decimal = 288
    Dim col05b As Decimal = 312
    Dim col06 As Decimal = 346
    Dim col07 As Decimal = 358
    Dim col08 As Decimal = 420
    Dim col09 As Decimal = 492
    Dim col10 As Decimal = 509
    Dim col11 As Decimal = 198
    Dim col12 As Decimal = 346
    ''' <summary>
    ''' Line Y coordinates in points, measured up from the bottom edge of a page that is 842 high,
    ''' so they decrease down the page. The b variants lie between their neighbours, for example
    ''' lin07b = 617 between 637 and 604.
    ''' </summary>
    Dim lin01 As Decimal = 718
    Dim lin02 As Decimal = 704
    Dim lin03 As Decimal = 691
    Dim lin04 As Decimal = 677
    Dim lin05 As Decimal = 664
    Dim lin06 As Decimal = 650
    Dim lin07 As Decimal = 637
    Dim lin07b As Decimal = 617
    Dim lin08 As Decimal = 604
    Dim lin09 As Decimal = 591
    Dim lin10 As Decimal = 578
    Dim lin11 As Decimal = 565
    Dim lin12 As Decimal = 551
    Dim lin12b As Decimal = 537
    Dim lin13 As Decimal = 518
    Dim lin14 As Decimal = 505
    Dim lin15 As Decimal = 491
    Dim lin16 As Decimal = 478
    Dim lin17 As Decimal = 463
    Dim lin18 As Decimal = 450
    ''' <summary>
    ''' ch_page = 0 means the next record must open a new page; page_ip and page_il set it to 1, and
    ''' stmp_curve sets it after page_pp. nr_block is the slot of the next record block on the
    ''' current page. nr_page counts pages for the footer and tells page_* whether a text block must
    ''' be closed first.
    ''' </summary>
    Dim ch_page, nr_block, nr_page As Integer

    ''' <summary>
    ''' Vertical step in points between record blocks and between the sf05 background bands.
    ''' set_local sets it to 72 for site, investigation and parameter prints, and to 47 for the
    ''' curve print.
    ''' </summary>
    Dim my_block_height As Decimal
    ''' <summary>
    ''' Readers for site, investigation, parameter and curve rows. The print routines use only the
    ''' row reached by Read() and replace each reader with the next query on that table.
    ''' </summary>
    Dim myor_s, myor_i, myor_p, myor_c As OleDb.OleDbDataReader
    ''' <summary>
    ''' Base font created with the library defaults; every string on the page is drawn with it at 7
    ''' or 8 points.
    ''' </summary>
    Dim Font0 As BaseFont = BaseFont.CreateFont
    ''' <summary>
    ''' The six page images, loaded by an image_* routine and added again to every page by page_*.
    ''' sf05 is the band drawn behind each record block, and it is moved before every Add.
    ''' </summary>
    Dim sf01, sf02, sf03, sf04, sf05, sf06 As iTextSharp.text.Image
    ''' <summary>
    ''' Text of the record column being written. It is set to an empty string first, so a DBNull
    ''' column prints nothing.
    ''' </summary>
    Dim myst As String

    ''' <summary>
    ''' Resets the print choice while inuller is 1, so the radio and list handlers ignore the
    ''' changes. Button1 stays disabled until a list load enables it. It then opens myobjconn, on
    ''' which every ExecuteReader in the print routines runs.
    ''' </summary>
    Private Sub stampa_pdf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        inuller = 1
        rb1.Checked = False
        rb2.Checked = False
        rb3.Checked = False
        rb4.Checked = False
        rb5.Checked = False
        Button1.Enabled = False
        TSS_stampa.Text = "Selezionare il tipo di stampa desiderata"
        inuller = 0
        OpenDB()
        If myobjconn.State <> ConnectionState.Open Then
            myobjconn.Open()
        End If

    End Sub

    ''' <summary>
    ''' Closes the reader connection opened in Load.
    ''' </summary>
    Private Sub stampa_pdf_formclosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        myobjconn.Close()
    End Sub


    ''' <summary>
    ''' Runs the print for the checked radio button. Each branch sets the f_p layout and resets the
    ''' counters before the stmp_* call, because the page and record code reads both. nr_page = 0 is
    ''' what makes the first page_* call skip EndText and NewPage. rb1 and rb4 share the point
    ''' layout and rb3 and rb5 the linear one; only the curve print steps blocks by 47.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If rb1.Checked = True Then
            set_lincol_ip()
            set_local(0, 0, 0, 72)
            stmp_parpu()
        ElseIf rb2.Checked = True Then
            set_lincol_pp()
            set_local(0, 0, 0, 47)
            stmp_curve()
        ElseIf rb3.Checked = True Then
            set_lincol_il()
            set_local(0, 0, 0, 72)
            stmp_parln()
        ElseIf rb4.Checked = True Then
            set_lincol_ip()
            set_local(0, 0, 0, 72)
            stmp_tparpu()
        ElseIf rb5.Checked = True Then
            set_lincol_il()
            set_local(0, 0, 0, 72)
            stmp_tparln()

        End If

    End Sub

    ''' <summary>
    ''' Point print of one investigation: loads Sito_Puntuale into lv1, selects the first site,
    ''' loads that site's investigations into lv2, then shows both lists.
    ''' </summary>
    Private Sub rb1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb1.CheckedChanged
        If rb1.Checked = True And inuller = 0 Then
            carica_liste("P", "P")
            lv1.Visible = True
            lv2.Visible = True
            Label1.Visible = True
            Label2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The curve print needs the same site and investigation choice as rb1, so it loads the same
    ''' two lists.
    ''' </summary>
    Private Sub rb2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb2.CheckedChanged
        If rb2.Checked = True And inuller = 0 Then
            carica_liste("P", "P")
            lv1.Visible = True
            lv2.Visible = True
            Label1.Visible = True
            Label2.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Linear print of one investigation: loads Sito_lineare into lv1 and the first site's
    ''' Indagini_lineari into lv2.
    ''' </summary>
    Private Sub rb3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb3.CheckedChanged
        If rb3.Checked = True And inuller = 0 Then
            carica_liste("L", "L")
            lv1.Visible = True
            lv2.Visible = True
            Label1.Visible = True
            Label2.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Print of all point sites: loads only lv1, which enables Button1 when at least one site
    ''' exists. Both lists are hidden because stmp_tparpu walks every site by itself.
    ''' </summary>
    Private Sub rb4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb4.CheckedChanged
        If rb4.Checked = True And inuller = 0 Then
            carica_liste("P", "")
            lv1.Visible = False
            lv2.Visible = False
            Label1.Visible = False
            Label2.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Print of all linear sites: loads only lv1 to check that sites exist and enable Button1. The
    ''' lists stay hidden because stmp_tparln reads every site itself.
    ''' </summary>
    Private Sub rb5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb5.CheckedChanged
        If rb5.Checked = True And inuller = 0 Then
            carica_liste("L", "")
            lv1.Visible = False
            lv2.Visible = False
            Label1.Visible = False
            Label2.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' slb1 picks the site table reloaded into lv1: "P" for point, "L" for linear, anything else
    ''' leaves lv1 as it is. slb2 picks the investigation table loaded into lv2 for the site
    ''' selected in lv1; "" means the print needs sites only. inuller stays 1 throughout, so
    ''' selecting the first lv1 item does not re-enter through lv1_SelectedIndexChanged. The
    ''' explicit slb2 step loads lv2 instead.
    ''' </summary>
    Private Sub carica_liste(ByVal slb1 As String, ByVal slb2 As String)
        inuller = 1
        ' The status text depends on whether the print needs a selection: rb4 and rb5 only need
        ' the button.
        If rb4.Checked = True Or rb5.Checked = True Then
            TSS_stampa.Text = "Premere il pulsante stampa oppure selezionare altro tipo di stampa"
        Else
            TSS_stampa.Text = "Per ordinare i risultati fare click sulla testata delle colonne, oppure selezionare altro tipo di stampa"
        End If

        If slb1 = "P" Then
            ' ListView.Clear removes columns as well as items, so both columns are added again on
            ' every reload.
            lv1.Clear()
            Dim mycom1 As String
            mycom1 = "SELECT id_spu, pkey_spu FROM Sito_Puntuale"
            ds_siti = New DataSet("Sito_Puntuale")
            ' The adapter works on myconn. Fill opens a closed connection for the call and closes
            ' it again, unlike the readers on myobjconn.
            da_siti = New OleDb.OleDbDataAdapter(mycom1, myconn)
            da_siti.Fill(ds_siti, "Sito_Puntuale")
            Dim dtb01 As New DataTable
            dtb01 = ds_siti.Tables("Sito_Puntuale")
            lv1.GridLines = True
            lv1.Columns.Add("ID_SPU")
            lv1.Columns.Add("PKEY_SPU")

            lv1.Columns(0).Width = 120
            lv1.Columns(1).Width = 100
            lv1.Columns(1).TextAlign = HorizontalAlignment.Right


            ' Each row becomes one item: its text is the id column and subitem 1 holds the key.
            ' Every later query reads the key from SubItems(1), so the column order must stay.
            If ds_siti.Tables("Sito_Puntuale").Rows.Count > 0 Then

                Dim Riga As DataRow
                Dim nome As String
                Dim lvx As ListViewItem
                For Each Riga In dtb01.Rows
                    nome = Riga.Item("id_spu")
                    lvx = New ListViewItem(nome)
                    nome = Riga.Item("pkey_spu").ToString
                    lvx.SubItems.Add(nome)
                    lv1.Items.Add(lvx)
                Next

            End If
            ' The first site is selected so the investigation step and the prints find a
            ' selection. With slb2 = "" the site list alone allows the print. An empty table only
            ' sets a message and leaves Button1 as it was.
            If lv1.Items.Count > 0 Then
                lv1.Items(0).Selected = True
                If slb2 = "" Then
                    Button1.Enabled = True
                End If
            Else
                TSS_stampa.Text = "Non sono stati inseriti siti"
            End If


        ElseIf slb1 = "L" Then
            lv1.Clear()
            Dim mycom1 As String
            mycom1 = "SELECT id_sln, pkey_sln FROM Sito_lineare"
            ds_siti = New DataSet("Sito_Lineare")
            da_siti = New OleDb.OleDbDataAdapter(mycom1, myconn)
            da_siti.Fill(ds_siti, "Sito_Lineare")
            Dim dtb01 As New DataTable
            dtb01 = ds_siti.Tables("Sito_Lineare")
            lv1.GridLines = True
            lv1.Columns.Add("ID_SLN")
            lv1.Columns.Add("PKEY_SLN")

            lv1.Columns(0).Width = 120
            lv1.Columns(1).Width = 100
            lv1.Columns(1).TextAlign = HorizontalAlignment.Right

            ' The lookup spells the table name differently from the Fill call. DataTableCollection
            ' falls back to a case-insensitive match, so it finds the same table.
            If ds_siti.Tables("Sito_lineare").Rows.Count > 0 Then

                Dim Riga1 As DataRow
                Dim nome1 As String
                Dim lvx1 As ListViewItem

                For Each Riga1 In dtb01.Rows
                    nome1 = Riga1.Item("id_sln")
                    lvx1 = New ListViewItem(nome1)
                    nome1 = Riga1.Item("pkey_sln").ToString
                    lvx1.SubItems.Add(nome1)
                    lv1.Items.Add(lvx1)
                Next

            End If
            If lv1.Items.Count > 0 Then
                lv1.Items(0).Selected = True
                If slb2 = "" Then
                    Button1.Enabled = True
                End If
            Else
                TSS_stampa.Text = "Non sono stati inseriti siti"
            End If
        End If

        If slb2 = "P" Then
            lv2.Clear()
            ' With nothing selected in lv1, the query runs with the key "0".
            Dim contr_sit1 As String = "0"
            If lv1.SelectedItems.Count > 0 Then
                contr_sit1 = lv1.SelectedItems(0).SubItems(1).Text
            End If
            Dim mycom3 As String
            mycom3 = "Select id_indpu, pkey_indpu from Indagini_puntuali where pkey_spu = ?"
            ds_inda = New DataSet("Indagini_Puntuali")
            da_inda = New OleDb.OleDbDataAdapter(mycom3, myconn)
            ' OleDb parameters are positional: "?" only stands for the single placeholder, and the
            ' order of the AddWithValue calls must match the placeholders.
            da_inda.SelectCommand.Parameters.AddWithValue("?", contr_sit1)
            da_inda.Fill(ds_inda, "Indagini_Puntuali")
            Dim dtb02 As New DataTable
            dtb02 = ds_inda.Tables("Indagini_Puntuali")
            lv2.GridLines = True
            lv2.Columns.Add("ID_INDPU")
            lv2.Columns.Add("PKEY_INDPU")

            lv2.Columns(0).Width = 120
            lv2.Columns(1).Width = 100
            lv2.Columns(1).TextAlign = HorizontalAlignment.Right

            If ds_inda.Tables("Indagini_Puntuali").Rows.Count > 0 Then

                Dim Riga2 As DataRow
                Dim nome2 As String
                Dim lvx2 As ListViewItem

                For Each Riga2 In dtb02.Rows
                    nome2 = Riga2.Item("id_indpu")
                    lvx2 = New ListViewItem(nome2)
                    nome2 = Riga2.Item("pkey_indpu").ToString
                    lvx2.SubItems.Add(nome2)
                    lv2.Items.Add(lvx2)
                Next

            End If

            ' Prints of kinds 1–3 read lv2's selected key. Button1 is therefore enabled only when
            ' an investigation was found and selected, and disabled otherwise.
            If lv2.Items.Count > 0 Then
                lv2.Items(0).Selected = True
                Button1.Enabled = True
            Else
                TSS_stampa.Text = "Non esistono indagini nel database per questa ricerca"
                Button1.Enabled = False
            End If


        ElseIf slb2 = "L" Then
            lv2.Clear()
            Dim contr_sit1 As String = "0"

            If lv1.SelectedItems.Count > 0 Then
                contr_sit1 = lv1.SelectedItems(0).SubItems(1).Text
            End If

            Dim mycom3 As String
            mycom3 = "Select id_indln, pkey_indln from Indagini_lineari where pkey_sln = ?"
            ds_inda = New DataSet("Indagini_lineari")
            da_inda = New OleDb.OleDbDataAdapter(mycom3, myconn)
            da_inda.SelectCommand.Parameters.AddWithValue("?", contr_sit1)
            da_inda.Fill(ds_inda, "Indagini_lineari")
            Dim dtb02 As New DataTable
            dtb02 = ds_inda.Tables("Indagini_lineari")
            lv2.GridLines = True
            lv2.Columns.Add("id_indln")
            lv2.Columns.Add("pkey_indln")

            lv2.Columns(0).Width = 120
            lv2.Columns(1).Width = 100
            lv2.Columns(1).TextAlign = HorizontalAlignment.Right

            If ds_inda.Tables("Indagini_lineari").Rows.Count > 0 Then

                Dim Riga3 As DataRow
                Dim nome3 As String
                Dim lvx3 As ListViewItem

                For Each Riga3 In dtb02.Rows
                    nome3 = Riga3.Item("id_indln")
                    lvx3 = New ListViewItem(nome3)
                    nome3 = Riga3.Item("pkey_indln").ToString
                    lvx3.SubItems.Add(nome3)
                    lv2.Items.Add(lvx3)
                Next

            End If
            If lv2.Items.Count > 0 Then
                lv2.Items(0).Selected = True
                Button1.Enabled = True
            Else
                ' Reached when the selected linear site has no investigations. The button is
                ' disabled because stmp_parln would have no lv2 row to read.
                TSS_stampa.Text = "Non esistono indagini nel database per questa ricerca"
                Button1.Enabled = False
            End If
        End If
        ' Set back to 0 only after both lists are filled, so the selection handlers react again.
        inuller = 0

    End Sub

    ''' <summary>
    ''' Prints one investigation of a point site. The site chosen in lv1 goes into f_val(0..12) and
    ''' the investigation chosen in lv2 into f_val(13..27), so page_ip can print both as the header
    ''' of every page. Each parameter of the investigation is then written as a block of 13 values,
    ''' six blocks per page.
    ''' </summary>
    Private Sub stmp_parpu()

        Dim mylen As Decimal = 5


        ' With zero margins, the absolute coordinates in f_p and in image_* map straight onto the
        ' page.
        Dim doc As New Document(PageSize.A4, 0.0F, 0.0F, 0.0F, 0.0F) 'tolgo i margini
        'Creazione del documento
        Dim objwrit As PdfWriter
        Dim strfilepdf As String = Path.Combine(mypath, "mypdf.pdf")
        Dim filepdf As FileStream
        ' FileMode.Create truncates an existing mypdf.pdf. If the program opened by a previous
        ' print still holds the file, the stream cannot be created and the user is asked to close
        ' it. All five prints write the same file name.
        Try
            filepdf = New FileStream(strfilepdf, FileMode.Create)
            objwrit = PdfWriter.GetInstance(doc, filepdf)
        Catch ex As Exception
            MsgBox("Chiudere la finestra di stampa prima di produrre una nuova")
            Exit Sub
        End Try
        ' Apro il documento
        doc.Open()
        ' DirectContent draws at absolute coordinates, apart from the document flow; all text in
        ' these prints goes through it.
        Dim cb As PdfContentByte = objwrit.DirectContent
        doc.SetPageSize(PageSize.A4)

        'carico l'immagine
        image_ip(doc)

        Dim cmd As OleDb.OleDbCommand
        Dim mycom10 As String
        mycom10 = "SELECT * from Sito_Puntuale where pkey_spu = ?"
        cmd = New OleDb.OleDbCommand(mycom10, myobjconn)
        ' Takes the key from subitem 1 of the selected site; Read() moves to the first matching
        ' row only.
        cmd.Parameters.AddWithValue("?", lv1.SelectedItems(0).SubItems(1).Text)
        myor_s = cmd.ExecuteReader
        myor_s.Read()

        ' Site columns 0..12 go unchanged into f_val(0..12). DBNull becomes an empty string, so
        ' page_ip draws nothing for it.
        For i As Integer = 0 To 12

            f_val(i) = ""
            If Not IsDBNull(myor_s.GetValue(i)) Then
                f_val(i) = myor_s.GetValue(i)
            End If
        Next
        Dim mycom20 As String
        mycom20 = "SELECT * from Indagini_Puntuali where pkey_indpu = ?"
        cmd = New OleDb.OleDbCommand(mycom20, myobjconn)
        cmd.Parameters.AddWithValue("?", lv2.SelectedItems(0).SubItems(1).Text)
        myor_i = cmd.ExecuteReader
        myor_i.Read()

        ' Investigation column 0 is skipped, so columns 1..15 land in f_val(13..27). For example,
        ' column 4 goes into f_val(16), which page_ip also prints in the footer.
        For i As Integer = 0 To 14

            f_val(i + 13) = ""
            If Not IsDBNull(myor_i.GetValue(i + 1)) Then
                f_val(i + 13) = myor_i.GetValue(i + 1)
            End If
        Next
        Dim dtb02 As New DataTable
        Dim dvw As New DataView
        Dim ds_ps As New DataSet

        Dim dap_s As OleDb.OleDbDataAdapter
        Dim mycom3 As String
        ' Only the id and the sort keys are fetched here. The view orders parameters by tipo_parpu
        ' and then pkey_parpu, and the loop re-reads each full row by id.
        mycom3 = "SELECT id_parpu, tipo_parpu, pkey_parpu from Parametri_puntuali where pkey_indpu = ?"
        dap_s = New OleDb.OleDbDataAdapter(mycom3, myconn)
        dap_s.SelectCommand.Parameters.AddWithValue("?", lv2.SelectedItems(0).SubItems(1).Text)

        ' Dispose in Finally releases the adapter even if Fill throws; the exception still
        ' propagates to the caller.
        Try
            dap_s.Fill(ds_ps, "Parametri_puntuali")
        Finally
            If Not dap_s Is Nothing Then
                dap_s.Dispose()
            End If
        End Try
        dtb02 = ds_ps.Tables("Parametri_puntuali")
        dvw = dtb02.DefaultView
        dvw.Sort = "tipo_parpu asc, pkey_parpu asc"

        ' nr_block starts at the top block. ch_page is still 0 from set_local, so the first
        ' parameter opens page 1.
        nr_block = 0
        Dim mydt As Integer = 0

        ' Enumerating a DataView yields DataRowView objects, which is why the id is read through
        ' CType.
        For Each view In dvw
            Dim mycom4 As String
            mycom4 = "SELECT * from Parametri_puntuali where id_parpu = ?"
            cmd = New OleDb.OleDbCommand(mycom4, myobjconn)
            cmd.Parameters.AddWithValue("?", CType(view, DataRowView)("id_parpu"))
            myor_p = cmd.ExecuteReader
            myor_p.Read()
            ' mydt records that at least one parameter exists, for the single-page fallback after
            ' the loop.
            mydt = 1

            ' A page break: page_ip draws the images and header and resets nr_block to 0.
            If ch_page = 0 Then

                page_ip(doc, cb)

            End If
            ' Parameter columns 1..13 go to f_p(28..40), moved down by nr_block * 72. For example,
            ' block 2 puts column 1 at Y = 505 - 144 = 361 and X = 154 + 5, because only the first
            ' column gets the extra indent.
            For i As Integer = 0 To 12

                mylen = 0
                If i = 0 Then
                    mylen = 5
                End If
                myst = ""
                If Not IsDBNull(myor_p.GetValue(i + 1)) Then
                    myst = myor_p.GetValue(i + 1)
                End If

                cb.SetFontAndSize(Font0, 8)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, myst, f_p(i + 28).X + mylen, f_p(i + 28).Y - nr_block * my_block_height, 0)
            Next
            ' After the sixth block a new page is requested. With 14 parameters, blocks 0..5 go on
            ' page 1, the next six on page 2 and the last two on page 3.
            nr_block = nr_block + 1
            If nr_block = 6 Then
                nr_block = 0
                ch_page = 0
            End If
        Next
        ' With no parameters, page_ip still runs once. The header is printed, and the text block
        ' that EndText closes below has been opened.
        If mydt = 0 Then
            page_ip(doc, cb)
        End If
        ' Closes the text block opened by the last page_* call; page_* closed each earlier one
        ' before NewPage.
        cb.EndText()
        ' Chiudo il documento
        doc.Close()
        ' The PDF library leaves its file open when the document is closed.
        filepdf.Close()
        ' Opens the finished file with the program the shell associates with it. If that program
        ' keeps the file open, the next print reaches the Catch above.
        System.Diagnostics.Process.Start(strfilepdf)

    End Sub

    ''' <summary>
    ''' Prints every point site with all its investigations and parameters. Sites come from one
    ''' reader. For each site, its investigations are loaded, and each one starts a fresh run of
    ''' pages whose header carries that investigation. Its parameters fill six blocks per page, as
    ''' in stmp_parpu.
    ''' </summary>
    Private Sub stmp_tparpu()

        Dim mylen As Decimal = 5

        Dim doc As New Document(PageSize.A4, 0.0F, 0.0F, 0.0F, 0.0F) 'tolgo i margini
        'Creazione del documento
        Dim objwrit As PdfWriter
        Dim strfilepdf As String = Path.Combine(mypath, "mypdf.pdf")
        Dim filepdf As FileStream
        Try
            filepdf = New FileStream(strfilepdf, FileMode.Create)
            objwrit = PdfWriter.GetInstance(doc, filepdf)
        Catch ex As Exception
            MsgBox("Chiudere la finestra di stampa prima di produrre una nuova")
            Exit Sub
        End Try
        ' Apro il documento
        doc.Open()
        Dim cb As PdfContentByte = objwrit.DirectContent
        doc.SetPageSize(PageSize.A4)

        'carico l'immagine
        image_ip(doc)

        Dim cmd As OleDb.OleDbCommand
        Dim mycom10 As String
        mycom10 = "SELECT * from Sito_Puntuale"
        cmd = New OleDb.OleDbCommand(mycom10, myobjconn)
        ' This reader stays open while the nested queries run for each site; the loop ends when
        ' Read returns False.
        myor_s = cmd.ExecuteReader

        ' For each site, f_val 0..12 is refilled. The investigation slots 13..27 are refilled by
        ' each investigation read, and cleared for a site without investigations.
        While myor_s.Read

            For i As Integer = 0 To 12

                f_val(i) = ""
                If Not IsDBNull(myor_s.GetValue(i)) Then
                    f_val(i) = myor_s.GetValue(i)
                End If
            Next


            Dim dtb02 As New DataTable
            Dim dvw As New DataView
            Dim dset As New DataSet
            Dim dap_s As OleDb.OleDbDataAdapter
            Dim mycom3 As String
            mycom3 = "SELECT id_indpu, pkey_indpu from Indagini_Puntuali where pkey_spu = ?"
            dap_s = New OleDb.OleDbDataAdapter(mycom3, myconn)
            ' f_val(0), site column 0, is the value matched against pkey_spu.
            dap_s.SelectCommand.Parameters.AddWithValue("?", f_val(0))

            Try
                dap_s.Fill(dset, "Indagini_Puntuali")
            Finally
                If Not dap_s Is Nothing Then
                    dap_s.Dispose()
                End If
            End Try

            Dim mydt As Integer = 0
            ' The empty Then branch leaves mydt at 0, which triggers the single header page after
            ' the loop.
            If dset.Tables("Indagini_Puntuali").Rows.Count = 0 Then
            Else

                dtb02 = dset.Tables("Indagini_Puntuali")
                dvw = dtb02.DefaultView
                dvw.Sort = "id_indpu asc, pkey_indpu asc"
                ch_page = 0
                mydt = 0
                For Each view As DataRowView In dvw
                    mydt = 1

                    ' The full investigation row is re-read by id_indpu. Its columns 1..15 replace
                    ' f_val(13..27) before any page for it is drawn, because page_ip prints them.
                    mycom3 = "SELECT * from Indagini_Puntuali where id_indpu = ?"
                    cmd = New OleDb.OleDbCommand(mycom3, myobjconn)
                    cmd.Parameters.AddWithValue("?", view("id_indpu"))
                    myor_i = cmd.ExecuteReader
                    myor_i.Read()

                    For i As Integer = 0 To 14

                        f_val(i + 13) = ""
                        If Not IsDBNull(myor_i.GetValue(i + 1)) Then
                            f_val(i + 13) = myor_i.GetValue(i + 1)
                        End If
                    Next
                    Dim dtb03 As New DataTable
                    Dim dvw1 As New DataView
                    Dim dset1 As New DataSet

                    mycom3 = "SELECT id_parpu, tipo_parpu, pkey_parpu from Parametri_puntuali where pkey_indpu = ?"
                    dap_s = New OleDb.OleDbDataAdapter(mycom3, myconn)
                    dap_s.SelectCommand.Parameters.AddWithValue("?", view("pkey_indpu"))

                    Try
                        dap_s.Fill(dset1, "Parametri_puntuali")
                    Finally
                        If Not dap_s Is Nothing Then
                            dap_s.Dispose()
                        End If
                    End Try
                    dtb03 = dset1.Tables("Parametri_puntuali")
                    dvw1 = dtb03.DefaultView
                    dvw1.Sort = "tipo_parpu asc, pkey_parpu asc"

                    ' Forces a page break before the first parameter of each investigation, since
                    ' the header shows this investigation's values. The blocks restart at the top.
                    ch_page = 0
                    nr_block = 0
                    Dim mydp02 As Integer = 0

                    For Each view1 As DataRowView In dvw1

                        mydp02 = 1
                        If ch_page = 0 Then

                            page_ip(doc, cb)

                        End If


                        ' Here the full parameter row is looked up by pkey_parpu rather than by
                        ' id_parpu.
                        mycom3 = "SELECT * from Parametri_puntuali where pkey_parpu = ?"
                        cmd = New OleDb.OleDbCommand(mycom3, myobjconn)
                        cmd.Parameters.AddWithValue("?", view1("pkey_parpu"))
                        myor_p = cmd.ExecuteReader
                        myor_p.Read()

                        For i As Integer = 0 To 12

                            mylen = 0
                            If i = 0 Then
                                mylen = 5
                            End If
                            myst = ""
                            ' The reader's default indexer returns the same Object as GetValue, so
                            ' DBNull is checked the same way.
                            If Not IsDBNull(myor_p(i + 1)) Then
                                myst = myor_p(i + 1)
                            End If

                            cb.SetFontAndSize(Font0, 8)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, myst, f_p(i + 28).X + mylen, f_p(i + 28).Y - nr_block * my_block_height, 0)

                        Next

                        ' Six blocks per page, as in stmp_parpu.
                        nr_block = nr_block + 1
                        If nr_block = 6 Then
                            nr_block = 0
                            ch_page = 0
                        End If
                    Next
                    ' An investigation without parameters still gets one page with its header.
                    If mydp02 = 0 Then
                        page_ip(doc, cb)
                    End If

                Next

            End If
            ' A site without investigations gets one page with its own header and empty
            ' investigation slots.
            If mydt = 0 Then
                ' Clears the investigation slots so that values from the previous site's last
                ' investigation do not appear on this site's page.
                For i As Integer = 13 To 27
                    f_val(i) = ""
                Next
                page_ip(doc, cb)
            End If
            ' Chiudo il documento
        End While
        ' One EndText for the whole document closes the text block of the last page drawn.
        cb.EndText()
        doc.Close()
        ' The PDF library leaves its file open when the document is closed.
        filepdf.Close()
        System.Diagnostics.Process.Start(strfilepdf)

    End Sub

    ''' <summary>
    ''' The linear counterpart of stmp_parpu. Site columns 0..13 go to f_val(0..13) and
    ''' investigation columns 1..10 to f_val(14..23). Each row of Parametri_lineari for that
    ''' investigation becomes a block of 12 values at f_p(24..35), six per page, with page_il
    ''' drawing each page.
    ''' </summary>
    Private Sub stmp_parln()

        Dim mylen As Decimal = 5


        Dim doc As New Document(PageSize.A4, 0.0F, 0.0F, 0.0F, 0.0F) 'tolgo i margini
        'Creazione del documento
        Dim objwrit As PdfWriter
        Dim strfilepdf As String = Path.Combine(mypath, "mypdf.pdf")
        Dim filepdf As FileStream
        Try
            filepdf = New FileStream(strfilepdf, FileMode.Create)
            objwrit = PdfWriter.GetInstance(doc, filepdf)
        Catch ex As Exception
            MsgBox("Chiudere la finestra di stampa prima di produrre una nuova")
            Exit Sub
        End Try
        ' Apro il documento
        doc.Open()
        Dim cb As PdfContentByte = objwrit.DirectContent
        doc.SetPageSize(PageSize.A4)

        'carico l'immagine
        image_il(doc)

        Dim cmd As OleDb.OleDbCommand
        Dim mycom10 As String
        mycom10 = "SELECT * from Sito_lineare where pkey_sln = ?"
        cmd = New OleDb.OleDbCommand(mycom10, myobjconn)
        cmd.Parameters.AddWithValue("?", lv1.SelectedItems(0).SubItems(1).Text)
        myor_s = cmd.ExecuteReader
        myor_s.Read()

        ' Linear sites carry 14 columns, one more than point sites, which moves the investigation
        ' slots to start at 14.
        For i As Integer = 0 To 13

            f_val(i) = ""
            If Not IsDBNull(myor_s.GetValue(i)) Then
                f_val(i) = myor_s.GetValue(i)
            End If
        Next
        Dim mycom20 As String
        mycom20 = "SELECT * from Indagini_lineari where pkey_indln = ?"
        cmd = New OleDb.OleDbCommand(mycom20, myobjconn)
        cmd.Parameters.AddWithValue("?", lv2.SelectedItems(0).SubItems(1).Text)
        myor_i = cmd.ExecuteReader
        myor_i.Read()

        For i As Integer = 0 To 9

            f_val(i + 14) = ""
            If Not IsDBNull(myor_i.GetValue(i + 1)) Then
                f_val(i + 14) = myor_i.GetValue(i + 1)
            End If
        Next
        Dim dtb02 As New DataTable
        Dim dvw As New DataView
        Dim ds_ps As New DataSet

        Dim dap_s As OleDb.OleDbDataAdapter
        Dim mycom3 As String
        mycom3 = "SELECT id_parln, tipo_parln, pkey_parln from Parametri_lineari where pkey_indln = ?"
        dap_s = New OleDb.OleDbDataAdapter(mycom3, myconn)
        dap_s.SelectCommand.Parameters.AddWithValue("?", lv2.SelectedItems(0).SubItems(1).Text)

        Try
            ' The DataSet table name is only a local label. It must equal the name used in
            ' Tables() just below, whatever table the query reads.
            dap_s.Fill(ds_ps, "Parametri_puntuali")
        Finally
            If Not dap_s Is Nothing Then
                dap_s.Dispose()
            End If
        End Try
        dtb02 = ds_ps.Tables("Parametri_puntuali")
        dvw = dtb02.DefaultView
        dvw.Sort = "tipo_parln asc, pkey_parln asc"

        nr_block = 0
        Dim mydt As Integer = 0
        ' Each parameter's full row is re-read by id_parln; mydt marks that at least one exists.
        For Each view In dvw
            Dim mycom4 As String
            mycom4 = "SELECT * from Parametri_lineari where id_parln = ?"
            cmd = New OleDb.OleDbCommand(mycom4, myobjconn)
            cmd.Parameters.AddWithValue("?", CType(view, DataRowView)("id_parln"))
            myor_p = cmd.ExecuteReader
            myor_p.Read()
            mydt = 1
            If ch_page = 0 Then

                page_il(doc, cb)

            End If

            ' Columns 1..12 go to f_p(24..35). The top block starts at Y = lin12b - 5 = 532, so
            ' block 1 is drawn at 460.
            For i As Integer = 0 To 11

                mylen = 0
                If i = 0 Then
                    mylen = 5
                End If
                myst = ""
                If Not IsDBNull(myor_p(i + 1)) Then
                    myst = myor_p(i + 1)
                End If


                cb.SetFontAndSize(Font0, 8)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, myst, f_p(i + 24).X + mylen, f_p(i + 24).Y - nr_block * my_block_height, 0)

            Next

            ' After six blocks ch_page is cleared, so the next parameter opens a page through
            ' page_il.
            nr_block = nr_block + 1
            If nr_block = 6 Then
                ch_page = 0
                nr_block = 0
            End If

        Next
        ' With no parameters, one page still carries the site and investigation header, and the
        ' final EndText has a text block to close.
        If mydt = 0 Then
            page_il(doc, cb)
        End If

        cb.EndText()
        ' Chiudo il documento
        doc.Close()
        ' The PDF library leaves its file open when the document is closed.
        filepdf.Close()
        System.Diagnostics.Process.Start(strfilepdf)

    End Sub

    ''' <summary>
    ''' Walks every row of Sito_lineare. For each site, the investigations matching f_val(0) are
    ''' sorted by id_indln, each is re-read into f_val(14..23), and its parameters follow, six per
    ''' page. A site with no investigations gets one page with the investigation slots cleared.
    ''' </summary>
    Private Sub stmp_tparln()

        Dim mylen As Decimal = 5

        Dim doc As New Document(PageSize.A4, 0.0F, 0.0F, 0.0F, 0.0F) 'tolgo i margini
        'Creazione del documento
        Dim objwrit As PdfWriter
        Dim strfilepdf As String = Path.Combine(mypath, "mypdf.pdf")
        Dim filepdf As FileStream
        Try
            filepdf = New FileStream(strfilepdf, FileMode.Create)
            objwrit = PdfWriter.GetInstance(doc, filepdf)
        Catch ex As Exception
            MsgBox("Chiudere la finestra di stampa prima di produrre una nuova")
            Exit Sub
        End Try
        ' Apro il documento
        doc.Open()
        Dim cb As PdfContentByte = objwrit.DirectContent
        doc.SetPageSize(PageSize.A4)

        'carico l'immagine
        image_il(doc)

        Dim cmd As OleDb.OleDbCommand
        Dim mycom10 As String
        mycom10 = "SELECT * from Sito_lineare"
        cmd = New OleDb.OleDbCommand(mycom10, myobjconn)
        myor_s = cmd.ExecuteReader

        While myor_s.Read

            ' Site columns 0..13 refill f_val(0..13) for each site before any page for it is
            ' drawn.
            For i As Integer = 0 To 13

                f_val(i) = ""
                If Not IsDBNull(myor_s.GetValue(i)) Then
                    f_val(i) = myor_s.GetValue(i)
                End If
            Next


            Dim dset As New DataSet
            Dim dtb02 As New DataTable
            Dim dvw As New DataView

            Dim dap_s As OleDb.OleDbDataAdapter
            Dim mycom3 As String
            mycom3 = "SELECT id_indln, pkey_indln from Indagini_lineari where pkey_sln = ?"
            dap_s = New OleDb.OleDbDataAdapter(mycom3, myconn)
            ' f_val(0), column 0 of the current site, is matched against pkey_sln.
            dap_s.SelectCommand.Parameters.AddWithValue("?", f_val(0))

            Try
                dap_s.Fill(dset, "Indagini_lineari")
            Finally
                If Not dap_s Is Nothing Then
                    dap_s.Dispose()
                End If
            End Try

            Dim mydt As Integer = 0
            If dset.Tables("Indagini_lineari").Rows.Count = 0 Then
            Else

                dtb02 = dset.Tables("Indagini_lineari")
                dvw = dtb02.DefaultView
                dvw.Sort = "id_indln asc"
                ch_page = 0
                mydt = 0
                For Each view As DataRowView In dvw
                    Dim mycom4 As String
                    mydt = 1
                    ' The full investigation row is fetched by pkey_indln, and its columns 1..10
                    ' replace f_val(14..23).
                    mycom4 = "SELECT * from Indagini_lineari where pkey_indln = ?"
                    cmd = New OleDb.OleDbCommand(mycom4, myobjconn)
                    cmd.Parameters.AddWithValue("?", view("pkey_indln"))
                    myor_i = cmd.ExecuteReader
                    myor_i.Read()

                    For i As Integer = 0 To 9

                        f_val(i + 14) = ""
                        If Not IsDBNull(myor_i.GetValue(i + 1)) Then
                            f_val(i + 14) = myor_i.GetValue(i + 1)
                        End If
                    Next

                    Dim dtb03 As New DataTable
                    Dim dvw1 As New DataView
                    Dim dset1 As New DataSet
                    Dim dap_s1 As OleDb.OleDbDataAdapter
                    mycom3 = "SELECT id_parln, tipo_parln, pkey_parln from Parametri_lineari where pkey_indln = ?"
                    dap_s1 = New OleDb.OleDbDataAdapter(mycom3, myconn)
                    dap_s1.SelectCommand.Parameters.AddWithValue("?", view("pkey_indln"))

                    Try
                        dap_s1.Fill(dset1, "Parametri_lineari")
                    Finally
                        If Not dap_s1 Is Nothing Then
                            dap_s1.Dispose()
                        End If
                    End Try
                    dtb03 = dset1.Tables("Parametri_lineari")
                    dvw1 = dtb03.DefaultView
                    dvw1.Sort = "tipo_parln asc, pkey_parln asc"

                    ' Each investigation starts on a new page, because its values are part of the
                    ' header.
                    ch_page = 0
                    nr_block = 0
                    Dim mydp02 As Integer = 0

                    For Each view1 As DataRowView In dvw1
                        mydp02 = 1
                        If ch_page = 0 Then

                            page_il(doc, cb)

                        End If

                        Dim mycom42 As String
                        mycom42 = "SELECT * from Parametri_lineari where pkey_parln = ?"
                        cmd = New OleDb.OleDbCommand(mycom42, myobjconn)
                        cmd.Parameters.AddWithValue("?", view1("pkey_parln"))
                        myor_p = cmd.ExecuteReader
                        myor_p.Read()

                        For i As Integer = 0 To 11

                            mylen = 0
                            If i = 0 Then
                                mylen = 5
                            End If
                            myst = ""
                            If Not IsDBNull(myor_p(i + 1)) Then
                                myst = myor_p(i + 1)
                            End If

                            cb.SetFontAndSize(Font0, 8)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, myst, f_p(i + 24).X + mylen, f_p(i + 24).Y - nr_block * my_block_height, 0)

                        Next

                        nr_block = nr_block + 1
                        If nr_block = 6 Then
                            ch_page = 0
                            nr_block = 0
                        End If
                    Next
                    ' An investigation without parameters still gets one page showing its header.
                    If mydp02 = 0 Then
                        page_il(doc, cb)
                    End If

                Next

            End If
            If mydt = 0 Then
                ' Clears the investigation slots so a site without investigations does not show
                ' the previous site's values.
                For i As Integer = 14 To 23
                    f_val(i) = ""
                Next
                page_il(doc, cb)
            End If
            ' Chiudo il documento
        End While
        ' Closes the text block of the last page before the document is finalised.
        cb.EndText()
        doc.Close()
        ' The PDF library leaves its file open when the document is closed.
        filepdf.Close()
        System.Diagnostics.Process.Start(strfilepdf)

    End Sub

    ''' <summary>
    ''' Prints one investigation chosen in lv2. For each of its parameters, a run of pages lists
    ''' that parameter's Curve rows. Investigation columns 1..15 fill f_val(0..14) and each
    ''' parameter's columns 1..13 fill f_val(15..27); page_pp prints both as header. Curve rows go
    ''' at f_p(28..31), ten per page, 47 points apart.
    ''' </summary>
    Private Sub stmp_curve()

        Dim mylen As Decimal = 5
        Dim doc As New Document(PageSize.A4, 0.0F, 0.0F, 0.0F, 0.0F) 'tolgo i margini
        'Creazione del documento
        Dim objwrit As PdfWriter
        Dim strfilepdf As String = Path.Combine(mypath, "mypdf.pdf")
        Dim filepdf As FileStream
        Try
            filepdf = New FileStream(strfilepdf, FileMode.Create)
            objwrit = PdfWriter.GetInstance(doc, filepdf)
        Catch ex As Exception
            MsgBox("Chiudere la finestra di stampa prima di produrre una nuova")
            Exit Sub
        End Try
        ' Apro il documento
        doc.Open()
        Dim cb As PdfContentByte = objwrit.DirectContent
        doc.SetPageSize(PageSize.A4)

        'carico l'immagine
        image_pp(doc)

        Dim cmd As OleDb.OleDbCommand
        Dim mycom10 As String
        mycom10 = "SELECT * from Indagini_Puntuali where pkey_indpu = ?"
        cmd = New OleDb.OleDbCommand(mycom10, myobjconn)
        cmd.Parameters.AddWithValue("?", lv2.SelectedItems(0).SubItems(1).Text)
        myor_i = cmd.ExecuteReader
        myor_i.Read()
        ' Unlike the other prints, the investigation starts at f_val(0), matching set_lincol_pp,
        ' where slots 0..14 are investigation positions.
        For i As Integer = 0 To 14

            f_val(i) = ""

            If Not IsDBNull(myor_i.GetValue(i + 1)) Then
                f_val(i) = myor_i.GetValue(i + 1)
            End If
        Next
        Dim indid As String = myor_i.GetValue(1)

        Dim dtb02 As New DataTable
        Dim dvw As DataView
        Dim ds_ps As New DataSet

        Dim dap_s As OleDb.OleDbDataAdapter
        Dim mycom3 As String
        mycom3 = "SELECT id_parpu, tipo_parpu, pkey_parpu from Parametri_puntuali where pkey_indpu = ?"
        dap_s = New OleDb.OleDbDataAdapter(mycom3, myconn)
        ' f_val(0), investigation column 1, is the key passed as pkey_indpu.
        dap_s.SelectCommand.Parameters.AddWithValue("?", f_val(0))

        Try
            dap_s.Fill(ds_ps, "Parametri_puntuali")
        Finally
            If Not dap_s Is Nothing Then
                dap_s.Dispose()
            End If
        End Try
        dtb02 = ds_ps.Tables("Parametri_puntuali")
        dvw = dtb02.DefaultView
        dvw.Sort = "tipo_parpu asc, pkey_parpu asc"

        Dim mydt As Integer = 0

        For Each view In dvw

            Dim mycom30 As String
            mydt = 1
            mycom30 = "SELECT * from Parametri_Puntuali where pkey_parpu = ?"
            cmd = New OleDb.OleDbCommand(mycom30, myobjconn)
            cmd.Parameters.AddWithValue("?", CType(view, DataRowView)("pkey_parpu"))
            myor_p = cmd.ExecuteReader
            myor_p.Read()
            ' Parameter columns 1..13 go to f_val(15..27) before page_pp runs, so each page header
            ' shows the current parameter.
            For i As Integer = 0 To 12
                f_val(i + 15) = ""
                If Not IsDBNull(myor_p.GetValue(i + 1)) Then
                    f_val(i + 15) = myor_p.GetValue(i + 1)
                End If
            Next

            ' Column 1 of the parameter row, converted to Integer, is the value matched against
            ' Curve.pkey_parpu. A DBNull there fails the conversion.
            Dim parid As Integer = myor_p.GetValue(1)

            ch_page = 0

            Dim mycom2 As String
            mycom2 = "SELECT * from Curve where pkey_parpu = ?"
            cmd = New OleDb.OleDbCommand(mycom2, myobjconn)
            cmd.Parameters.AddWithValue("?", parid)
            myor_c = cmd.ExecuteReader

            nr_block = 0
            Dim mydp03 As Integer = 0
            ' Each parameter starts on a new page, and its curve blocks restart at the top.
            ch_page = 0
            While myor_c.Read()
                mydp03 = 1
                If ch_page = 0 Then

                    page_pp(doc, cb)
                    ch_page = 1

                End If

                ' Curve columns 0..3 (column 0 included, unlike the other tables) go to
                ' f_p(28..31). For example, nr_block 4 places column 0 at Y = 518 - 4 * 47 = 330.
                For i As Integer = 0 To 3

                    myst = ""
                    If Not IsDBNull(myor_c(i)) Then
                        myst = myor_c(i)
                    End If

                    cb.SetFontAndSize(Font0, 8)
                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, myst, f_p(i + 28).X, f_p(i + 28).Y - nr_block * my_block_height, 0)

                Next


                nr_block = nr_block + 1

                ' Ten blocks per page: 23 curve rows give pages of 10, 10 and 3, each repeating
                ' the parameter header.
                If nr_block = 10 Then
                    ch_page = 0
                    nr_block = 0
                End If

            End While

            ' A parameter without curves still gets one page with its header.
            If mydp03 = 0 Then
                page_pp(doc, cb)
            End If
        Next
        ' With no parameters, one page still shows the investigation, and the text block for the
        ' final EndText is opened.
        If mydt = 0 Then
            page_pp(doc, cb)
        End If

        cb.EndText()
        doc.Close()
        ' The PDF library leaves its file open when the document is closed.
        filepdf.Close()
        System.Diagnostics.Process.Start(strfilepdf)

    End Sub

    ''' <summary>
    ''' Loads the six images for point prints and fixes their scale and position once per document;
    ''' page_ip only adds them. xpc makes sf01 span the page width less 30 points on each side, and
    ''' the same percentage is applied to the other images. For example, on A4 (595 wide) with sf01
    ''' 1070 wide, xpc = 535 / 1070 * 100 = 50. sf05 gets no position here because page_ip places it
    ''' once per band.
    ''' </summary>
    Private Sub image_ip(ByVal doc As iTextSharp.text.Document)

        sf01 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "test_indpua.gif"))
        Dim xpc As Decimal = ((doc.PageSize.Width - 60) / sf01.Width) * 100.0


        sf01.SetDpi(600, 600)
        sf01.ScalePercent(xpc)
        ' Absolute positions are bottom-left corners: the header image sits at 745, the section
        ' images below it, and the footer image at 30, under footer text drawn at Y 36.
        sf01.SetAbsolutePosition(30, 745)
        sf01.Alignment = iTextSharp.text.Image.LEFT_ALIGN

        sf02 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tsitop.gif"))
        sf02.ScalePercent(xpc)
        sf02.SetDpi(300, 300)
        sf02.SetAbsolutePosition(30, 643)
        ' UNDERLYING flags the image to lie beneath the text drawn on the page.
        sf02.Alignment = iTextSharp.text.Image.UNDERLYING

        sf03 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tindpu.gif"))
        sf03.ScalePercent(xpc)
        sf03.SetDpi(300, 300)
        sf03.SetAbsolutePosition(30, 529)
        sf03.Alignment = iTextSharp.text.Image.UNDERLYING

        sf04 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tparpu.gif"))
        sf04.ScalePercent(xpc)
        sf04.SetDpi(300, 300)
        sf04.SetAbsolutePosition(30, 443)
        sf04.Alignment = iTextSharp.text.Image.UNDERLYING

        sf05 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "parpu.gif"))

        sf05.ScalePercent(xpc)
        sf05.SetDpi(300, 300)
        sf05.Alignment = iTextSharp.text.Image.UNDERLYING

        sf06 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "piede_sit.gif"))

        sf06.ScalePercent(xpc)
        sf06.SetDpi(300, 300)
        sf06.SetAbsolutePosition(30, 30)
        sf06.Alignment = iTextSharp.text.Image.UNDERLYING

    End Sub

    ''' <summary>
    ''' Same scaling and roles as image_ip, with the linear images and section positions 644, 557
    ''' and 470 that fit page_il's bands starting at 400.
    ''' </summary>
    Private Sub image_il(ByVal doc As iTextSharp.text.Document)

        sf01 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "test_indlna.gif"))
        Dim xpc As Decimal = ((doc.PageSize.Width - 60) / sf01.Width) * 100.0

        sf01.SetDpi(300, 300)
        sf01.ScalePercent(xpc)
        sf01.SetAbsolutePosition(30, 745)
        sf01.Alignment = iTextSharp.text.Image.LEFT_ALIGN

        sf02 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tsitol.gif"))
        sf02.ScalePercent(xpc)
        sf02.SetDpi(300, 300)
        sf02.SetAbsolutePosition(30, 644)
        sf02.Alignment = iTextSharp.text.Image.UNDERLYING

        sf03 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tindln.gif"))
        sf03.ScalePercent(xpc)
        sf03.SetDpi(300, 300)
        sf03.SetAbsolutePosition(30, 557)
        sf03.Alignment = iTextSharp.text.Image.UNDERLYING

        sf04 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tparln.gif"))
        sf04.ScalePercent(xpc)
        sf04.SetDpi(300, 300)
        sf04.SetAbsolutePosition(30, 470)
        sf04.Alignment = iTextSharp.text.Image.UNDERLYING

        sf05 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "parln.gif"))
        sf05.ScalePercent(xpc)
        sf05.SetDpi(300, 300)
        sf05.Alignment = iTextSharp.text.Image.UNDERLYING

        sf06 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "piede_sit.gif"))

        sf06.ScalePercent(xpc)
        sf06.SetDpi(300, 300)
        sf06.SetAbsolutePosition(30, 30)
        sf06.Alignment = iTextSharp.text.Image.UNDERLYING

    End Sub

    ''' <summary>
    ''' Images for the curve print. The sections above the curve bands sit at 630, 543 and 484, and
    ''' the footer image is piede_ind.gif instead of piede_sit.gif.
    ''' </summary>
    Private Sub image_pp(ByVal doc As iTextSharp.text.Document)

        sf01 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "test_parpua.gif"))
        Dim xpc As Decimal = ((doc.PageSize.Width - 60) / sf01.Width) * 100.0

        sf01.SetDpi(300, 300)
        sf01.ScalePercent(xpc)
        sf01.SetAbsolutePosition(30, 745)
        sf01.Alignment = iTextSharp.text.Image.LEFT_ALIGN

        sf02 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tindpu.gif"))
        sf02.ScalePercent(xpc)
        sf02.SetDpi(300, 300)
        sf02.SetAbsolutePosition(30, 630)
        sf02.Alignment = iTextSharp.text.Image.UNDERLYING

        sf03 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tparpu.gif"))
        sf03.ScalePercent(xpc)
        sf03.SetDpi(300, 300)
        sf03.SetAbsolutePosition(30, 543)
        sf03.Alignment = iTextSharp.text.Image.UNDERLYING

        sf04 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "tcurve.gif"))
        sf04.ScalePercent(xpc)
        sf04.SetDpi(300, 300)
        sf04.SetAbsolutePosition(30, 484)
        sf04.Alignment = iTextSharp.text.Image.UNDERLYING

        sf05 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "curve.gif"))

        sf05.ScalePercent(xpc)
        sf05.SetDpi(300, 300)
        sf05.Alignment = iTextSharp.text.Image.UNDERLYING

        sf06 = iTextSharp.text.Image.GetInstance(Path.Combine(mypath, "piede_ind.gif"))

        sf06.ScalePercent(xpc)
        sf06.SetDpi(300, 300)
        sf06.SetAbsolutePosition(30, 30)
        sf06.Alignment = iTextSharp.text.Image.UNDERLYING

    End Sub

    ''' <summary>
    ''' Opens a new page and draws everything that repeats on it: the images, five sf05 bands, the
    ''' footer texts, and the site and investigation header from f_val(0..27). It closes the
    ''' previous page's text block before NewPage and opens a new one, so callers write record text
    ''' only after it. It resets nr_block and sets ch_page to 1. The header is read from f_val at
    ''' call time, so callers must fill f_val first.
    ''' </summary>
    Private Sub page_ip(ByVal doc As iTextSharp.text.Document, ByVal cb As iTextSharp.text.pdf.PdfContentByte)

        '=============================================
        ' SCRIVO SULL INTESTAZIONE
        ' sf01  marchio
        ' sf02  titolo
        ' sf03  titolo indagine
        ' sf04  titolo parametro
        ' sf05  rata di parametro
        ' sf06  piede
        '=============================================

        nr_page = nr_page + 1

        ' On the first call after set_local nr_page becomes 1, so nothing is closed and no page is
        ' added: doc.Open already provided page 1.
        If nr_page > 1 Then cb.EndText()
        If nr_page > 1 Then doc.NewPage()


        ' Setto il primo testo sul documento
        cb.BeginText()

        nr_block = 0

        doc.Add(sf01)
        doc.Add(sf02)
        doc.Add(sf03)
        doc.Add(sf04)

        Dim i As Integer = 0
        For i = 0 To 4

            ' Bands step down by my_block_height; at 72 they sit at 371, 299, 227, 155 and 83.
            sf05.SetAbsolutePosition(30, 371 - i * my_block_height)
            doc.Add(sf05)

        Next i

        doc.Add(sf06)

        'Istituto
        cb.SetFontAndSize(Font0, 8)
        ' f_val(3) here is site column 3.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(3), 115, 36, 0)


        ' Scrivo il nome del sito
        cb.SetFontAndSize(Font0, 8)
        ' f_val(16) here is investigation column 4.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(16), 292, 36, 0)


        cb.SetFontAndSize(Font0, 7)
        ' Str leaves a leading space for the sign, so page 2 reads "Pagina  2". It is
        ' right-aligned at 595 - 31 = 564.
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Pagina " & Str(nr_page), doc.PageSize.Width - 31, 36, 0)

        Dim mylen As Decimal

        ' Site values go at their own positions, the first one 3 points further right.
        For i = 0 To 12

            mylen = 0
            If i = 0 Then
                mylen = 3
            End If

            cb.SetFontAndSize(Font0, 8)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(i), f_p(i).X + mylen, f_p(i).Y, 0)

        Next


        ' Investigation values go at positions 13..27, the first one 7 points further right.
        For i = 13 To 27

            mylen = 0
            If i = 13 Then
                mylen = 7
            End If


            cb.SetFontAndSize(Font0, 8)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(i), f_p(i).X + mylen, f_p(i).Y, 0)

        Next

        ch_page = 1

    End Sub

    ''' <summary>
    ''' Draws a page of the curve print: images with nine sf05 bands, a footer from f_val(3) and
    ''' f_val(17), and a header from f_val(0..27). Unlike page_ip and page_il it leaves ch_page as
    ''' it is; stmp_curve sets it to 1 after the call.
    ''' </summary>
    Private Sub page_pp(ByVal doc As iTextSharp.text.Document, ByVal cb As iTextSharp.text.pdf.PdfContentByte)

        '=============================================
        ' SCRIVO SULL INTESTAZIONE
        ' sf01  marchio
        ' sf02  titolo
        ' sf03  titolo indagine
        ' sf04  titolo parametro
        ' sf05  rata di parametro
        ' sf06  piede
        '=============================================

        nr_page = nr_page + 1

        If nr_page > 1 Then cb.EndText()
        If nr_page > 1 Then doc.NewPage()

        ' Setto il primo testo sul documento
        cb.BeginText()

        nr_block = 0

        doc.Add(sf01)
        doc.Add(sf02)
        doc.Add(sf03)
        doc.Add(sf04)

        Dim i As Integer = 0
        For i = 0 To 8


            ' With a step of 47 the bands sit at 437, 390, 343 and so on, down to 437 - 8 * 47 =
            ' 61.
            sf05.SetAbsolutePosition(30, 437 - i * my_block_height)
            doc.Add(sf05)

        Next i

        doc.Add(sf06)

        'Istituto
        cb.SetFontAndSize(Font0, 8)
        ' f_val(3) here is investigation column 4.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(3), 115, 36, 0)


        ' Scrivo il nome del sito
        cb.SetFontAndSize(Font0, 8)
        ' f_val(17) here is parameter column 3, since f_val(15..27) hold parameter columns 1..13.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(17), 292, 36, 0)

        cb.SetFontAndSize(Font0, 7)
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Pagina " & Str(nr_page), doc.PageSize.Width - 31, 36, 0)

        Dim mylen As Decimal

        For i = 0 To 14

            mylen = 0
            If i = 0 Then
                mylen = 5
            End If

            cb.SetFontAndSize(Font0, 8)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(i), f_p(i).X + mylen, f_p(i).Y, 0)

        Next


        For i = 15 To 27


            cb.SetFontAndSize(Font0, 8)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(i), f_p(i).X, f_p(i).Y, 0)

        Next

    End Sub

    ''' <summary>
    ''' Draws a page of the linear prints: five bands from 400, a footer from f_val(3) and
    ''' f_val(17), and a header from site values f_val(0..13) and investigation values
    ''' f_val(14..23). It sets ch_page to 1, as page_ip does.
    ''' </summary>
    Private Sub page_il(ByVal doc As iTextSharp.text.Document, ByVal cb As iTextSharp.text.pdf.PdfContentByte)

        '=============================================
        ' SCRIVO SULL INTESTAZIONE
        ' sf01  marchio
        ' sf02  titolo
        ' sf03  titolo indagine
        ' sf04  titolo parametro
        ' sf05  rata di parametro
        ' sf06  piede
        '=============================================

        nr_page = nr_page + 1

        If nr_page > 1 Then cb.EndText()
        If nr_page > 1 Then doc.NewPage()


        ' Setto il primo testo sul documento
        cb.BeginText()

        nr_block = 0

        doc.Add(sf01)
        doc.Add(sf02)
        doc.Add(sf03)
        doc.Add(sf04)

        Dim i As Integer = 0
        For i = 0 To 4

            ' With a step of 72 the bands sit at 400, 328, 256, 184 and 112.
            sf05.SetAbsolutePosition(30, 400 - i * my_block_height)
            doc.Add(sf05)

        Next i

        doc.Add(sf06)

        'Istituto
        cb.SetFontAndSize(Font0, 8)
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(3), 113, 36, 0)


        ' Scrivo il nome del sito
        cb.SetFontAndSize(Font0, 8)
        ' f_val(17) here is investigation column 4, since linear investigations start at slot 14.
        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(17), 287, 36, 0)


        cb.SetFontAndSize(Font0, 7)
        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, "Pagina " & Str(nr_page), doc.PageSize.Width - 31, 36, 0)

        Dim mylen As Decimal

        For i = 0 To 13

            mylen = 0
            If i = 0 Then
                mylen = 3
            End If

            cb.SetFontAndSize(Font0, 8)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(i), f_p(i).X + mylen, f_p(i).Y, 0)

        Next


        ' Investigation values are drawn without extra indent at positions 14..23.
        For i = 14 To 23

            mylen = 0
            If i = 13 Then
                mylen = 7
            End If


            cb.SetFontAndSize(Font0, 8)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, f_val(i), f_p(i).X + mylen, f_p(i).Y, 0)

        Next

        ch_page = 1

    End Sub
    ''' <summary>
    ''' Layout for the point prints (rb1, rb4). Slots 0..12 are the site header, 13..27 the
    ''' investigation header, and 28..40 the top parameter block, which the print loops move down by
    ''' nr_block * my_block_height. Several fields share a line: f_p(0..3) all sit at lin01 = 718,
    ''' at X 154, 241, 312 and 420.
    ''' </summary>
    Private Sub set_lincol_ip()

        f_p(0).X = col01
        f_p(1).X = col03b
        f_p(2).X = col05b
        f_p(3).X = col08
        f_p(4).X = col01
        f_p(5).X = col01
        f_p(6).X = col05
        f_p(7).X = col05
        ' col10 + 2 puts these fields at X 511, just right of col10.
        f_p(8).X = col10 + 2
        f_p(9).X = col03b
        f_p(10).X = col10 + 2
        f_p(11).X = col01
        f_p(12).X = col03b
        f_p(13).X = col01
        f_p(14).X = col05
        f_p(15).X = col08
        f_p(16).X = col08
        f_p(17).X = col03
        f_p(18).X = col08
        f_p(19).X = col03
        f_p(20).X = col03
        f_p(21).X = col07
        f_p(22).X = col10
        f_p(23).X = col03
        f_p(24).X = col07
        f_p(25).X = col01
        f_p(26).X = col04
        f_p(27).X = col07
        f_p(28).X = col01
        f_p(29).X = col05
        f_p(30).X = col08
        f_p(31).X = col11
        f_p(32).X = col12
        f_p(33).X = col09 + 2
        f_p(34).X = col11
        f_p(35).X = col12
        f_p(36).X = col11
        f_p(37).X = col12
        f_p(38).X = col09 + 2
        f_p(39).X = col01
        f_p(40).X = col09 + 2

        f_p(0).Y = lin01
        f_p(1).Y = lin01
        f_p(2).Y = lin01
        f_p(3).Y = lin01
        f_p(4).Y = lin02
        f_p(5).Y = lin03
        f_p(6).Y = lin03
        f_p(7).Y = lin04
        f_p(8).Y = lin04
        f_p(9).Y = lin05
        f_p(10).Y = lin05
        f_p(11).Y = lin06
        f_p(12).Y = lin06
        f_p(13).Y = lin07b
        f_p(14).Y = lin07b
        f_p(15).Y = lin07b
        f_p(16).Y = lin08
        f_p(17).Y = lin09
        f_p(18).Y = lin09
        f_p(19).Y = lin10
        f_p(20).Y = lin11 - 1
        f_p(21).Y = lin11 - 1
        f_p(22).Y = lin11 - 1
        f_p(23).Y = lin12
        f_p(24).Y = lin12
        f_p(25).Y = lin12b
        f_p(26).Y = lin12b
        f_p(27).Y = lin12b
        f_p(28).Y = lin14
        f_p(29).Y = lin14
        f_p(30).Y = lin14
        f_p(31).Y = lin15
        f_p(32).Y = lin15
        f_p(33).Y = lin15
        f_p(34).Y = lin16
        f_p(35).Y = lin16
        f_p(36).Y = lin17
        f_p(37).Y = lin17
        f_p(38).Y = lin17
        f_p(39).Y = lin18
        f_p(40).Y = lin18

    End Sub
    ''' <summary>
    ''' Layout for the linear prints (rb3, rb5). Slots 0..13 are the site header and 14..23 the
    ''' investigation header. Slots 24..35 are the top parameter block: three fields on lin12b - 5 =
    ''' 532, the rest on lin13 to lin16.
    ''' </summary>
    Private Sub set_lincol_il()

        f_p(0).X = col01 + 5
        f_p(1).X = col03b
        f_p(2).X = col05b + 5
        f_p(3).X = col08
        f_p(4).X = col03b
        f_p(5).X = col08
        f_p(6).X = col03b
        f_p(7).X = col08
        f_p(8).X = col05
        f_p(9).X = col10
        f_p(10).X = col05
        f_p(11).X = col10
        f_p(12).X = col01 + 5
        f_p(13).X = col03b
        f_p(14).X = col01 + 5
        f_p(15).X = col05
        f_p(16).X = col08
        f_p(17).X = col08
        f_p(18).X = col02
        f_p(19).X = col08
        f_p(20).X = col02
        f_p(21).X = col01 + 5
        f_p(22).X = col04 + 5
        f_p(23).X = col07
        f_p(24).X = col01
        f_p(25).X = col05
        f_p(26).X = col08
        f_p(27).X = col02
        f_p(28).X = col06
        f_p(29).X = col09
        f_p(30).X = col02
        f_p(31).X = col06
        f_p(32).X = col02
        f_p(33).X = col06
        f_p(34).X = col01 + 5
        f_p(35).X = col09


        f_p(0).Y = lin01
        f_p(1).Y = lin01
        f_p(2).Y = lin01
        f_p(3).Y = lin01
        f_p(4).Y = lin02
        f_p(5).Y = lin02
        f_p(6).Y = lin03
        f_p(7).Y = lin03
        f_p(8).Y = lin04
        f_p(9).Y = lin04
        f_p(10).Y = lin05
        f_p(11).Y = lin05
        f_p(12).Y = lin06
        f_p(13).Y = lin06
        f_p(14).Y = lin07b
        f_p(15).Y = lin07b
        f_p(16).Y = lin07b
        f_p(17).Y = lin08
        f_p(18).Y = lin09
        f_p(19).Y = lin09
        f_p(20).Y = lin10
        f_p(21).Y = lin11
        f_p(22).Y = lin11
        f_p(23).Y = lin11
        f_p(24).Y = lin12b - 5
        f_p(25).Y = lin12b - 5
        f_p(26).Y = lin12b - 5
        f_p(27).Y = lin13
        f_p(28).Y = lin13
        f_p(29).Y = lin13
        f_p(30).Y = lin14
        f_p(31).Y = lin14
        f_p(32).Y = lin15
        f_p(33).Y = lin15
        f_p(34).Y = lin16
        f_p(35).Y = lin16


    End Sub
    ''' <summary>
    ''' Layout for the curve print (rb2). Slots 0..14 are the investigation header, 15..27 the
    ''' parameter header, and 28..31 the curve block, whose four values are staggered over Y 518,
    ''' 505, 491 and 491.
    ''' </summary>
    Private Sub set_lincol_pp()

        f_p(0).X = col01
        f_p(1).X = col05
        f_p(2).X = col08
        f_p(3).X = col08
        f_p(4).X = col03
        f_p(5).X = col08
        f_p(6).X = col03
        f_p(7).X = col03
        f_p(8).X = col07
        f_p(9).X = col10
        f_p(10).X = col03
        f_p(11).X = col07
        f_p(12).X = col01
        f_p(13).X = col04
        f_p(14).X = col07
        f_p(15).X = col01
        f_p(16).X = col05
        f_p(17).X = col08
        f_p(18).X = col02
        f_p(19).X = col06
        f_p(20).X = col09
        f_p(21).X = col02
        f_p(22).X = col06
        f_p(23).X = col02
        f_p(24).X = col06
        f_p(25).X = col09
        f_p(26).X = col01
        f_p(27).X = col09
        f_p(28).X = col01
        f_p(29).X = col02
        f_p(30).X = col02
        f_p(31).X = col08

        f_p(0).Y = lin01
        f_p(1).Y = lin01
        f_p(2).Y = lin01
        f_p(3).Y = lin02
        f_p(4).Y = lin03
        f_p(5).Y = lin03
        f_p(6).Y = lin04
        f_p(7).Y = lin05
        f_p(8).Y = lin05
        f_p(9).Y = lin05
        f_p(10).Y = lin06
        f_p(11).Y = lin06
        f_p(12).Y = lin07
        f_p(13).Y = lin07
        f_p(14).Y = lin07
        f_p(15).Y = lin08
        f_p(16).Y = lin08
        f_p(17).Y = lin08
        f_p(18).Y = lin09
        f_p(19).Y = lin09
        f_p(20).Y = lin09
        f_p(21).Y = lin10
        f_p(22).Y = lin10
        f_p(23).Y = lin11
        f_p(24).Y = lin11
        f_p(25).Y = lin11
        f_p(26).Y = lin12
        f_p(27).Y = lin12
        f_p(28).Y = lin13
        f_p(29).Y = lin14
        f_p(30).Y = lin15
        f_p(31).Y = lin15

    End Sub
    ''' <summary>
    ''' Resets the paging state before each print. np = 0 is needed so the first page_* call neither
    ''' closes a text block nor adds a second page. mbh is the step for both record blocks and
    ''' background bands.
    ''' </summary>
    Private Sub set_local(ByVal cp As Integer, ByVal nb As Integer, ByVal np As Integer, ByVal mbh As Decimal)

        ch_page = cp
        nr_block = nb
        nr_page = np
        my_block_height = mbh

    End Sub

    Private Sub lb1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If inuller = 0 Then
            If rb1.Checked = True Then
                carica_liste("", "P")
            End If
            If rb2.Checked = True Then
                carica_liste("", "P")
            End If
            If rb3.Checked = True Then
                carica_liste("", "L")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sort state shared by the column-click handlers of both list views.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter

    Private Sub lv1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv1.Click


    End Sub

    ''' <summary>
    ''' Clicking the already sorted column flips the order; any other column becomes the sort column
    ''' in ascending order. lv1.Sort then reorders using the ListView's current item sorter. The
    ''' sorter object is shared with lv2, so after lv1 is sorted ascending by column 0, a click on
    ''' column 0 of lv2 sorts lv2 descending.
    ''' </summary>
    Private Sub lv1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lv1.ColumnClick

        ' Determino se la colonna sulla quale clicco è la stessa già ordinata.
        If (e.Column = lvwColumnSorter.SortColumn) Then

            ' Scambio la direzione di ordinamento corrente.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then

                lvwColumnSorter.Order = SortOrder.Descending

            Else

                lvwColumnSorter.Order = SortOrder.Ascending

            End If

        Else

            ' Imposto la colonna corrente e ordino ascendete.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending

        End If

        ' Eseguo l'ordinamento.
        lv1.Sort()

    End Sub

    ''' <summary>
    ''' Same toggling as lv1_ColumnClick, on the same shared sort state.
    ''' </summary>
    Private Sub lv2_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lv2.ColumnClick

        ' Determino se la colonna sulla quale clicco è la stessa già ordinata.
        If (e.Column = lvwColumnSorter.SortColumn) Then

            ' Scambio la direzione di ordinamento corrente.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then

                lvwColumnSorter.Order = SortOrder.Descending

            Else

                lvwColumnSorter.Order = SortOrder.Ascending

            End If

        Else

            ' Imposto la colonna corrente e ordino ascendete.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending

        End If

        ' Eseguo l'ordinamento.
        lv2.Sort()

    End Sub

    ''' <summary>
    ''' Changing the site in lv1 reloads only lv2 (slb1 is empty) with the new site's
    ''' investigations. Whole-table prints do not use lv2 and are left out. The inuller check skips
    ''' selection changes made by carica_liste itself.
    ''' </summary>
    Private Sub lv1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv1.SelectedIndexChanged
        If inuller = 0 Then
            If rb1.Checked = True Then
                carica_liste("", "P")
            End If
            If rb2.Checked = True Then
                carica_liste("", "P")
            End If
            If rb3.Checked = True Then
                carica_liste("", "L")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The print reads lv2's selected item, so the button is enabled only while one is selected.
    ''' </summary>
    Private Sub lv2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv2.SelectedIndexChanged
        If inuller = 0 Then
            Button1.Enabled = lv2.SelectedItems.Count > 0
        End If
    End Sub

End Class
