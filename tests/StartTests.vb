''' <summary>
''' Tests that start main through StartMain on a fresh database, then check its connection string
''' and separators, site key numbering and its limits, toval, and closing the site screens. Each
''' test calls OpenDB before controlla_maxid.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainLoadReachesTheDatabase()
        Dim m = StartMain()
        Assert.Equal("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbPath, myconn)
        Assert.NotEqual(sepsys, sepc)
        OpenDB()
        controlla_maxid("P")
        ' With no point site the first key is 1; a row with key 41 makes the next 42, one past the
        ' largest.
        Assert.Equal(1, myid)
        Exec("INSERT INTO Sito_Puntuale (pkey_spu, id_spu) VALUES (41, '037006P41')")
        controlla_maxid("P")
        Assert.Equal(42, myid)
        m.Close()
    End Sub

    <Fact>
    Public Sub KeyPastTheLimitIsRefused()
        Dim m = StartMain()
        ' With maxl at 5 and a linear site already holding key 5, the next key would pass the
        ' limit.
        Exec("UPDATE Limiti SET maxl = 5; INSERT INTO Sito_Lineare (pkey_sln, id_sln) VALUES (5, 'L5')")
        OpenDB()
        Dim said = Answering(True, Sub() controlla_maxid("L"))
        Assert.Equal(-999, myid)
        Assert.Contains("Superato il limite massimo", said.Single())
        ' Setting 7 first shows that the -999 below comes from the second refusal.
        myid = 7
        Exec("UPDATE Limiti SET minp = 0")
        Assert.Contains("I limiti di chiave non sono stati impostati", Answering(True, Sub() controlla_maxid("P")).Single())
        Assert.Equal(-999, myid)
        m.Close()
    End Sub

    <Fact>
    Public Sub TovalTurnsTheOtherSeparatorIntoTheSystemOne()
        Dim m = StartMain()
        m.Close()
        Assert.Equal("3" & sepsys & "5", toval("3" & sepc & "5"))
        ' Only the first separator is turned: in "1,2,3" the second stays.
        Assert.Equal("1" & sepsys & "2" & sepc & "3", toval("1" & sepc & "2" & sepc & "3"))
    End Sub

    <Fact>
    Public Sub SiteScreensCloseWhileOptionalNumbersAreEmpty()
        For Each screen In {"Bpuntuali", "Blineari"}
            Dim m = StartMain()
            SeedSurvey()
            ' Emptied heights leave the screens' optional number fields blank, which closing must
            ' accept.
            Exec("UPDATE Parametri_Puntuali SET quota_slm_top = NULL, quota_slm_bot = NULL; UPDATE Parametri_Lineari SET quota_slm_top = NULL, quota_slm_bot = NULL")
            Dim shown As Form = Nothing
            OpenScreen(DirectCast(m.Controls(screen), Button), Sub(f)
                                                                  shown = f
                                                                  f.Close()
                                                              End Sub)
            Assert.False(shown.Visible)
        Next
    End Sub

End Class
