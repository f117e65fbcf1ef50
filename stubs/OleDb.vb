' Stand-in for System.Data.OleDb, compiled into the program when it is not built on Windows: no
' Access/Jet engine exists there. It holds only the members that the program calls and hands
' every call on to SQLite through Mono.Data.Sqlite; the OLE DB connection string's Data Source
' names the SQLite file.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Inner As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Inner = New SqliteConnection(ToSqlite(connectionString))
        End Sub

        ''' <summary>
        ''' Keeps only the Data Source of an OLE DB string. Every connection is opened in WAL mode,
        ''' so a reader left open does not lock out the adapters' writes.
        ''' </summary>
        Friend Shared Function ToSqlite(ByVal connectionString As String) As String
            Dim parts As New Common.DbConnectionStringBuilder()
            parts.ConnectionString = connectionString
            Return "Data Source=" & CStr(parts("Data Source")) & ";Journal Mode=WAL"
        End Function

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Positional parameters as in OLE DB: each value binds to the next "?", whatever its name.
    ''' </summary>
    Public Class OleDbParameterCollection
        Private ReadOnly owner As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            owner = command
        End Sub

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqliteParameter
            Dim p As New SqliteParameter()
            p.Value = value
            owner.Parameters.Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Inner As SqliteCommand
        Private myConnection As OleDbConnection

        Public Sub New()
            Inner = New SqliteCommand()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.New()
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Friend Sub New(ByVal command As SqliteCommand)
            Inner = command
        End Sub

        Public Property CommandText As String
            Get
                Return Inner.CommandText
            End Get
            Set(ByVal value As String)
                Inner.CommandText = value
            End Set
        End Property

        Public Property Connection As OleDbConnection
            Get
                Return myConnection
            End Get
            Set(ByVal value As OleDbConnection)
                myConnection = value
                Inner.Connection = value.Inner
            End Set
        End Property

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return New OleDbParameterCollection(Inner)
            End Get
        End Property

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Inner.ExecuteReader())
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly inner As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            inner = reader
        End Sub

        Public Function Read() As Boolean
            Return inner.Read()
        End Function

        Public ReadOnly Property HasRows As Boolean
            Get
                Return inner.HasRows
            End Get
        End Property

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return inner.IsClosed
            End Get
        End Property

        Public Sub Close()
            inner.Close()
        End Sub

        Public Function GetValue(ByVal ordinal As Integer) As Object
            Return inner.GetValue(ordinal)
        End Function

        Public Function GetString(ByVal ordinal As Integer) As String
            Return inner.GetString(ordinal)
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return inner.GetValue(ordinal)
            End Get
        End Property
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Friend ReadOnly Inner As SqliteDataAdapter
        Private ReadOnly mySelect As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            Inner = New SqliteDataAdapter(selectCommandText, OleDbConnection.ToSqlite(selectConnectionString))
            mySelect = New OleDbCommand(Inner.SelectCommand)
        End Sub

        Public ReadOnly Property SelectCommand As OleDbCommand
            Get
                Return mySelect
            End Get
        End Property

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Inner.Fill(dataSet, srcTable)
        End Function

        Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Inner.Update(dataSet, srcTable)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Once made on an adapter, its Update writes the table's added, edited and deleted rows.
    ''' </summary>
    Public Class OleDbCommandBuilder
        Private ReadOnly inner As SqliteCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            inner = New SqliteCommandBuilder(adapter.Inner)
        End Sub
    End Class

End Namespace
