' Stand-in for two members of System.Windows.Forms.BindingSource that fail under Mono, compiled
' into the program when it is not built on Windows. Mono's AddNew leaves Position on the old row,
' and its EndEdit does not write the bound controls' texts into the row; this class does both, as
' the program expects. As on Windows, a text that does not fit its column gives the control the
' row's value back. Every other member is the real BindingSource's.
Public Class BindingSource
    Inherits System.Windows.Forms.BindingSource

    Public Overrides Function AddNew() As Object
        Dim item As Object = MyBase.AddNew()
        Position = IndexOf(item)
        Return item
    End Function

    Public Shadows Sub EndEdit()
        For Each b As Binding In CurrencyManager.Bindings
            Try
                b.WriteValue()
            Catch ex As Exception
                b.ReadValue()
            End Try
        Next
        MyBase.EndEdit()
    End Sub
End Class
