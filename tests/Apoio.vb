<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the test classes share: the program's assembly and moduloGerenciador, SQL on MariaDB,
''' reflection on forms, TALTATIX.UDL and the watchers of message boxes and dialogs. The UI tests
''' cannot run in parallel under Mono.
''' </summary>
Friend Module Apoio
    Private Const Todos = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
    Friend ReadOnly Programa As Reflection.Assembly = GetType(GerenciadorBrilatra.frmPrincipal).Assembly
    Friend ReadOnly Modulo As Type = Programa.GetType("GerenciadorBrilatra.moduloGerenciador")

    Private Function Comando(cn As MySqlConnector.MySqlConnection, texto As String, valores() As Object) As MySqlConnector.MySqlCommand
        Dim cmd As New MySqlConnector.MySqlCommand(texto, cn)
        For i = 0 To valores.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Return cmd
    End Function

    Private Function Conexao(banco As String) As MySqlConnector.MySqlConnection
        Return New MySqlConnector.MySqlConnection("server=127.0.0.1;port=3306;user id=brilatra;password=brilatra;database=" & banco)
    End Function

    ''' <summary>Runs texto on banco ("brilatra" or "taltatix") with @p0, @p1…; its first value.</summary>
    Friend Function Sql(banco As String, texto As String, ParamArray valores() As Object) As Object
        Using cn = Conexao(banco)
            cn.Open()
            Return Comando(cn, texto, valores).ExecuteScalar()
        End Using
    End Function

    Friend Function Linhas(banco As String, texto As String, ParamArray valores() As Object) As DataTable
        Using cn = Conexao(banco)
            Dim t As New DataTable
            Call New MySqlConnector.MySqlDataAdapter(Comando(cn, texto, valores)).Fill(t)
            Return t
        End Using
    End Function

    ''' <summary>frmPrincipal's default instance, the one ControlPedido and frmAndamento reach.</summary>
    Friend Function Principal() As GerenciadorBrilatra.frmPrincipal
        Dim forms = Programa.GetType("GerenciadorBrilatra.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Dim frm As GerenciadorBrilatra.frmPrincipal = forms.GetType.GetProperty("frmPrincipal").GetValue(forms)
        ' The tests run the timers' work themselves; ticking in a later test's message loop it
        ' would act on that test's store.
        Membro(frm, "TimerImportarPedido").Enabled = False
        Membro(frm, "TimerMovimento").Enabled = False
        Return frm
    End Function

    Friend Function Chamar(alvo As Object, metodo As String, ParamArray args() As Object) As Object
        Return alvo.GetType.GetMethod(metodo, Todos).Invoke(alvo, args)
    End Function

    ''' <summary>A field or property of alvo (a form's WithEvents controls are properties).</summary>
    Friend Function Membro(alvo As Object, nome As String) As Object
        Dim p = alvo.GetType.GetProperty(nome, Todos)
        Return If(p IsNot Nothing, p.GetValue(alvo), alvo.GetType.GetField(nome, Todos).GetValue(alvo))
    End Function

    ''' <summary>TALTATIX.UDL beside the exe; a file already right stays as it is.</summary>
    Friend Sub EscreverUdl()
        Dim udl = Path.Combine(Path.GetDirectoryName(Programa.Location), "TALTATIX.UDL")
        Dim texto = "[oledb]" & vbCrLf & "Provider=SQLOLEDB.1;Initial Catalog=taltatix;Data Source=127.0.0.1" & vbCrLf
        If Not File.Exists(udl) OrElse File.ReadAllText(udl) <> texto Then File.WriteAllText(udl, texto)
    End Sub

    ''' <summary>pedidoImportacao on its own thread, as TimerImportarPedido starts it.</summary>
    Friend Sub Importar(frm As GerenciadorBrilatra.frmPrincipal)
        Dim t As New Threading.Thread(Sub() Chamar(frm, "pedidoImportacao"))
        frm.GetType.GetField("threadEnvioPedido", Todos).SetValue(frm, t)
        t.Start()
        t.Join()
    End Sub

    ''' <summary>
    ''' MsgBox and ShowDialog block under Xvfb: a timer running in their modal loop records each
    ''' message (or the dialog's type name) and closes it. Where a message is followed by End,
    ''' which would end the test runner, the timer throws from the loop instead (texts in
    ''' abortarEm): the exception leaves MsgBox and reaches the caller's Catch.
    ''' </summary>
    Friend Class Dialogos
        Implements IDisposable
        Public ReadOnly Vistos As New List(Of String)
        ''' <summary>Answers a window itself where it returns True; the others are closed.</summary>
        Public Responder As Func(Of Form, Boolean)
        Private ReadOnly abortarEm() As String
        Private timer As Timer

        Public Sub New(ParamArray abortarEm() As String)
            Me.abortarEm = abortarEm
            Vigiar()
        End Sub

        Private Sub Vigiar()
            timer = New Timer With {.Interval = 100}
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
        End Sub

        Private Sub Tick(sender As Object, e As EventArgs)
            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not x.InvokeRequired).ToList
                Dim campo = f.GetType.GetField("msgbox_text", Todos)
                Dim texto As String = If(campo Is Nothing, f.GetType.Name, CStr(campo.GetValue(f)))
                Vistos.Add(texto)
                If Responder IsNot Nothing AndAlso Responder(f) Then Continue For
                f.Close()
                If abortarEm.Any(Function(a) texto.StartsWith(a)) Then
                    ' An exception thrown from a tick leaves that timer stuck; a new one takes over.
                    timer.Stop()
                    Vigiar()
                    Throw New OperationCanceledException(texto)
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Stop()
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Runs acao while a watcher answers each message box Yes and hands each other modal window to
    ''' dialogo once, as a user would; returns the message boxes' texts.
    ''' </summary>
    Friend Function ComDialogos(acao As Action, Optional dialogo As Action(Of Form) = Nothing) As List(Of String)
        Dim textos As New List(Of String)
        Dim fim As Boolean = False
        Dim vistos As New HashSet(Of Form)
        Dim w As New Threading.Thread(
            Sub()
                While Not fim
                    Threading.Thread.Sleep(200)
                    Dim abertos() As Form = {}
                    Try
                        abertos = Application.OpenForms.Cast(Of Form).ToArray
                    Catch
                    End Try
                    For Each f In abertos.Where(Function(x) x.IsHandleCreated AndAlso x.Visible AndAlso x.Modal AndAlso vistos.Add(x))
                        If f.GetType.Name.Contains("MessageBox") Then
                            textos.Add(String.Join("|", f.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                   Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) c.GetValue(f))))
                            f.BeginInvoke(Sub() f.DialogResult = DialogResult.Yes)
                        ElseIf dialogo IsNot Nothing Then
                            f.BeginInvoke(Sub() dialogo(f))
                        End If
                    Next
                End While
            End Sub)
        w.IsBackground = True
        w.Start()
        Try
            acao()
        Finally
            fim = True
            w.Join()
        End Try
        Return textos
    End Function
End Module
