' 小窓（frmWW）の仕事: 計算したアドレスの表示、再読み込み、不透明度、閉じる、エラー
Public Class WidgetTests
    Inherits FormTest

    ''' <summary>
    ''' The widget reads the text between the ANASS and ANAES markers, here 123.
    ''' </summary>
    Private Const Page As String = "<html><body>
<p>price:<b>123</b></p>
</body></html>"

    <Fact>
    Public Sub ViewOpensOneWidgetOnComputedAddressAndReloads()
        Using server As New PageServer(Page)
            Dim site As String = "http://127.0.0.1:" & server.Port
            ' In the URL, $X and $Y take the width and height, and $H takes the text read from
            ' ANAURL.
            Dim main As Form1 = OpenMain("[W]
URL=" & site & "/chart?w=$X&h=$Y&v=$H
WIDTH=300
HEIGHT=200
REFTIME=5
ANAURL=" & site & "/data
ANASS=<b>
ANAES=</b>
")
            main.Button1.PerformClick()
            Dim widget As frmWW = WWDatas("W").form
            ' Timer1 is enabled once loading has finished, so waiting on it waits for both
            ' requests.
            WaitFor(Function() widget.Timer1.Enabled)
            ' The data page is fetched before the chart, whose address needs the value found in
            ' it.
            Assert.Equal({"/data", "/chart?w=300&h=200&v=123"}, server.Requests)
            Assert.Equal(New Size(300, 200), widget.ClientSize)
            Assert.StartsWith("W ", widget.Text)
            ' After loading, the page body gets a zero margin.
            Assert.Equal("margin:0;", widget.WebBrowser1.Document.Body.Style)
            ' REFTIME is in minutes: 5 × 60 × 1000 = 300000 ms.
            Assert.Equal(300000, widget.Timer1.Interval)
            Assert.Equal("○", main.ListView1.Items(0).Text)

            ' 開いている項目には二つ目の窓を開かない
            main.ListView1.Items(0).Selected = True
            ' Pressing Button1 again for an open entry keeps the same window.
            main.Button1.PerformClick()
            Assert.Same(widget, WWDatas("W").form)
            Assert.Single(Application.OpenForms.OfType(Of frmWW))

            ' 再読み込み: 時間が来ると読み直し、読み終えてから次を数える
            widget.Timer1.Interval = 10
            ' A short interval forces a reload. Four requests mean data and chart were fetched
            ' again, and the interval returning to 300000 shows the timer was reset after the
            ' reload.
            WaitFor(Function() server.Requests.Count >= 4 AndAlso widget.Timer1.Interval = 300000)
            Assert.Equal("/chart?w=300&h=200&v=123", server.Requests.Last)
        End Using
    End Sub

    <Fact>
    Public Sub InactiveWidgetIsTranslucentAndMainSelectsItsRow()
        Dim main As Form1 = OpenMain("[A]
URL=about:blank
[B]
URL=about:blank
OPACITY=80
")
        main.ListView1.Items(1).Selected = True
        ' Opens B, the selected row.
        main.Button1.PerformClick()
        Dim widget As frmWW = WWDatas("B").form
        ' 小窓を使う（ページに焦点があるので不透明）
        main.ListView1.Items(0).Selected = True
        widget.Activate()
        ' While active, the widget is fully opaque and main.actTitle names it.
        WaitFor(Function() main.actTitle = "B" AndAlso widget.Opacity = 1)
        ' メイン画面に戻ると小窓は半透明になり、一覧はその項目を選ぶ
        main.Activate()
        ' When inactive, the widget uses OPACITY=80 as 0.8, and the main list selects the widget's
        ' row.
        WaitFor(Function() widget.Opacity = 0.8)
        Assert.True(main.ListView1.Items(1).Selected)
    End Sub

    <Fact>
    Public Sub CloseSavesWidgetPlace()
        Dim main As Form1 = OpenMain("[W]
URL=about:blank
")
        main.Button1.PerformClick()
        Dim widget As Form = WWDatas("W").form
        widget.Location = New Point(40, 50)
        main.ListView1.Items(0).Selected = True
        ' Button2 closes the selected widget, saves its place as NPL and NPT, and clears the mark.
        main.Button2.PerformClick()
        Assert.True(widget.IsDisposed)
        Assert.Equal("　", main.ListView1.Items(0).Text)
        Assert.Equal("40 50", IniFile.Gini("W", "NPL", "", IniPath) & " " & IniFile.Gini("W", "NPT", "", IniPath))

        ' 次に開くと保存した位置に出る
        main.ListView1.Items(0).Selected = True
        main.Button1.PerformClick()
        Assert.Equal(New Point(40, 50), WWDatas("W").form.Location)
    End Sub

    <Fact>
    Public Sub BadAddressShowsErrorAndFreesEntry()
        Using server As New PageServer(Page)
            ' NoEnd's end marker </i> is not in the page, and NotAddress has no valid URL; each
            ' should show one error box and free the entry.
            Dim main As Form1 = OpenMain("[NoEnd]
URL=http://127.0.0.1:" & server.Port & "/chart?v=$H
ANAURL=http://127.0.0.1:" & server.Port & "/data
ANASS=<b>
ANAES=</i>
[NotAddress]
URL=not an address
")
            Answered = 0
            For row As Integer = 0 To 1
                main.ListView1.Items(row).Selected = True
                ' The error box is modal, so its answer is queued before the click.
                AnswerBox(DialogResult.OK)
                main.Button1.PerformClick()
                Assert.Equal(row + 1, Answered)
                Assert.Null(WWDatas(WWDatasTitle(row)).form)
                Assert.Equal("　", main.ListView1.Items(row).Text)
            Next
            Assert.All(Application.OpenForms.OfType(Of frmWW), Sub(widget) Assert.True(widget.IsDisposed))
            ' Only the data page was requested, so a failed read stops before the chart address is
            ' used.
            Assert.Equal({"/data"}, server.Requests)
        End Using
    End Sub

    <Fact>
    Public Sub ConvSExpandsEscapes()
        Dim main As Form1 = OpenMain("[W]
URL=about:blank
WIDTH=300
HEIGHT=200
")
        main.Button1.PerformClick()
        Dim widget As frmWW = WWDatas("W").form
        ' 大文字小文字を問わず、$$ は $、知らない文字は $ を除いて残し、最後の $ は捨てる
        Assert.Equal("w=300&h=200&$&Z&v=", widget.Conv_S("w=$x&h=$Y&$$&$Z&v=$H$"))
    End Sub
End Class
