' Holds one item of a delivery order: its product, quantity, unit price and flags, plus the
' add-ons attached to it, and it can nest further items through itens. Two read-only properties
' turn the add-ons list into backslash-separated text, one with the free-text note and quantities
' and one with descriptions only.
Imports System.Data.SqlClient

Public Class entregaItem
    Public Property idmoventra As Integer
    Public Property empresa As String = ""
    Public Property datac As Date
    Public Property cliente As Integer
    Public Property numero As Integer
    Public Property produto As Integer
    Public Property prod As produto
    Public Property valor As Decimal
    ''' <summary>
    ''' Worked out on each read, so changing quant or valor changes it; for example, 3 at 4.50 gives
    ''' 13.50.
    ''' </summary>
    Public ReadOnly Property precoTotal As Decimal
        Get
            Return quant * valor
        End Get
    End Property
    Public Property quant As Decimal
    Public Property tipo As String = ""
    Public Property obs As String = ""
    Public ReadOnly Property obs_Adicionais As String
        Get
            Dim ret As String = obs
            If Not IsNothing(adicionais) Then
                For Each adc In adicionais

                    ' A separator goes in only once something non-blank is already there, so with
                    ' obs "sem sal" and add-ons of 2 bacon and 1 queijo the result is "sem
                    ' sal\2-bacon\queijo", and with an empty obs it starts "2-bacon". Only
                    ' quantities above 1 get the prefix.
                    If ret.Trim.Length > 0 Then
                        ret &= "\" & IIf(adc.quantidade > 1, FormatNumber(adc.quantidade, 0) & "-", "") & adc.descricao
                    Else
                        ret &= IIf(adc.quantidade > 1, FormatNumber(adc.quantidade, 0) & "-", "") & adc.descricao
                    End If
                Next
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property strAdicionais As String
        Get
            Dim ret As String = ""
            If Not IsNothing(adicionais) Then
                For Each adc In adicionais
                    ' Unlike obs_Adicionais, this leaves out obs and the quantities.
                    If ret.Trim.Length = 0 Then
                        ret = adc.descricao
                    Else
                        ret &= "\" & adc.descricao
                    End If
                Next
            End If
            Return ret
        End Get
    End Property
    Public Property cancela As String = ""
    Public Property indiceAgru As String = ""
    Public Property impresso As String = ""
    Public Property impresse As String = ""
    Public Property valorReal As Decimal
    Public Property hora As String = ""
    Public Property grupo As String = ""
    Public Property maquino As Integer
    Public Property valobs As Decimal
    Public Property codloja As Integer
    Public Property funcionar As Integer
    Public Property id_entrega As Integer
    Public Property idPedidoItemBrilatra As Integer
    Public Property adicionais As List(Of obslancada)
    Public Property combo As String = ""
    Public Property idCombo As Integer

    Public Property itens As List(Of entregaItem)

End Class
