Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user would: a fresh database from Config.sql where main looks for it,
''' main's load, a screen opened from main's button, and the message boxes the screen shows.
''' </summary>
Public Module Screens

    Public ReadOnly DbPath As String = Path.Combine(Application.StartupPath, "Config.mdb")

    Public Sub FreshDatabase()
        For Each f In {DbPath, DbPath & "-wal", DbPath & "-shm"}
            If File.Exists(f) Then File.Delete(f)
        Next
        Exec(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Config.sql")))
    End Sub

    Public Sub Exec(ByVal sql As String)
        Scalar(sql)
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Using c As New SqliteConnection("Data Source=" & DbPath & ";Journal Mode=WAL")
            c.Open()
            Using cmd As New SqliteCommand(sql, c)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A point site with an investigation (S/SC), a lithology parameter, a curve parameter with
    ''' two curves, and a linear site with an investigation and a parameter.
    ''' </summary>
    Public Sub SeedSurvey()
        Exec("INSERT INTO Sito_Puntuale VALUES (1, '037', '006', '037006P1', 'Via Roma 1', 686000.5, 4929000, 'GPS', 'palina', 45.5, 'CTR', '2024-03-01 00:00:00', 'nota sito');" &
             "INSERT INTO Indagini_Puntuali VALUES (1, 1, 'S', 'SC', '037006P1SC1', 'EXT1', 'archivio', 'nota ind', 0, 30, 30, 45.5, 15.5, '2024-03-02 00:00:00', '12', 'rel.pdf');" &
             "INSERT INTO Parametri_Puntuali VALUES (1, 1, 'L', '037006P1SC1L1', 0, 5, 5, 45.5, 40.5, 'A', 'M', NULL, 'nota par', '2024-03-03 00:00:00');" &
             "INSERT INTO Parametri_Puntuali VALUES (1, 2, 'G', '037006P1SC1G2', 5, 10, 5, 40.5, 35.5, '1.5', 'A', 'tab1', NULL, NULL);" &
             "INSERT INTO Curve VALUES (1, 2, 'secca', '0.1', '0.9'), (2, 2, 'satura', '1', '0.5');" &
             "INSERT INTO Sito_Lineare VALUES (1, '037', '006', '037006L1', 686000, 4929000, 686100, 4929100, 'GPS', 'picchetti', 45, 46, '2024-03-01 00:00:00', 'nota linea');" &
             "INSERT INTO Indagini_Lineari VALUES (1, 1, 'GL', 'SR', '037006L1SR1', 'EXTL', 'archivio l', 'nota indl', '2024-03-02 00:00:00', '3', 'doc.pdf');" &
             "INSERT INTO Parametri_Lineari VALUES (1, 1, 'VP', '037006L1SR1VP1', 0, 10, 10, 45, 35, '1500', 'A', 'nota parl', '2024-03-03 00:00:00')")
    End Sub

    ''' <summary>Picks the entry of a list or combo that shows text, as a user's click does.</summary>
    Public Sub Pick(ByVal list As ListControl, ByVal text As String)
        Dim i As Integer = If(TypeOf list Is ComboBox, DirectCast(list, ComboBox).FindStringExact(text), DirectCast(list, ListBox).FindStringExact(text))
        Assert.True(i >= 0, text & " is not in " & list.Name)
        list.SelectedIndex = i
    End Sub

    ''' <summary>main after its Load, with the comune filled in as a user would.</summary>
    Public Function StartMain() As main
        FreshDatabase()
        Dim m As New main()
        m.Show()
        m.pro.Text = "037" : m.tpro.Text = "Bologna"
        m.com.Text = "006" : m.tcom.Text = "Bologna"
        Return m
    End Function

    ' The answer the next dialogs get while Answering runs: OK (True), Cancel (False), or a file
    ' name for a file dialog; dialogs shown at any other time are unexpected.
    Private answer As Object
    Private said As List(Of String)
    Private unexpected As New List(Of String)
    Private answered As New List(Of Form)

    ''' <summary>
    ''' Clicks a button of main and runs work on the screen it opens modally, then closes it. A
    ''' dialog that work does not expect is cancelled and fails the test.
    ''' </summary>
    Public Sub OpenScreen(ByVal button As Button, ByVal work As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim started As Boolean = False
        Dim screen As Form = Nothing
        unexpected = New List(Of String)
        ' Mono does not fire a timer again while its own Tick runs: dialogs get a timer of their own.
        Dim dialogs As New Timer With {.Interval = 50}
        AddHandler dialogs.Tick, Sub() If started Then AnswerDialogs({button.FindForm(), screen})
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If started Then Return
                               screen = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If screen Is Nothing Then Return
                               started = True
                               dialogs.Start()
                               Try
                                   work(screen)
                               Catch ex As Exception
                                   failure = ex
                               End Try
                               answer = False
                               Try
                                   If screen.Visible Then screen.Close()
                               Finally
                                   ' A screen that refuses to close fails its test; disposing it
                                   ' only ends its modal loop so that the run goes on.
                                   If screen.Visible Then
                                       If failure Is Nothing Then failure = New Exception(screen.Name & " refused Close()")
                                       screen.Dispose()
                                   End If
                                   t.Stop()
                                   dialogs.Dispose()
                                   answer = Nothing
                               End Try
                           End Sub
        t.Start()
        button.PerformClick()
        t.Dispose()
        button.FindForm().Close()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
        Assert.Empty(unexpected)
    End Sub

    Private Sub AnswerDialogs(ByVal skip As IEnumerable(Of Form))
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If skip.Contains(f) OrElse answered.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
            answered.Add(f)
            Dim buttons = AllControls(f).OfType(Of Button)().ToList()
            Dim name = AllControls(f).OfType(Of ComboBox)().FirstOrDefault(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown)
            If TypeOf answer Is String AndAlso name IsNot Nothing Then
                ' As a user does, wait for the dialog to finish listing the folder: Mono's dialog
                ' deadlocks when it closes while it still draws the files' icons.
                Dim ready = Date.Now.AddSeconds(1)
                While Date.Now < ready
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
                name.Text = CStr(answer)
                buttons.First(Function(x) x.Text.Replace("&", "") = "Open").PerformClick()
                Continue For
            End If
            Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim text = If(msg Is Nothing, f.Text, CStr(msg.GetValue(f)))
            If answer Is Nothing Then unexpected.Add(text) Else said.Add(text)
            Dim ok = TypeOf answer Is Boolean AndAlso CBool(answer)
            Dim b = buttons.FirstOrDefault(Function(x) x.Text = If(ok, "OK", "Cancel"))
            If b Is Nothing Then b = buttons.First()
            b.PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Runs action answering the dialogs it shows with reply (OK, Cancel or a file name), and
    ''' returns the texts of the message boxes.
    ''' </summary>
    Public Function Answering(ByVal reply As Object, ByVal action As Action) As List(Of String)
        said = New List(Of String)
        answer = reply
        ' Outside a screen no timer of OpenScreen runs: this one answers instead.
        Dim t As Timer = Nothing
        If Application.OpenForms.Cast(Of Form)().All(Function(x) Not x.Modal) Then
            Dim skip = Application.OpenForms.Cast(Of Form)().ToList()
            t = New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub() AnswerDialogs(skip)
            t.Start()
        End If
        Try
            action()
        Finally
            answer = Nothing
            If t IsNot Nothing Then t.Dispose()
        End Try
        Return said
    End Function

    Private Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Types text into a field as a user would: focus, text, then focus leaves it.</summary>
    Public Sub Type(ByVal field As Control, ByVal text As String, ByVal nextField As Control)
        field.Focus()
        Application.DoEvents()
        field.Text = text
        nextField.Focus()
        Application.DoEvents()
    End Sub

End Module
