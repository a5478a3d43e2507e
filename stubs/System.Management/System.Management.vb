' Stand-in for the .NET Framework's System.Management (WMI), which Mono leaves unimplemented.
' It answers only what frmPrincipal.RetornaMAC asks: the instances of
' Win32_NetworkAdapterConfiguration, one per network adapter of this machine, read from
' System.Net.NetworkInformation, with their IPEnabled and MACAddress ("AA:BB:CC:DD:EE:FF").
' Placed beside the exe for runs under Mono only; on Windows the framework's own is used.

Namespace System.Management

    Public Class ManagementBaseObject
        Friend propriedades As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                ' An unknown property name throws KeyNotFoundException here; the real
                ' ManagementBaseObject throws ManagementException (not found).
                Return propriedades(propertyName)
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject
    End Class

    Public Class ManagementClass
        Inherits ManagementObject

        Private classe As String

        Public Sub New(path As String)
            classe = path
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            If Not String.Equals(classe, "Win32_NetworkAdapterConfiguration", StringComparison.OrdinalIgnoreCase) Then
                ' Any other class throws NotSupportedException, whereas System.Management queries
                ' whatever WMI class the path names.
                Throw New NotSupportedException("Classe WMI não disponível: " & classe)
            End If
            Dim lista As New List(Of ManagementBaseObject)
            For Each nic In NetworkInterface.GetAllNetworkInterfaces()
                If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                Dim mac() As Byte = nic.GetPhysicalAddress().GetAddressBytes()
                Dim o As New ManagementObject
                ' IPEnabled here is derived from operational status and unicast addresses rather
                ' than read from the adapter's WMI configuration.
                o.propriedades("IPEnabled") = nic.OperationalStatus = OperationalStatus.Up AndAlso
                    nic.GetIPProperties().UnicastAddresses.Count > 0
                o.propriedades("MACAddress") = If(mac.Length = 0, Nothing, String.Join(":", mac.Select(Function(b) b.ToString("X2"))))
                lista.Add(o)
            Next
            Return New ManagementObjectCollection(lista)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable, IDisposable

        Private itens As List(Of ManagementBaseObject)

        Friend Sub New(itens As List(Of ManagementBaseObject))
            Me.itens = itens
        End Sub

        Public Function GetEnumerator() As ManagementObjectEnumerator
            Return New ManagementObjectEnumerator(itens)
        End Function

        Private Function GetEnumeratorNaoTipado() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Public Class ManagementObjectEnumerator
            Implements IEnumerator, IDisposable

            Private itens As List(Of ManagementBaseObject)
            Private posicao As Integer = -1

            Friend Sub New(itens As List(Of ManagementBaseObject))
                Me.itens = itens
            End Sub

            Public ReadOnly Property Current As ManagementBaseObject
                Get
                    Return itens(posicao)
                End Get
            End Property

            Private ReadOnly Property CurrentNaoTipado As Object Implements IEnumerator.Current
                Get
                    Return Current
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                posicao += 1
                Return posicao < itens.Count
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                posicao = -1
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
            End Sub
        End Class
    End Class

End Namespace
