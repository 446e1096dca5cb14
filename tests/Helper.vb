Imports System.Net

' テスト用の手順: INIファイルの用意、メイン画面の表示、モーダル画面への応答、ページの配信
Public Module Helper
    ' プログラムと同じフォルダの設定ファイル（Main が使うもの）
    Public ReadOnly IniPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Form1).Assembly.Location), "WebWind2.ini")
    ' 答えたメッセージボックスの数
    Public Answered As Integer

    ' INIファイルを書き、プログラムと同じくメイン画面（既定のインスタンス）を開く
    Public Function OpenMain(ByVal ini As String) As Form1
        ' Module-level data outlives a test, so the dictionary is emptied before the new file is
        ' loaded.
        IO.File.WriteAllText(IniPath, ini)
        WWDatas.Clear()
        ' The default instance is the one program code reaches through Form1, so the test drives
        ' the same form.
        Dim main As Form1 = WebWind2.My.MyProject.Forms.Form1
        main.Show()
        Return main
    End Function

    ' 条件が満たされるまでメッセージを処理する
    Public Sub WaitFor(ByVal done As Func(Of Boolean))
        ' Waits at most 10 seconds; the final assert turns a timeout into a failed test rather
        ' than a hang.
        Dim limit As Date = Now.AddSeconds(10)
        While Not done() AndAlso Now < limit
            ' Pumping messages lets timers and BeginInvoke callbacks run on this thread while it
            ' waits.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(done())
    End Sub

    ' 次に開くモーダル画面の中で action を実行する
    Public Sub WhenShown(ByVal action As Action)
        ' A Windows Forms timer still ticks while a modal form runs its own message loop, so
        ' action runs inside the dialog opened by the next call.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Disposing first makes the timer fire once, even if action itself
                               ' opens another modal loop.
                               t.Dispose()
                               action()
                           End Sub
        t.Start()
    End Sub

    ' 次のメッセージボックスに result のボタン（OK, Yes, No）で答える
    Public Sub AnswerBox(ByVal result As DialogResult)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Each tick looks for a MessageBoxForm with a button whose text
                               ' equals the result name, such as Yes. If none is open yet, the
                               ' timer tries again 50 ms later.
                               For Each box As Form In Application.OpenForms
                                   For Each c As Control In box.Controls
                                       If TypeOf c Is Button AndAlso box.GetType.Name = "MessageBoxForm" AndAlso c.Text = result.ToString Then
                                           t.Dispose()
                                           Answered += 1
                                           CType(c, Button).PerformClick()
                                           Exit Sub
                                       End If
                                   Next
                               Next
                           End Sub
        t.Start()
    End Sub

    ' 各テストの後でメイン画面を閉じる（プログラムの終了処理 Endo が動く）。
    ' Endo の Application.Exit が送る WM_QUIT は、次のテストのモーダル画面を閉じないよう取り除く
    Public MustInherit Class FormTest
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Setting a My.Forms default instance to Nothing disposes it, so the next test gets
            ' fresh forms.
            WebWind2.My.MyProject.Forms.Form1 = Nothing
            WebWind2.My.MyProject.Forms.Form3 = Nothing
            WebWind2.My.MyProject.Forms.Form4 = Nothing
            ' Five rounds of about 20 ms let the close work and posted messages run before the
            ' next test starts.
            For i = 1 To 5 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
        End Sub
    End Class

    ' 127.0.0.1 の空きポートでページを返し、要求されたパスを記録する
    Public Class PageServer
        Implements IDisposable
        Public ReadOnly Port As Integer
        Public ReadOnly Requests As New Concurrent.ConcurrentQueue(Of String)
        Private ReadOnly listener As New HttpListener

        Public Sub New(ByVal page As String)
            ' Binding to port 0 lets the system pick a free port, which is then released for the
            ' HttpListener to take.
            Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
            listener.Start()
            Dim serve As New Threading.Thread(
                Sub()
                    Try
                        ' GetContext blocks until a request arrives. Once Dispose closes the
                        ' listener it throws, and the empty Catch ends the thread.
                        While True
                            Dim ctx As HttpListenerContext = listener.GetContext()
                            ' RawUrl keeps path and query, for example /chart?w=300&h=200&v=123.
                            Requests.Enqueue(ctx.Request.RawUrl)
                            Dim body As Byte() = Text.Encoding.UTF8.GetBytes(page)
                            ctx.Response.OutputStream.Write(body, 0, body.Length)
                            ctx.Response.Close()
                        End While
                    Catch ex As Exception
                    End Try
                End Sub)
            ' A background thread does not keep the test process alive.
            serve.IsBackground = True
            serve.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class
End Module
