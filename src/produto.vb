' Represents one row of the produto table, with setters that normalize input by trimming,
' upper-casing or cutting text to fixed lengths, and loads rows through three query methods. The
' single-code selecionar fills most properties of the current instance. The search overload and
' selecionarProdDepto build new instances that hold only names, department, fraction flags and the
' price columns. All three accept only rows whose finalidade contains VENDA or BRILATRA, and the
' two list queries also drop rows whose finalidade is exactly 'VENDA/COMBO'. Each call opens its
' own connection from dados.GetConSQL, closes it in Finally, and wraps any failure in a new
' Exception that carries the original message.
Imports System.Data.SqlClient

''' <summary>
''' Every load goes through the property setters, so their rules (truncation, trimming, the origem
''' range check, CDec parsing) apply to database values as well as to values set by callers. A
''' setter that throws during a load aborts the whole query and surfaces through that query's
''' wrapped exception.
''' </summary>
Public Class produto
    Public Enum filtroProduto
        todos
        somenteVenda
    End Enum

    Private _codigo As Integer
    Public Property codigo() As Integer
        Get
            Return _codigo
        End Get
        Set(value As Integer)
            _codigo = value
        End Set
    End Property

    Private _nome As String = ""
    Public Property nome() As String
        Get
            Return _nome
        End Get
        Set(value As String)
            ' The value is trimmed first and then cut to its first 50 characters, so a
            ' 60-character name keeps characters 1 to 50. Assigning Nothing throws on Trim.
            _nome = Mid(value.Trim(), 1, 50)
        End Set
    End Property

    Private _nomei As String = ""
    Public Property nomei() As String
        Get
            Return _nomei
        End Get
        Set(value As String)
            _nomei = value
        End Set
    End Property

    Private _tipo As String = ""
    Public Property tipo() As String
        Get
            Return _tipo
        End Get
        Set(value As String)
            ' Trimmed, upper-cased and cut to 3 characters, so " kg " is stored as "KG" and "unid"
            ' as "UNI".
            _tipo = Mid(value.Trim().ToUpper(), 1, 3)
        End Set
    End Property

    Private _barra As String = ""
    Public Property barra() As String
        Get
            Return _barra
        End Get
        Set(value As String)
            ' Trimmed and cut to 13 characters, so a 14-digit input loses its last digit.
            _barra = Mid(value.Trim(), 1, 13)
        End Set
    End Property

    Private _depart As String = ""
    Public Property depart() As String
        Get
            Return _depart
        End Get
        Set(value As String)
            ' Unlike the other text setters this one does not trim, so leading spaces count toward
            ' the 3-character limit: " 1234" is stored as " 12".
            _depart = Mid(value, 1, 3)
        End Set
    End Property

    Private _grupoVenda As String = ""
    Public Property grupovenda() As String
        Get
            Return _grupoVenda
        End Get
        Set(value As String)
            _grupoVenda = value
        End Set
    End Property

    Private _grupoProducao As String = ""
    Public Property grupoProducao() As String
        Get
            Return _grupoProducao
        End Get
        Set(value As String)
            _grupoProducao = value
        End Set
    End Property

    Private _estoque As Decimal
    Public Property estoque() As Decimal
        Get
            Return _estoque
        End Get
        Set(value As Decimal)
            _estoque = value
        End Set
    End Property

    Private _fidelizacao1x10 As String = ""
    Public Property fidelizacao1x10() As String
        Get
            Return _fidelizacao1x10
        End Get
        Set(value As String)
            _fidelizacao1x10 = value
        End Set
    End Property

    Private _pcusto As Decimal
    Public Property pcusto() As Decimal
        Get
            Return _pcusto
        End Get
        Set(value As Decimal)
            _pcusto = value
        End Set
    End Property

    Private _pcompra As Decimal
    ''' <summary>
    ''' The value is exposed as String but stored as Decimal. The getter turns the decimal into text
    ''' under the current culture, and the setter parses text with CDec, which throws on non-numeric
    ''' input such as "". The loaders pass a Decimal from mCdec, so the value goes from number to
    ''' text and back.
    ''' </summary>
    Public Property pcompra() As String
        Get
            Return _pcompra
        End Get
        Set(value As String)
            _pcompra = CDec(value)
        End Set
    End Property

    Private _pmedio As Decimal
    Public Property pmedio() As Decimal
        Get
            Return _pmedio
        End Get
        Set(value As Decimal)
            _pmedio = value
        End Set
    End Property

    Private _pvenda As Decimal
    ''' <summary>
    ''' Follows the same String-over-Decimal rule as pcompra. Text assigned here must parse with
    ''' CDec under the current culture.
    ''' </summary>
    Public Property pvenda() As String
        Get
            Return _pvenda
        End Get
        Set(value As String)
            _pvenda = CDec(value)
        End Set
    End Property

    Private _promocao As Decimal
    Public Property promocao() As Decimal
        Get
            Return _promocao
        End Get
        Set(value As Decimal)
            _promocao = value
        End Set
    End Property

    Private _precoEntrega As Decimal
    Public Property precoEntrega() As Decimal
        Get
            Return _precoEntrega
        End Get
        Set(value As Decimal)
            _precoEntrega = value
        End Set
    End Property


    Private _ppromoEntrega As Decimal
    Public Property ppromoEntrega() As Decimal
        Get
            Return _ppromoEntrega
        End Get
        Set(value As Decimal)
            _ppromoEntrega = value
        End Set
    End Property


    Private _pvendaVolume As Decimal
    Public Property pvendavolume() As Decimal
        Get
            Return _pvendaVolume
        End Get
        Set(value As Decimal)
            _pvendaVolume = value
        End Set
    End Property

    Private _pvendaPrazo As Decimal
    Public Property pvendaPrazo() As Decimal
        Get
            Return _pvendaPrazo
        End Get
        Set(value As Decimal)
            _pvendaPrazo = value
        End Set
    End Property

    Private _precoBalcao As Decimal
    Public Property precoBalcao() As Decimal
        Get
            Return _precoBalcao
        End Get
        Set(value As Decimal)
            _precoBalcao = value
        End Set
    End Property


    Private _precoPromocaoBalcao As Decimal
    Public Property precoPromocaoBalcao() As Decimal
        Get
            Return _precoPromocaoBalcao
        End Get
        Set(value As Decimal)
            _precoPromocaoBalcao = value
        End Set
    End Property

    Private _precoweb As Decimal
    Public Property precoweb() As Decimal
        Get
            Return _precoweb
        End Get
        Set(value As Decimal)
            _precoweb = value
        End Set
    End Property

    Private _precoPromocaoWeb As Decimal
    Public Property precowebpromocao() As Decimal
        Get
            Return _precoPromocaoWeb
        End Get
        Set(value As Decimal)
            _precoPromocaoWeb = value
        End Set
    End Property

    Private _fiscal As String = ""
    Public Property fiscal() As String
        Get
            Return _fiscal
        End Get
        Set(value As String)
            ' Normalized the same way as tipo: trimmed, upper-cased and limited to 3 characters.
            _fiscal = Mid(value.Trim().ToUpper(), 1, 3)
        End Set
    End Property

    Private _ncm As String = ""
    Public Property NCM() As String
        Get
            Return _ncm
        End Get
        Set(value As String)
            _ncm = value
        End Set
    End Property

    Private _origem As Integer
    Public Property origem() As Integer
        Get
            Return _origem
        End Get
        Set(value As Integer)
            ' Only 0, 1 and 2 are accepted. Any other value throws, and the message includes the
            ' current codigo, so codigo should be set first for the message to identify the
            ' product. None of the loaders below assign origem, so it stays 0 unless a caller sets
            ' it.
            If (value >= 0 And value <= 2) Then
                _origem = value
            Else
                Throw New Exception("Valor inválido para o parametro origem. Produto " & codigo)
            End If

        End Set
    End Property

    Private _cfop As String = ""
    Public Property cfop() As String
        Get
            Return _cfop
        End Get
        Set(value As String)
            _cfop = value
        End Set
    End Property

    Private _baseIcms As Decimal
    Public Property baseIcms() As Decimal
        Get
            Return _baseIcms
        End Get
        Set(value As Decimal)
            _baseIcms = value
        End Set
    End Property

    Private _aliqIcms As Decimal
    Public Property aliqIcms() As Decimal
        Get
            Return _aliqIcms
        End Get
        Set(value As Decimal)
            _aliqIcms = value
        End Set
    End Property

    Private _baseIcmsSt As Decimal
    Public Property baseIcmsSt() As Decimal
        Get
            Return _baseIcmsSt
        End Get
        Set(value As Decimal)
            _baseIcmsSt = value
        End Set
    End Property

    Private _icmsSt As Decimal
    Public Property icmsSt() As Decimal
        Get
            Return _icmsSt
        End Get
        Set(value As Decimal)
            _icmsSt = value
        End Set
    End Property

    ''' <summary>
    ''' This field has no initializer, so the getter returns Nothing until it is set. The same holds
    ''' for exTipi, codGenero, Cean, ceanTrib and the IPI, COFINS and PIS CST fields below.
    ''' </summary>
    Private _cstTributacao As String
    Public Property cstTributacao() As String
        Get
            Return _cstTributacao
        End Get
        Set(value As String)
            ' Assigning Nothing throws on Trim.
            _cstTributacao = value.Trim()
        End Set
    End Property

    Private _exTipi As String
    Public Property exTipi() As String
        Get
            Return _exTipi
        End Get
        Set(value As String)
            _exTipi = value
        End Set
    End Property

    Private _codGenero As String
    Public Property codGenero() As String
        Get
            Return _codGenero
        End Get
        Set(value As String)
            _codGenero = value
        End Set
    End Property

    Private _cean As String
    Public Property Cean() As String
        Get
            Return _cean
        End Get
        Set(value As String)
            _cean = value
        End Set
    End Property

    Private _ceanTrib As String
    Public Property ceanTrib() As String
        Get
            Return _ceanTrib
        End Get
        Set(value As String)
            _ceanTrib = value
        End Set
    End Property

    Private _iva_mva As Decimal
    Public Property iva_mva() As Decimal
        Get
            Return _iva_mva
        End Get
        Set(value As Decimal)
            _iva_mva = value
        End Set
    End Property

    Private _baseIpi As Decimal
    Public Property baseIpi() As Decimal
        Get
            Return _baseIpi
        End Get
        Set(value As Decimal)
            _baseIpi = value
        End Set
    End Property

    Private _ipi As Decimal
    Public Property ipi() As Decimal
        Get
            Return _ipi
        End Get
        Set(value As Decimal)
            _ipi = value
        End Set
    End Property


    Private _valorIpi As Decimal
    Public Property valorIpi() As Decimal
        Get
            Return _valorIpi
        End Get
        Set(value As Decimal)
            _valorIpi = value
        End Set
    End Property


    Private _cstTributacaoIpi As String
    Public Property cstTributacaoIpi() As String
        Get
            Return _cstTributacaoIpi
        End Get
        Set(value As String)
            _cstTributacaoIpi = value
        End Set
    End Property


    Private _baseCofins As Decimal
    Public Property baseCofins() As Decimal
        Get
            Return _baseCofins
        End Get
        Set(value As Decimal)
            _baseCofins = value
        End Set
    End Property


    Private _cofins As Decimal
    Public Property cofins() As Decimal
        Get
            Return _cofins
        End Get
        Set(value As Decimal)
            _cofins = value
        End Set
    End Property

    Private _valorCofins As Decimal
    Public Property valorCofins() As Decimal
        Get
            Return _valorCofins
        End Get
        Set(value As Decimal)
            _valorCofins = value
        End Set
    End Property

    Private _cstTributacaoCofins As String
    Public Property cstTributacaoCofins() As String
        Get
            Return _cstTributacaoCofins
        End Get
        Set(value As String)
            _cstTributacaoCofins = value
        End Set
    End Property

    Private _basePis As Decimal
    Public Property basePis() As Decimal
        Get
            Return _basePis
        End Get
        Set(value As Decimal)
            _basePis = value
        End Set
    End Property


    Private _pis As Decimal
    Public Property Pis() As Decimal
        Get
            Return _pis
        End Get
        Set(value As Decimal)
            _pis = value
        End Set
    End Property

    Private _valorPis As Decimal
    Public Property valorPis() As Decimal
        Get
            Return _valorPis
        End Get
        Set(value As Decimal)
            _valorPis = value
        End Set
    End Property


    Private _cstTributacaoPis As String
    Public Property cstTributacaoPis() As String
        Get
            Return _cstTributacaoPis
        End Get
        Set(value As String)
            ' This setter trims, like cstTributacao, while the IPI and COFINS CST setters store
            ' their value as given.
            _cstTributacaoPis = value.Trim()
        End Set
    End Property


    Private _finalidade As String = ""
    Public Property finalidade() As String
        Get
            Return _finalidade
        End Get
        Set(value As String)
            _finalidade = value
        End Set
    End Property

    Private _impresso As String = ""
    Public Property impresso() As String
        Get
            Return _impresso
        End Get
        Set(value As String)
            _impresso = value
        End Set
    End Property

    Private _impresse As String = ""
    Public Property impresse() As String
        Get
            Return _impresse
        End Get
        Set(value As String)
            _impresse = value
        End Set
    End Property

    Private _cozinha As String = ""
    Public Property cozinha() As String
        Get
            Return _cozinha
        End Get
        Set(value As String)
            _cozinha = value
        End Set
    End Property

    Private _cozinhe As String = ""
    Public Property cozinhe() As String
        Get
            Return _cozinhe
        End Get
        Set(value As String)
            _cozinhe = value
        End Set
    End Property

    Private _maior As String = ""
    Public Property maior() As String
        Get
            Return _maior
        End Get
        Set(value As String)
            _maior = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "N" where the other flag-like strings default to "". selecionar overwrites it
    ''' from the menor column.
    ''' </summary>
    Private _permitirVendaMenor As String = "N"
    Public Property permitirVendaMenor() As String
        Get
            Return _permitirVendaMenor
        End Get
        Set(value As String)
            _permitirVendaMenor = value
        End Set
    End Property


    Private _comissao As String = ""
    Public Property comissao() As String
        Get
            Return _comissao
        End Get
        Set(value As String)
            _comissao = value
        End Set
    End Property

    Private _volume As String = ""
    Public Property volume() As String
        Get
            Return _volume
        End Get
        Set(value As String)
            _volume = value
        End Set
    End Property

    Private _qtdPorVolume As Decimal
    Public Property qtdPorVolume() As Decimal
        Get
            Return _qtdPorVolume
        End Get
        Set(value As Decimal)
            _qtdPorVolume = value
        End Set
    End Property

    Private _markupdesejado As Decimal
    Public Property markupdesejado() As Decimal
        Get
            Return _markupdesejado
        End Get
        Set(value As Decimal)
            _markupdesejado = value
        End Set
    End Property

    Private _markupreal As Decimal
    Public Property markupreal() As Decimal
        Get
            Return _markupreal
        End Get
        Set(value As Decimal)
            _markupreal = value
        End Set
    End Property

    Private _codloja As Integer
    Public Property codloja() As Integer
        Get
            Return _codloja
        End Get
        Set(value As Integer)
            _codloja = value
        End Set
    End Property

    Private _foto As String = ""
    Public Property foto() As String
        Get
            Return _foto
        End Get
        Set(value As String)
            ' Only the file name after the last backslash is kept. LastIndexOf is 0-based and Mid
            ' is 1-based, hence the +2. For "C:\img\a.jpg" LastIndexOf gives 6, and Mid from
            ' position 8 yields "a.jpg". A value with no backslash is stored unchanged.
            If (InStr(value, "\") > 0) Then
                _foto = Mid(value, value.LastIndexOf("\") + 2)
            Else
                _foto = value
            End If


        End Set
    End Property

    Private _SemanaPromocao As String = ""
    Public Property SemanaPromocao() As String
        Get
            Return _SemanaPromocao
        End Get
        Set(value As String)
            _SemanaPromocao = value
        End Set
    End Property

    Private _horarioPromocao As String = ""
    Public Property horarioPromocao() As String
        Get
            Return _horarioPromocao
        End Get
        Set(value As String)
            _horarioPromocao = value
        End Set
    End Property

    Private _horaInicioPromocao As String = ""
    Public ReadOnly Property HoraInicioPromocao() As String
        Get
            ' Takes characters 1 to 4 of horarioPromocao and puts a colon after the second, so
            ' "08001800" gives "08:00". If horarioPromocao has fewer than 2 characters, Insert
            ' throws ArgumentOutOfRangeException.
            Return Mid(_horarioPromocao, 1, 4).Insert(2, ":")
        End Get
    End Property

    Private _horafinalpromocao As String = ""
    Public ReadOnly Property horafinalpromocao() As String
        Get
            ' Takes characters 5 to 8 the same way, so "08001800" gives "18:00". If
            ' horarioPromocao has fewer than 6 characters, Mid returns fewer than 2 characters and
            ' Insert throws.
            Return Mid(_horarioPromocao, 5, 4).Insert(2, ":")
        End Get
    End Property


    Private _esto As String = ""
    Public Property esto() As String
        Get
            Return _esto
        End Get
        Set(value As String)
            ' Trimmed and upper-cased with no length limit, so "s " is stored as "S".
            _esto = value.Trim().ToUpper()
        End Set
    End Property

    Private _descric As String = ""
    Public Property descric() As String
        Get
            Return _descric
        End Get
        Set(value As String)
            ' Trimmed and cut to its first 300 characters.
            _descric = Mid(value.Trim(), 1, 300)
        End Set
    End Property

    Private _pontos As Decimal
    Public Property pontos() As Decimal
        Get
            Return _pontos
        End Get
        Set(value As Decimal)
            _pontos = value
        End Set
    End Property


    Private _vendaPorFracao As String
    Public Property vendaPorFracao() As String
        Get
            Return _vendaPorFracao
        End Get
        Set(value As String)
            _vendaPorFracao = value
        End Set
    End Property

    Private _meio As String
    ''' <summary>
    ''' The getter applies the same rule as the setter: any text IsNumeric rejects, including
    ''' Nothing and "", becomes "0,00". An unset field therefore reads as "0,00", and that value is
    ''' written back into the field on the first read.
    ''' </summary>
    Public Property meio() As String
        Get
            If Not IsNumeric(_meio) Then
                _meio = "0,00"
            End If
            Return _meio
        End Get
        Set(value As String)
            If IsNumeric(value) Then
                _meio = value
            Else
                _meio = "0,00"
            End If
        End Set
    End Property


    ''' <summary>
    ''' vendaPorFracao is read as positional flags: character 1 allows halves, 2 thirds and 3
    ''' quarters. Each is True only for an uppercase "S", so "SNS" allows halves and quarters but
    ''' not thirds, and "s" or a missing position gives False.
    ''' </summary>
    Public ReadOnly Property permiteVenderMeio() As Boolean
        Get
            If Mid(_vendaPorFracao, 1, 1).Equals("S") Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property permiteVenderUmTerco() As Boolean
        Get
            If Mid(_vendaPorFracao, 2, 1).Equals("S") Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property permiteVenderUmQuarto() As Boolean
        Get
            If Mid(_vendaPorFracao, 3, 1).Equals("S") Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    Private _PRODUTOWEBDIASEMANA As String = ""
    Public Property PRODUTOWEBDIASEMANA() As String
        Get
            Return _PRODUTOWEBDIASEMANA
        End Get
        Set(value As String)
            _PRODUTOWEBDIASEMANA = value
        End Set
    End Property

    Private _promocaowebdiasemana As String = ""
    Public Property promocaowebdiasemana() As String
        Get
            Return _promocaowebdiasemana
        End Get
        Set(value As String)
            _promocaowebdiasemana = value
        End Set
    End Property

    ''' <summary>
    ''' Loads one sellable product into this instance. Returns False when no row has this code with
    ''' VENDA or BRILATRA in finalidade, and the current values stay untouched. Unlike the list
    ''' queries, 'VENDA/COMBO' rows are included here.
    ''' </summary>
    Public Function selecionar(cod As Integer) As Boolean
        Dim sql As String = ""
        Dim dr As SqlDataReader
        ' The connection string is trimmed here but not in the list methods. Open is called inside
        ' Try so the Finally below closes the connection on every path.
        Dim Conn As New SqlClient.SqlConnection(dados.GetConSQL.Trim)
        Try
            Conn.Open()
            ' CHARINDEX over upper(finalidade) matches the word anywhere and in any case, so
            ' 'Revenda' passes because it contains VENDA. Unlike the list queries, exact
            ' 'VENDA/COMBO' rows are not excluded here.
            sql = "Select * from produto where codigo =@codigo and (CHARINDEX('VENDA', upper(finalidade)) > 0 OR CHARINDEX('BRILATRA', upper(finalidade)) > 0) "
            Dim cmd As New SqlCommand(sql, Conn)
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = cod
            dr = cmd.ExecuteReader()
            ' Only the first row is read. If several rows share the code, the others are ignored.
            If dr.HasRows Then
                dr.Read()

                ' Properties are filled in this order through their setters, so each value is
                ' normalized as it arrives. For example, nome is trimmed and cut to 50 characters
                ' and foto loses its directory part.
                Me.codigo = mCint(dr("codigo"))
                Me.nome = mCstr(dr("nome").ToString())
                Me.nomei = mCstr(dr("nomei"))
                Me.tipo = mCstr(dr("tipo").ToString())
                Me.barra = mCstr(dr("barra").ToString())
                Me.depart = mCstr(dr("depart").ToString())
                Me.pcusto = mCdec(dr("pcusto"))
                Me.pmedio = mCdec(dr("pmedio"))
                ' The Decimal from mCdec goes into the String-typed pcompra property and is parsed
                ' back by CDec. pvenda on the next line works the same way.
                Me.pcompra = mCdec(dr("pcompra"))
                Me.pvenda = mCdec(dr("pvenda"))
                Me.promocao = mCdec(dr("promocao"))
                ' Column names differ from property names here: pvenda2 fills pvendaPrazo, epreco
                ' fills precoEntrega and precoe fills pvendavolume.
                Me.pvendaPrazo = mCdec(dr("pvenda2"))
                Me.precoEntrega = mCdec(dr("epreco"))
                Me.ppromoEntrega = mCdec(dr("ppromoentrega"))
                Me.pvendavolume = mCdec(dr("precoe"))
                Me.precoBalcao = mCdec(dr("precoBalcao"))
                Me.precoPromocaoBalcao = mCdec(dr("precoPromocaoBalcao"))
                Me.precoweb = mCdec(dr("precoweb"))
                Me.precowebpromocao = mCdec(dr("precowebpromocao"))
                Me.impresso = mCstr(dr("impresso").ToString())
                Me.impresse = mCstr(dr("impresse").ToString())
                Me.cozinha = mCstr(dr("cozinha").ToString())
                Me.cozinhe = mCstr(dr("cozinhe").ToString())
                Me.comissao = mCstr(dr("comissao").ToString())
                Me.finalidade = mCstr(dr("finalidade").ToString())
                Me.grupovenda = mCstr(dr("grupovenda").ToString())
                Me.grupoProducao = mCstr(dr("grupoproducao").ToString())
                Me.maior = mCstr(dr("maior").ToString())
                ' The tipoe column supplies qtdPorVolume. volume is cleared to "" rather than
                ' read, plucro fills markupreal and lucre fills markupdesejado.
                Me.qtdPorVolume = mCdec(dr("tipoe"))
                Me.volume = ""
                Me.markupreal = mCdec(dr("plucro"))
                Me.markupdesejado = mCdec(dr("lucre"))
                Me.codloja = mCint(dr("codloja"))
                Me.foto = mCstr(dr("foto"))
                Me.SemanaPromocao = mCstr(dr("semanaProm"))
                Me.horarioPromocao = mCstr(dr("horarioprom"))
                Me.esto = mCstr(dr("esto"))
                Me.descric = mCstr(dr("descric"))
                Me.pontos = mCdec(dr("pontos"))
                Me.vendaPorFracao = mCstr(dr("vendaporfracao"))
                Me.estoque = mCdec(dr("estoque"))
                Me.fiscal = mCstr(dr("fiscal").ToString())
                ' The codncm column fills NCM.
                Me.NCM = mCstr(dr("codncm"))
                Me.fidelizacao1x10 = mCstr(dr("fidelizacao1x10"))
                ' The menor column fills permitirVendaMenor. meio passes through its setter, so
                ' non-numeric stored text becomes "0,00".
                Me.permitirVendaMenor = mCstr(dr("menor"))
                Me.meio = mCstr(dr("meio"))
                Me.PRODUTOWEBDIASEMANA = mCstr(dr("PRODUTOWEBDIASEMANA"))
                Me.promocaowebdiasemana = mCstr(dr("promocaowebdiasemana"))
                ' Properties not assigned above, such as cfop, origem and the ICMS, IPI, PIS,
                ' COFINS, CST and EAN values, keep whatever this instance held before the call.
                Return True
            End If
            Return False
        Catch ex As Exception
            ' Any failure, including a setter throwing on a bad value, reaches callers as a plain
            ' Exception. Its message has this prefix followed by the original message, and the
            ' original exception type is not kept.
            Throw New Exception("Erro ao selecionar Produto. Detalhes do erro: " & ex.Message)
        Finally
            ' This runs on every path, including the Return statements inside Try, so the
            ' connection never stays open after the call.
            Conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns new produto instances and leaves this instance unchanged. Each item carries only the
    ''' columns selected below, so other properties keep their defaults: pcusto is 0, foto is "" and
    ''' cstTributacao is Nothing.
    ''' </summary>
    Public Function selecionar(Optional pesquisa As String = "") As List(Of produto)
        Dim p As produto
        Dim Dr As SqlDataReader
        Dim ListaProdutos As New List(Of produto)
        Dim cmd As New SqlCommand
        Try
            cmd.Connection = New SqlConnection(dados.GetConSQL)
            cmd.Connection.Open()
            ' Rows must contain VENDA or BRILATRA in finalidade and must not equal 'VENDA/COMBO'
            ' exactly. A row with 'VENDA/COMBO X' still contains VENDA and differs from the
            ' excluded text, so it is returned.
            cmd.CommandText = "select codigo, nome, descric, tipo, depart, maior, pvenda, PVENDA2, promocao, epreco, ppromoentrega, precoweb, PRECOWEBPROMOCAO, precobalcao, PrecoPromocaoBalcao, PRODUTOWEBDIASEMANA, promocaowebdiasemana, vendaporfracao  FROM PRODUTO where (CHARINDEX('VENDA', upper(finalidade)) > 0 or  CHARINDEX('BRILATRA', upper(finalidade)) > 0) and finalidade <> 'VENDA/COMBO'"
            ' Blank or whitespace-only input adds no filter and returns every sellable row.
            ' Otherwise the untrimmed text, wrapped in %, matches anywhere in nome, so "ab " with
            ' a trailing space only matches names containing "ab ". Any % or _ typed by the user
            ' acts as a LIKE wildcard.
            If pesquisa.Trim.Length > 0 Then
                cmd.CommandText &= " and nome like @pesquisa "
                cmd.Parameters.Add("@pesquisa", SqlDbType.VarChar).Value = "%" & pesquisa & "%"
            End If
            Dr = cmd.ExecuteReader()
            ' With no rows the method returns an empty list, not Nothing.
            If Dr.HasRows Then
                While Dr.Read()
                    p = New produto()
                    p.codigo = mCint(Dr("codigo"))
                    p.nome = mCstr(Dr("nome").ToString())
                    p.tipo = mCstr(Dr("tipo").ToString())
                    p.depart = mCstr(Dr("depart").ToString())
                    p.maior = mCstr(Dr("maior").ToString())
                    p.descric = mCstr(Dr("descric"))
                    p.vendaPorFracao = mCstr(Dr("vendaporfracao"))
                    p.pvenda = mCdec(Dr("pvenda"))
                    p.pvendaPrazo = mCdec(Dr("pvenda2"))
                    p.promocao = mCdec(Dr("promocao"))
                    p.precoEntrega = mCdec(Dr("epreco"))
                    p.ppromoEntrega = mCdec(Dr("ppromoentrega"))
                    p.precoweb = mCdec(Dr("precoweb"))
                    p.precowebpromocao = mCdec(Dr("PRECOWEBPROMOCAO"))
                    p.precoBalcao = mCdec(Dr("precoBalcao"))
                    p.precoPromocaoBalcao = mCdec(Dr("precoPromocaoBalcao"))
                    p.PRODUTOWEBDIASEMANA = mCstr(Dr("PRODUTOWEBDIASEMANA"))
                    p.promocaowebdiasemana = mCstr(Dr("promocaowebdiasemana"))
                    ListaProdutos.Add(p)
                End While
            End If
            Return ListaProdutos
        Catch ex As Exception
            ' Failures are rethrown as a plain Exception with this prefix and the original
            ' message.
            Throw New Exception("Erro ao executar exportToBrilatra. Detalhes do erro: " & ex.Message)
        Finally
            ' The connection was assigned before Open, so it can be closed here even when Open
            ' fails.
            cmd.Connection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Maps the same subset of properties as the search overload, although Select * returns every
    ''' column. Rows are filtered by department instead of by name, and results come back as new
    ''' instances, leaving this instance unchanged.
    ''' </summary>
    Public Function selecionarProdDepto(codDepto As String) As List(Of produto)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Dim p As produto
        Dim listaProdutos As New List(Of produto)
        Try
            cmd.Connection = New SqlClient.SqlConnection(dados.GetConSQL)
            cmd.Connection.Open()
            ' depart is compared by equality with codDepto exactly as passed, with no trimming,
            ' under the same finalidade rules as the search overload.
            cmd.CommandText = "Select * from produto where depart =@depart and (CHARINDEX('VENDA', upper(finalidade)) > 0 OR CHARINDEX('BRILATRA', upper(finalidade)) > 0)  and finalidade <> 'VENDA/COMBO' "
            cmd.Parameters.Add("@depart", SqlDbType.VarChar).Value = codDepto
            dr = cmd.ExecuteReader()
            ' There is no HasRows check. When nothing matches, the loop body never runs and an
            ' empty list is returned.
            While dr.Read()
                p = New produto()
                p.codigo = mCint(dr("codigo"))
                p.nome = mCstr(dr("nome").ToString())
                p.tipo = mCstr(dr("tipo").ToString())
                p.depart = mCstr(dr("depart").ToString())
                p.maior = mCstr(dr("maior").ToString())
                p.descric = mCstr(dr("descric"))
                p.vendaPorFracao = mCstr(dr("vendaporfracao"))
                p.pvenda = mCdec(dr("pvenda"))
                p.pvendaPrazo = mCdec(dr("pvenda2"))
                p.promocao = mCdec(dr("promocao"))
                p.precoEntrega = mCdec(dr("epreco"))
                p.ppromoEntrega = mCdec(dr("ppromoentrega"))
                p.precoweb = mCdec(dr("precoweb"))
                p.precowebpromocao = mCdec(dr("PRECOWEBPROMOCAO"))
                p.precoBalcao = mCdec(dr("precoBalcao"))
                p.precoPromocaoBalcao = mCdec(dr("precoPromocaoBalcao"))
                p.PRODUTOWEBDIASEMANA = mCstr(dr("PRODUTOWEBDIASEMANA"))
                p.promocaowebdiasemana = mCstr(dr("promocaowebdiasemana"))
                listaProdutos.Add(p)
            End While
            Return listaProdutos
        Catch ex As Exception
            ' Failures are wrapped the same way as in the other loaders.
            Throw New Exception("Erro ao selecionar Produtos. Detalhes do erro: " & ex.Message)
        Finally
            ' Closes the connection on every path, including after Return.
            cmd.Connection.Close()
        End Try

    End Function

End Class
