' メイン画面の仕事（一覧、新規作成・編集、設定、削除、起動時表示、終了）
Public Class MainWindowTests
    Inherits FormTest

    <Fact>
    Public Sub StartListsEntriesAtSavedPlace()
        ' NPL and NPT in MainWindow place the main form, here at 30, 20.
        Dim main As Form1 = OpenMain("[MainWindow]
NPL=30
NPT=20
[Weather]
URL=http://example.com/a
WIDTH=300
[Clock]
URL=http://example.com/b
")
        Assert.Equal(New Point(30, 20), main.Location)
        Assert.Equal("WebWind2 Ver 1.0", main.Text)
        ' Rows follow the section order of the file; sub-item 1 holds the name and sub-item 2 the
        ' width.
        Assert.Equal({"Weather", "Clock"}, From item As ListViewItem In main.ListView1.Items Select item.SubItems(1).Text)
        Assert.Equal("300", main.ListView1.Items(0).SubItems(2).Text)
        ' The first row starts selected, which later tests rely on when they press Button1 without
        ' selecting.
        Assert.True(main.ListView1.Items(0).Selected)
    End Sub

    <Fact>
    Public Sub EditorRefusesEmptyNameCreatesAndEdits()
        Dim main As Form1 = OpenMain("[Weather]
URL=http://example.com/a
")
        Dim editor As Form3 = WebWind2.My.MyProject.Forms.Form3
        Dim shown As String = Nothing
        ' With no row selected, Button4 opens the editor for a new entry, so the name box is empty
        ' and the opacity box shows its default of 100.
        main.ListView1.Items(0).Selected = False
        Answered = 0
        WhenShown(Sub()
                      shown = editor.TextBox1.Text & "|" & editor.TextBox9.Text
                      ' The answer timer starts before the click because the warning box blocks
                      ' until it is answered.
                      AnswerBox(DialogResult.OK)
                      ' This first click has an empty name, so it raises exactly one warning and
                      ' saves nothing.
                      editor.Button1.PerformClick()
                      editor.TextBox1.Text = "Clock"
                      editor.TextBox2.Text = "http://example.com/b"
                      editor.CheckBox1.Checked = True
                      editor.Button1.PerformClick()
                  End Sub)
        ' Button4 shows the editor modally and returns after it closes, so the asserts below see
        ' the saved result.
        main.Button4.PerformClick()
        Assert.Equal("|100", shown)
        Assert.Equal(1, Answered)
        ' The new section is added after the existing one.
        Assert.Equal({"Weather", "Clock"}, IniFile.GiniSec(IniPath))
        Assert.Equal("1", IniFile.Gini("Clock", "VIEW", "", IniPath))
        Assert.Equal(2, main.ListView1.Items.Count)

        ' 編集: 開くたびに選択した項目の内容を表示し、名前は変えられない
        main.ListView1.Items(0).Selected = True
        WhenShown(Sub()
                      shown = editor.TextBox1.Text & "|" & editor.TextBox1.ReadOnly & "|" & editor.TextBox2.Text
                      editor.TextBox2.Text = "http://example.com/c"
                      editor.Button1.PerformClick()
                  End Sub)
        main.Button4.PerformClick()
        Assert.Equal("Weather|True|http://example.com/a", shown)
        ' Sub-item 4 of the row shows the URL, proving the list was rebuilt after saving.
        Assert.Equal("http://example.com/c", main.ListView1.Items(0).SubItems(4).Text)
    End Sub

    <Fact>
    Public Sub SettingsSaveModeAndDelay()
        Dim main As Form1 = OpenMain("[MainWindow]
MODE=0
DELAY=0
")
        Dim settings As Form4 = WebWind2.My.MyProject.Forms.Form4
        WhenShown(Sub()
                      ' Checking the box sets Mode to 1; the delay is in minutes.
                      settings.CheckBox1.Checked = True
                      settings.TextBox1.Text = "3"
                      settings.Button1.PerformClick()
                  End Sub)
        ' Button6 opens the settings form modally.
        main.Button6.PerformClick()
        Assert.Equal(1, main.Mode)
        Assert.Equal(3, delayTime)
        Assert.Equal("1", IniFile.Gini("MainWindow", "MODE", "", IniPath))
        Assert.Equal("3", IniFile.Gini("MainWindow", "DELAY", "", IniPath))

        ' 開き直すと今の設定を表示し、キャンセルでは何も書かない
        Dim shown As String = Nothing
        WhenShown(Sub()
                      shown = settings.CheckBox1.Checked & "|" & settings.TextBox1.Text
                      settings.TextBox1.Text = "9"
                      ' Button2 closes without saving, so the 9 typed here never reaches the file.
                      settings.Button2.PerformClick()
                  End Sub)
        main.Button6.PerformClick()
        Assert.Equal("True|3", shown)
        Assert.Equal("3", IniFile.Gini("MainWindow", "DELAY", "", IniPath))
    End Sub

    <Fact>
    Public Sub DeleteAsksThenClosesAndRemovesEntry()
        Dim main As Form1 = OpenMain("[Weather]
URL=about:blank
[Clock]
URL=about:blank
")
        ' Opens a widget for the first row, which is selected at start.
        main.Button1.PerformClick()
        Dim widget As Form = WWDatas("Weather").form
        main.ListView1.Items(0).Selected = True
        Answered = 0
        ' Answering No keeps the widget open and the entry in the list.
        AnswerBox(DialogResult.No)
        main.Button5.PerformClick()
        Assert.Equal(1, Answered)
        Assert.Equal(2, main.ListView1.Items.Count)
        Assert.False(widget.IsDisposed)

        ' Answering Yes closes the widget and removes the entry from the file, WWDatasTitle and
        ' the list.
        AnswerBox(DialogResult.Yes)
        main.Button5.PerformClick()
        Assert.True(widget.IsDisposed)
        Assert.Equal({"Clock"}, IniFile.GiniSec(IniPath))
        Assert.Equal({"Clock"}, WWDatasTitle)
        Assert.Equal("Clock", main.ListView1.Items(0).SubItems(1).Text)

        ' 削除した項目を選んでいたメイン画面に、他の画面から戻る
        Dim other As New Form
        ' Switching to another form and back makes the main form activate while its selected entry
        ' is gone; WaitFor fails the test if either activation never happens.
        other.Show()
        WaitFor(Function() Form.ActiveForm Is other)
        main.Activate()
        WaitFor(Function() Form.ActiveForm Is main)
        other.Dispose()
    End Sub

    <Fact>
    Public Sub StartupMarksAndOpensViewEntriesAfterDelay()
        ' MODE=1 with DELAY=2 opens VIEW entries after 2 minutes, so Timer1 gets 2 × 60 × 1000 =
        ' 120000 ms.
        Dim main As Form1 = OpenMain("[MainWindow]
MODE=1
DELAY=2
[Weather]
URL=about:blank
VIEW=1
[Clock]
URL=about:blank
")
        ' △ marks an entry waiting to open at startup; the others get a full-width space.
        Assert.Equal("△", main.ListView1.Items(0).Text)
        Assert.Equal("　", main.ListView1.Items(1).Text)
        Assert.True(main.Timer1.Enabled)
        Assert.Equal(120000, main.Timer1.Interval)

        ' A short interval makes the timer fire now. Only the VIEW entry opens, its mark becomes
        ' ○, and the timer stops after one run.
        main.Timer1.Interval = 10
        WaitFor(Function() WWDatas("Weather").form IsNot Nothing)
        Assert.Null(WWDatas("Clock").form)
        Assert.Equal("○", main.ListView1.Items(0).Text)
        Assert.False(main.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub ExitClosesWidgetsAndSavesPlaces()
        Dim main As Form1 = OpenMain("[Weather]
URL=about:blank
")
        main.Button1.PerformClick()
        Dim widget As Form = WWDatas("Weather").form
        widget.Location = New Point(15, 25)
        main.Location = New Point(70, 60)
        ' Button3 ends the program: each widget is closed and its reference cleared, and the last
        ' places of main and widget are saved as NPL and NPT.
        main.Button3.PerformClick()
        Assert.True(widget.IsDisposed)
        Assert.Null(WWDatas("Weather").form)
        Assert.Equal({"70", "60", "15", "25"}, {IniFile.Gini("MainWindow", "NPL", "", IniPath), IniFile.Gini("MainWindow", "NPT", "", IniPath),
                                              IniFile.Gini("Weather", "NPL", "", IniPath), IniFile.Gini("Weather", "NPT", "", IniPath)})
    End Sub
End Class
