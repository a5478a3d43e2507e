''' <summary>
''' Declares no members, so it adds only the type name.
''' </summary>
Public Class CallCenter
End Class
