''' <summary>
''' Lists the reservations it is given (PictureBox2_Click passes the store's, read again after the
''' late ones were marked).
''' </summary>
Public Class frmReservaMesa
    Private _listaReservas As List(Of modelBrilatra.ReservaMesa)

    Sub New(listaReservas As List(Of modelBrilatra.ReservaMesa))

        ' This call is required by the designer.
        InitializeComponent()
        _listaReservas = listaReservas

    End Sub

    Private Sub frmReservaMesa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            For Each reserva In _listaReservas
                dgvReservas.Rows.Add(reserva.Codigo, reserva.NomeCliente, reserva.Telefone, reserva.DataReserva, reserva.QtdPessoas, reserva.Status)
            Next
        Catch ex As Exception
            MsgBox("Erro ao carregar reservas. Detalhes: " & ex.Message)
            insereLog("Erro ao carregar reservas. Detalhes: " & ex.Message)
        End Try
    End Sub
End Class
