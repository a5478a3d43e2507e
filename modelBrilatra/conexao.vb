''' <summary>
''' The connection string every class of the library uses. It comes from the program's App.config
''' (appSettings key cnmySQL); JalsaLia mode overwrites it.
''' </summary>
Public Class conexao
    Public Shared cnmySQL As String = System.Configuration.ConfigurationManager.AppSettings("cnmySQL")
End Class
