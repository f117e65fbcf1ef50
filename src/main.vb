Imports System.IO
Public Class main

    Private Sub main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mypath = Path.Combine(Application.StartupPath, "Config.mdb")
        myconn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mypath
        sepsys = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If sepsys = "," Then sepc = "." Else sepc = ","
    End Sub

    ''' <summary>
    ''' Hands the comune to the shared fields and opens a screen modally through its default
    ''' instance, which ModuleDB reaches; disposing it makes the next opening start from its Load.
    ''' </summary>
    Private Sub apri(ByVal schermo As Form)
        mypro = pro.Text
        mytpro = tpro.Text
        mycom = com.Text
        mytcom = tcom.Text
        schermo.ShowDialog()
        schermo.Dispose()
    End Sub

    Private Sub Bpuntuali_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bpuntuali.Click
        apri(Con_P)
    End Sub

    Private Sub Blineari_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Blineari.Click
        apri(Con_L)
    End Sub

    Private Sub Bstampe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bstampe.Click
        apri(stampa_pdf)
    End Sub

End Class
