' Mono-only part of the two site screens, compiled into the program when it is not built on
' Windows. When a window is closed, Mono's Form validates every child control, where .NET
' validates the active control alone; a field bound to a number column that holds no value then
' fails and refuses the close. Here the screens validate on closing as they do on Windows.
Partial Class Con_P
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
End Class

Partial Class Con_L
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
End Class
