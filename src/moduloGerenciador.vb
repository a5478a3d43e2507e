' Keeps module-level state shared across the program, with defaults, and appends each insereLog
' message as a timestamped, tab-separated line to logErroGerenciador.txt in the application
' directory, creating the file if absent.
Imports System.IO
Imports modelBrilatra


Module moduloGerenciador
    Public id_estabelecimento As Integer = 0
    Public cnpj As String = ""
    Public codloja As Integer
    Public iniciarAuto As String = ""
    Public aplicacao As String = "P"
    Public Property estabBrilatra As New Estabelecimento
    Public semConexao As Boolean = False

    Public Function insereLog(msg As String) As Boolean
        Dim arquivo As New StreamWriter(Funcoes.DiretorioAplicativo & "\logErroGerenciador.txt", True)
        'Grava uma linha.
        arquivo.WriteLine("[" & Now() & "]" & vbTab & msg)
        'Fecha o arquivo.
        arquivo.Close()
        Return True
    End Function

End Module
