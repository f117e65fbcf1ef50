Public Class ProbeTests
    <Fact>
    Public Sub Probe()
        Dim m = StartMain()
        OpenScreen(m.Bpuntuali, Sub(f)
                                    Dim p = DirectCast(f, Con_P)
                                    p.TSB_agg1.PerformClick()
                                    Console.WriteLine("id=" & p.id_spu.Text & " key=" & p.pkey_spu.Text & " status=" & p.TSS_p.Text & " panel1=" & p.Panel1.Enabled)
                                    Type(p.indirizzo, "Via Roma 1", p.coord_x)
                                    Type(p.coord_x, "686000,5", p.coord_y)
                                    Type(p.coord_y, "4929000", p.quota_slm)
                                    Console.WriteLine("mych=" & p.mych & " coordx=" & p.coord_x.Text)
                                    p.CBmodcoor.SelectedIndex = 1
                                    Console.WriteLine("modcoor=" & p.mod_identcoord.Text)
                                    Dim t = Answering(True, Sub()
 Console.WriteLine("saving")
 p.TSB_save1.PerformClick()
 Console.WriteLine("saved")
 End Sub)
                                    Console.WriteLine("msgs=" & String.Join(";", t) & " status=" & p.TSS_p.Text & " list=" & p.LBsiti.Items.Count)
                                    Console.WriteLine("db=" & Scalar("select id_spu || '|' || indirizzo || '|' || coord_x || '|' || ifnull(mod_identcoord,'') || '|' || data_sito from Sito_Puntuale"))
                                End Sub)
    End Sub
End Class
