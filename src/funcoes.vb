' Shared helpers that give the executable's folder and turn database values into Date, String,
' Integer or Decimal, putting defaults in place of DBNull.
Imports System.IO

Public Class funcoes
    Public Shared Function DiretorioAplicativo() As String
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    ''' <summary>
    ''' The parameter has no type, so it arrives as Object and any non-DBNull value goes through
    ''' implicit conversion to the return type, which throws if that conversion fails.
    ''' </summary>
    Public Shared Function mCdate(ByVal value) As Date
        If IsDBNull(value) Then
            ' DBNull becomes 1 January 1900, converted from this string.
            Return "01/01/1900"
        Else
            Return value
        End If
    End Function

    Public Shared Function mCstr(ByVal value) As String
        If IsDBNull(value) Then
            Return ""
        Else
            Return value
        End If
    End Function

    Public Shared Function mCint(ByVal value) As Integer
        If IsDBNull(value) Then
            Return 0
        Else
            Return value
        End If
    End Function

    Public Shared Function mCdec(ByVal value) As Decimal
        If IsDBNull(value) Then
            Return 0
        Else
            Return value
        End If
    End Function
End Class
