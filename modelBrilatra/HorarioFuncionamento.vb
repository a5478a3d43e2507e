''' <summary>
''' One opening period of a store on one weekday (table horario_funcionamento). dia runs from 0
''' (Sunday) to 6 (Saturday); the hours are "HH:mm" text, as frmConfiguracao's masks give them.
''' </summary>
Public Class HorarioFuncionamento
    ''' <summary>
    ''' Indexed by dia. The order must stay Sunday first, matching DayOfWeek as used by LojaAberta.
    ''' </summary>
    Private Shared ReadOnly dias() As String = {"Domingo", "Segunda", "Terça", "Quarta", "Quinta", "Sexta", "Sábado"}
    ''' <summary>
    ''' Set only by the constructor. Every query of this class filters by it, so an instance and the
    ''' rows it returns belong to one store.
    ''' </summary>
    Private id_estabelecimento As Integer
    Public Property idHorarioFuncionamento As Integer = 0
    Public Property dia As Integer = 0
    Public Property horaAbertura As String = ""
    Public Property horaFechamento As String = ""

    Public Sub New(id_estabelecimento As Integer)
        Me.id_estabelecimento = id_estabelecimento
    End Sub

    ''' <summary>
    ''' The day's name, e.g. "Domingo" for 0.
    ''' </summary>
    Public ReadOnly Property diaStr As String
        Get
            ' A dia outside 0 to 6 raises IndexOutOfRangeException.
            Return dias(Me.dia)
        End Get
    End Property

    ''' <summary>
    ''' Stores the hours text as given. Nothing here checks that horaFechamento is later than
    ''' horaAbertura or that periods overlap, and LojaAberta depends on both.
    ''' </summary>
    Public Function inserir() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "insert into horario_funcionamento (id_estabelecimento, dia, horaAbertura, horaFechamento) values (@id_estabelecimento, @dia, @horaAbertura, @horaFechamento)"
            cmd.Parameters.AddWithValue("@id_estabelecimento", Me.id_estabelecimento)
            cmd.Parameters.AddWithValue("@dia", Me.dia)
            cmd.Parameters.AddWithValue("@horaAbertura", Me.horaAbertura)
            cmd.Parameters.AddWithValue("@horaFechamento", Me.horaFechamento)
            If cmd.ExecuteNonQuery > 0 Then
                ' LastInsertedId is a Long, converted implicitly to the Integer key.
                Me.idHorarioFuncionamento = cmd.LastInsertedId
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw New Exception("Erro ao inserir horario de funcionamento. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' The store's rows in day order, then by opening hour.
    ''' </summary>
    Public Function selecionar() As List(Of HorarioFuncionamento)
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim lista As New List(Of HorarioFuncionamento)
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            ' time_format drops the seconds, so a stored 18:00:00 comes back as "18:00", the form
            ' the masks produce.
            cmd.CommandText = "select idHorarioFuncionamento, dia, time_format(horaAbertura, '%H:%i') horaAbertura, time_format(horaFechamento, '%H:%i') horaFechamento " &
                              "from horario_funcionamento where id_estabelecimento=@id_estabelecimento order by dia, horaAbertura"
            cmd.Parameters.AddWithValue("@id_estabelecimento", Me.id_estabelecimento)
            Using dr = cmd.ExecuteReader
                While dr.Read
                    ' Each new object gets this instance's store id, so inserir or excluir called
                    ' on a listed item stays within the same store.
                    lista.Add(New HorarioFuncionamento(Me.id_estabelecimento) With {
                        .idHorarioFuncionamento = dr("idHorarioFuncionamento"),
                        .dia = dr("dia"),
                        .horaAbertura = dr("horaAbertura").ToString,
                        .horaFechamento = dr("horaFechamento").ToString})
                End While
            End Using
            Return lista
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar horarios de funcionamento. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' The row to delete comes from the argument, not from idHorarioFuncionamento. The store
    ''' condition means an id belonging to another store deletes nothing and returns False.
    ''' </summary>
    Public Function excluir(id As Integer) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "delete from horario_funcionamento where idHorarioFuncionamento=@id and id_estabelecimento=@id_estabelecimento"
            cmd.Parameters.AddWithValue("@id", id)
            cmd.Parameters.AddWithValue("@id_estabelecimento", Me.id_estabelecimento)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao excluir horario de funcionamento. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
