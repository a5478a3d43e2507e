' Reads department rows from the depto table, either as a list of active ones or as a single row
' loaded by code into the current object. Each text column passes through mCstr, and each method
' opens its own connection from GetConSQL and closes it in Finally.
Imports System.Data.SqlClient

Public Class depto
    Public Property codigo As Integer
    Public Property nome As String = ""
    Public Property finalidade As String = ""
    Public Property situacao As String = ""
    Public Property completa1und As String = ""
    Public Property DeptosVinculados As String = ""

    ''' <summary>
    ''' Returns only rows whose situacao is 'ATIVO' and whose finalidade contains 'SAI' in any
    ''' letter case, sorted by nome, or an empty list when none match. DeptosVinculados is not read
    ''' here and stays at its default in these items.
    ''' </summary>
    Public Function selecionar() As List(Of depto)
        Dim cmd As SqlCommand = New SqlCommand
        Dim dr As SqlDataReader
        Dim listDepto As New List(Of depto)
        Try
            cmd.Connection = New SqlConnection(GetConSQL)
            cmd.Connection.Open()
            cmd.CommandText = "select codigo, nome, finalidade, situacao, completa1und " &
                                "from depto where situacao = 'ATIVO' and charindex('SAI', " &
                                "upper(finalidade)) > 0 order by nome "
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read()
                    Dim depto As New depto
                    depto.codigo = dr("codigo")
                    depto.nome = mCstr(dr("nome"))
                    depto.finalidade = mCstr(dr("finalidade"))
                    depto.situacao = mCstr(dr("situacao"))
                    depto.completa1und = mCstr(dr("completa1und"))
                    listDepto.Add(depto)
                Loop
            End If
            Return listDepto
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar deptos. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Fills this instance from the matching row and returns True whether or not a row was found.
    ''' When nothing matches, the properties keep their earlier values.
    ''' </summary>
    Public Function selecionar(ByVal codDepto As String) As Boolean
        Dim cmd As SqlCommand = New SqlCommand
        Dim dr As SqlDataReader
        Try
            cmd.Connection = New SqlConnection(GetConSQL)
            cmd.Connection.Open()
            cmd.CommandText = "select codigo, nome, finalidade, situacao, completa1und,deptosVinculados from depto where codigo=@codigo "
            ' Right-aligns the trimmed code in three characters: "7" becomes "  7", while "1234"
            ' keeps only "234".
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = Right(Space(3) & codDepto.Trim, 3)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Me.codigo = dr("codigo")
                Me.nome = mCstr(dr("nome"))
                Me.finalidade = mCstr(dr("finalidade"))
                Me.situacao = mCstr(dr("situacao"))
                Me.completa1und = mCstr(dr("completa1und"))
                Me.DeptosVinculados = mCstr(dr("deptosVinculados"))
            End If
            Return True
        Catch ex As Exception
            Throw New Exception("Ero ao selecionar deptos. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
