' Builds and caches the SQL Server connection string used by the data classes. The first call
' reads TALTATIX.UDL from the assembly's folder, pulls the database and server names out of its
' text, and adds the user and password from the appSettings keys sqlUsuario and sqlSenha. Later
' calls return the cached string without touching the file.
Imports System.Data.SqlClient
Imports System.IO

Module dados
    Dim conSql As String = ""

    Function GetConSQL() As String
        Dim UDLfile As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\TALTATIX.UDL"
        Dim DBName As String
        Dim instName As String
        Dim texcon As String
        Try
            If conSql.Trim.Length = 0 Then
                If File.Exists(UDLfile) Then
                    texcon = File.ReadAllText(UDLfile)
                    ' Takes the text between "Initial Catalog=" and the next semicolon after it.
                    DBName = Mid(texcon, InStr(texcon, "Initial Catalog=") + 16, (InStr(InStr(texcon, "Initial Catalog=") + 16, texcon, ";")) - (InStr(texcon, "Initial Catalog=") + 16))
                    ' Takes everything after "Data Source=" except the file's final character.
                    instName = Mid(texcon, InStr(texcon, "Data Source=") + 12, Len(texcon) - (InStr(texcon, "Data Source=") + 12))
                    If DBName.Trim = "" Then
                        Throw New Exception("Nome do DataBase não Informado")
                    End If
                    If instName.Trim = "" Then
                        Throw New Exception("Nome do servidor ou IP não Informado")
                    End If
                    conSql = "server=" & instName & "; user id=" & Configuration.ConfigurationManager.AppSettings("sqlUsuario") & "; password=" & Configuration.ConfigurationManager.AppSettings("sqlSenha") & "; database=" & DBName
                    Return conSql
                Else
                    Throw New Exception("Arquivo taltatix.udl não encontrado.")
                End If
            Else
                Return conSql
            End If
        Catch ex As Exception
            Throw New Exception("Erro:" & ex.Message)
        End Try

    End Function
End Module
