''' <summary>
''' A call-center store, as BLL.CallCenterBLL.selecionarLojasCallCenter lists it: its codloja and the name lblLoja shows.
''' </summary>
Public Class CallCenter
    Public Property codloja As Integer
    Public Property nomeFantasia As String = ""
End Class
