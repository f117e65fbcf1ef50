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
        Using c As New SqliteConnection("Data Source=" & DbPath & ";Journal Mode=WAL")
            c.Open()
            Using cmd As New SqliteCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Using c As New SqliteConnection("Data Source=" & DbPath & ";Journal Mode=WAL")
            c.Open()
            Using cmd As New SqliteCommand(sql, c)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>main after its Load, with the comune filled in as a user would.</summary>
    Public Function StartMain() As main
        FreshDatabase()
        Dim m As New main()
        m.Show()
        m.pro.Text = "037" : m.tpro.Text = "Bologna"
        m.com.Text = "006" : m.tcom.Text = "Bologna"
        Return m
    End Function

    ''' <summary>
    ''' Clicks a button of main and runs work on the screen it opens modally, then closes it.
    ''' </summary>
    Public Sub OpenScreen(ByVal button As Button, ByVal work As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If f Is Nothing Then Return
                               t.Stop()
                               Try
                                   work(f)
                               Catch ex As Exception
                                   failure = ex
                               End Try
                               Try
                                   f.Close()
                               Finally
                                   If f.Visible Then f.Dispose()
                               End Try
                           End Sub
        t.Start()
        button.PerformClick()
        t.Dispose()
        button.FindForm().Close()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' Answers the message boxes that action shows, with OK or Cancel, and returns their texts.
    ''' </summary>
    Public Function Answering(ByVal ok As Boolean, ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim owner = Application.OpenForms.Cast(Of Form)().ToList()
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                   If owner.Contains(f) OrElse Not f.Visible Then Continue For
                                   Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   texts.Add(If(msg Is Nothing, f.Text, CStr(msg.GetValue(f))))
                                   Dim b = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(x) x.Text = If(ok, "OK", "Cancel"))
                                   If b Is Nothing Then b = AllControls(f).OfType(Of Button)().First()
                                   b.PerformClick()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return texts
    End Function

    Private Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Types text into a field as a user would: focus, text, then focus leaves it.</summary>
    Public Sub Type(ByVal field As Control, ByVal text As String, ByVal nextField As Control)
        field.Focus()
        field.Text = text
        nextField.Focus()
    End Sub

End Module
