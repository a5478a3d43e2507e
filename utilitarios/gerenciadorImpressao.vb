Namespace gerenciadorImpressao

    Public Class ImpressoraType
        Public nome As String = ""
        ' Printer share or port on Windows, or a file: the ticket's bytes are written there.
        Public caminho As String = ""
        Public ncolunas As Integer = 48
        ' "S" cuts the paper at the end of the ticket.
        Public guilhotina As String = "N"
        Public pulo As Integer = 0
        Public controleDeFluxo As String = ""
    End Class

    ''' <summary>
    ''' Builds a ticket in ESC/POS (code page 850) and sends it to the printer's caminho.
    ''' </summary>
    Public Class impressor

        Private impressora As ImpressoraType
        Private buffer As New MemoryStream
        Private Shared codificacao As Encoding = Encoding.GetEncoding(850)

        Public Sub New(impressora As ImpressoraType)
            Me.impressora = impressora
        End Sub

        Private Sub comando(ParamArray bytes() As Byte)
            buffer.Write(bytes, 0, bytes.Length)
        End Sub

        Public Sub inicializaImpressao()
            buffer = New MemoryStream
            comando(27, 64)     ' ESC @  reset
            comando(27, 116, 2) ' ESC t 2  code page 850
        End Sub

        ''' <summary>
        ''' One line of the ticket. tamanho 14 and up prints double height; centralizar centers
        ''' the text in ncolunas, filled with caractere where preencher is set.
        ''' </summary>
        Public Sub imprimirLinha(texto As String, tamanho As Integer, negrito As Boolean, enfatizado As Boolean,
                                 sublinhado As Boolean, preencher As Boolean, invertido As Boolean, centralizar As Boolean,
                                 Optional caractere As String = " ")
            If IsNothing(texto) Then texto = ""
            texto = texto.Replace(vbCr, "").TrimEnd(vbLf)
            If centralizar AndAlso texto.Length < impressora.ncolunas Then
                Dim c As String = IIf(preencher AndAlso caractere.Length > 0, caractere, " ")
                Dim esquerda As Integer = (impressora.ncolunas - texto.Length) \ 2
                texto = StrDup(esquerda, c) & texto & StrDup(impressora.ncolunas - texto.Length - esquerda, c)
            End If

            comando(27, 69, IIf(negrito, 1, 0))                 ' ESC E  bold
            comando(27, 71, IIf(enfatizado, 1, 0))              ' ESC G  double strike
            comando(27, 45, IIf(sublinhado, 1, 0))              ' ESC -  underline
            comando(29, 66, IIf(invertido, 1, 0))               ' GS B   white on black
            comando(29, 33, IIf(tamanho >= 14, 1, 0))           ' GS !   double height
            Dim b() As Byte = codificacao.GetBytes(texto & vbLf)
            buffer.Write(b, 0, b.Length)
        End Sub

        Public Function separaLinha(c As String) As String
            Return StrDup(impressora.ncolunas, c)
        End Function

        ''' <summary>
        ''' texto cut or padded to largura columns; what did not fit goes to resto. The columns
        ''' come from the widths alone: posicao and the last three arguments do not change the text.
        ''' </summary>
        Public Function Tabulacao(texto As String, largura As Integer, posicao As Integer, a As Integer, b As Integer, c As Integer,
                                  Optional ByRef resto As String = "") As String
            If IsNothing(texto) Then texto = ""
            resto = ""
            If texto.Length > largura Then
                resto = texto.Substring(largura).Trim
                texto = texto.Substring(0, largura)
            End If
            Return texto.PadRight(largura)
        End Function

        Public Sub finalizaImpressao()
            Try
                If impressora.guilhotina = "S" Then
                    comando(29, 86, 1)  ' GS V 1  partial cut
                End If
                Using fs As New FileStream(impressora.caminho, FileMode.Append, FileAccess.Write)
                    buffer.WriteTo(fs)
                End Using
            Catch ex As Exception
                Throw New Exception("Erro ao enviar a impressão para " & impressora.caminho & ". Detalhes: " & ex.Message)
            End Try
        End Sub

    End Class

End Namespace
