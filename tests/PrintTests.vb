Imports System.IO
Imports iTextSharp.text.pdf

''' <summary>
''' xUnit makes a new instance for each test and calls Dispose after it, so every test gets fresh
''' image copies and no leftover PDF.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    ''' <summary>
    ''' ReadPdf opens this file after a print; deleting it before and after each test means an
    ''' assertion can only see what that test's own print wrote.
    ''' </summary>
    Private ReadOnly pdf As String = Path.Combine(Application.StartupPath, "mypdf.pdf")
    ''' <summary>
    ''' These are the GIFs beside the test assembly; they are copied next to the program, where the
    ''' print looks for its images.
    ''' </summary>
    Private ReadOnly images As String() = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.gif")

    ''' <summary>The print images sit beside the program, which here is the test host.</summary>
    Public Sub New()
        ' Overwrite is true, so a copy left by an earlier run does not make File.Copy throw.
        For Each gif In images
            File.Copy(gif, Path.Combine(Application.StartupPath, Path.GetFileName(gif)), True)
        Next
        If File.Exists(pdf) Then File.Delete(pdf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the copied file names are deleted, so nothing else in StartupPath is touched.
        For Each gif In images
            File.Delete(Path.Combine(Application.StartupPath, Path.GetFileName(gif)))
        Next
        If File.Exists(pdf) Then File.Delete(pdf)
    End Sub

    ''' <summary>
    ''' Chooses a print, clicks Crea PDF and returns the text drawn on each page of the PDF; the
    ''' print screen stays open for the next print.
    ''' </summary>
    Private Function Print(ByVal choose As Action(Of stampa_pdf), Optional ByVal more As String = Nothing) As List(Of String)
        Dim m = StartMain()
        SeedSurvey()
        ' The extra SQL runs after the seed, so it can add rows with keys beside the seeded ones,
        ' such as sites 2 and 3.
        If more IsNot Nothing Then Exec(more)
        OpenScreen(m.Bstampe, Sub(f)
                                  Dim s = DirectCast(f, stampa_pdf)
                                  choose(s)
                                  ' A choice that leaves nothing printable fails here rather than
                                  ' later in ReadPdf.
                                  Assert.True(s.Button1.Enabled)
                                  s.Button1.PerformClick()
                                  Assert.True(s.Visible)
                              End Sub)
        Return ReadPdf()
    End Function

    Private Function ReadPdf() As List(Of String)
        Dim reader As New PdfReader(pdf)
        Dim pages As New List(Of String)
        For i = 1 To reader.NumberOfPages
            ' Decoding the page's content stream as code page 1252 keeps the drawn strings in PDF
            ' literal form, "(text)". The tests search for that form.
            pages.Add(Text.Encoding.GetEncoding(1252).GetString(reader.GetPageContent(i)))
        Next
        reader.Close()
        Return pages
    End Function

    <Fact>
    Public Sub PointInvestigationPrintsSiteInvestigationAndParameters()
        Dim pages = Print(Sub(s) s.rb1.Checked = True)
        Assert.Single(pages)
        ' The parentheses make each match exact: "(037006P1SC1)" is not found inside
        ' "(037006P1SC1L1)".
        For Each value In {"(037006P1)", "(Via Roma 1)", "(037006P1SC1)", "(EXT1)", "(037006P1SC1L1)", "(037006P1SC1G2)", "(nota par)", "(Pagina  1)"}
            Assert.Contains(value, pages(0))
        Next
    End Sub

    <Fact>
    Public Sub CurvePrintGivesEachParameterAPageWithItsCurves()
        Dim pages = Print(Sub(s) s.rb2.Checked = True)
        Assert.Equal(2, pages.Count)
        ' Page 1 is the first parameter with its curve table and values; page 2 holds the other
        ' parameter and none of page 1's curves.
        For Each value In {"(037006P1SC1)", "(037006P1SC1G2)", "(tab1)", "(secca)", "(satura)", "(0.1)"}
            Assert.Contains(value, pages(0))
        Next
        Assert.Contains("(037006P1SC1L1)", pages(1))
        Assert.DoesNotContain("(secca)", pages(1))
    End Sub

    <Fact>
    Public Sub LinearInvestigationPrintsSiteInvestigationAndParameters()
        Dim pages = Print(Sub(s) s.rb3.Checked = True)
        Assert.Single(pages)
        For Each value In {"(037006L1)", "(686100)", "(037006L1SR1)", "(EXTL)", "(037006L1SR1VP1)", "(1500)", "(nota parl)"}
            Assert.Contains(value, pages(0))
        Next
    End Sub

    <Fact>
    Public Sub AllPointInvestigationsPrintEverySite()
        Dim pages = Print(Sub(s) s.rb4.Checked = True,
                          "INSERT INTO Sito_Puntuale (pkey_spu, id_spu) VALUES (2, '037006P2'), (3, '037006P3');" &
                          "INSERT INTO Indagini_Puntuali (pkey_spu, pkey_indpu, classe_ind, tipo_ind, id_indpu) VALUES (2, 2, 'S', 'SD', '037006P2SD2');" &
                          "INSERT INTO Parametri_Puntuali (pkey_indpu, pkey_parpu, tipo_parpu, id_parpu, valore) VALUES (2, 3, 'VS', '037006P2SD2VS3', '300')")
        ' One page per site: site 2 has an investigation and a parameter, and site 3 has none but
        ' still gets a page.
        Assert.Equal(3, pages.Count)
        Assert.Contains("(037006P1SC1G2)", pages(0))
        Assert.Contains("(037006P2SD2VS3)", pages(1))
        Assert.Contains("(Pagina  2)", pages(1))
        Assert.Contains("(037006P3)", pages(2))
        ' With no parentheses, any text that contains the id counts, such as "037006P2SD2VS3".
        ' This checks that nothing of site 2 spills onto site 3's page.
        Assert.DoesNotContain("037006P2SD2", pages(2))
    End Sub

    <Fact>
    Public Sub AllLinearInvestigationsPrintEverySite()
        Dim pages = Print(Sub(s) s.rb5.Checked = True,
                          "INSERT INTO Sito_Lineare (pkey_sln, id_sln) VALUES (2, '037006L2'), (3, '037006L3');" &
                          "INSERT INTO Indagini_Lineari (pkey_sln, pkey_indln, classe_ind, tipo_ind, id_indln) VALUES (2, 2, 'GL', 'SR', '037006L2SR2')")
        Assert.Equal(3, pages.Count)
        Assert.Contains("(037006L1SR1VP1)", pages(0))
        Assert.Contains("(037006L2SR2)", pages(1))
        Assert.Contains("(037006L3)", pages(2))
        ' Same check as for point sites: site 3 has no investigation and must show none of site
        ' 2's.
        Assert.DoesNotContain("037006L2SR2", pages(2))
    End Sub

    <Fact>
    Public Sub ASecondPrintFollowsTheFirst()
        Dim m = StartMain()
        SeedSurvey()
        OpenScreen(m.Bstampe, Sub(f)
                                  Dim s = DirectCast(f, stampa_pdf)
                                  s.rb1.Checked = True
                                  ' Deselecting lv2's only item must disable Crea PDF, so the
                                  ' button follows the selection.
                                  s.lv2.Items(0).Selected = False
                                  Assert.False(s.Button1.Enabled)
                                  s.lv2.Items(0).Selected = True
                                  s.Button1.PerformClick()
                                  s.rb3.Checked = True
                                  s.Button1.PerformClick()
                              End Sub)
        ' Single shows that the second print replaced the file rather than adding to it.
        Assert.Contains("(037006L1SR1)", ReadPdf().Single())
    End Sub

    <Fact>
    Public Sub ColumnClickSortsAndASecondClickReverses()
        Dim m = StartMain()
        ' The rows are inserted as 2, 10, 1, and the list first shows them in that order.
        Exec("INSERT INTO Sito_Puntuale (pkey_spu, id_spu) VALUES (2, '037006P2'), (10, '037006P10'), (1, '037006P1')")
        ' OnColumnClick is protected, so it is invoked through reflection to raise ColumnClick as
        ' a header click would.
        Dim click = Sub(lv As ListView, column As Integer) GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, {New ColumnClickEventArgs(column)})
        Dim shown = Function(lv As ListView) String.Join(",", lv.Items.Cast(Of ListViewItem)().Select(Function(x) x.Text))
        OpenScreen(m.Bstampe, Sub(f)
                                  Dim s = DirectCast(f, stampa_pdf)
                                  s.rb1.Checked = True
                                  Assert.Equal("037006P2,037006P10,037006P1", shown(s.lv1))
                                  click(s.lv1, 0)
                                  ' String.Compare works on text, not numbers. "037006P1" is a
                                  ' prefix of "037006P10", so it sorts first, and "P10" comes
                                  ' before "P2" because "1" < "2".
                                  Assert.Equal("037006P1,037006P10,037006P2", shown(s.lv1))
                                  click(s.lv1, 0)
                                  Assert.Equal("037006P2,037006P10,037006P1", shown(s.lv1))
                                  click(s.lv1, 1)
                                  ' Clicking another column starts ascending again, and with these
                                  ' rows it gives the same order as column 0.
                                  Assert.Equal("037006P1,037006P10,037006P2", shown(s.lv1))
                              End Sub)
    End Sub

    <Fact>
    Public Sub SiteWithoutInvestigationsCannotBePrinted()
        Dim m = StartMain()
        ' This site has no investigations, so the list has nothing to print and the status strip
        ' explains why.
        Exec("INSERT INTO Sito_Puntuale (pkey_spu, id_spu) VALUES (1, '037006P1')")
        OpenScreen(m.Bstampe, Sub(f)
                                  Dim s = DirectCast(f, stampa_pdf)
                                  s.rb1.Checked = True
                                  Assert.False(s.Button1.Enabled)
                                  Assert.Equal("Non esistono indagini nel database per questa ricerca", s.TSS_stampa.Text)
                              End Sub)
    End Sub

End Class
