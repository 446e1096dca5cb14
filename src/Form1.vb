''' <summary>
''' Main list window that reads the entries of a sectioned settings file, through IniFile, into
''' WWDatas and WWDatasTitle, shows them in ListView1, and opens or closes one frmWW child window
''' per entry. The ListView row index, the position in WWDatasTitle and each entry's Num are the
''' same number, so each handler turns the selected row into a title key through WWDatasTitle.
''' Whether an entry's window is open is read from its form field: windowShow sets it, and
''' windowClose and the child's Disposed handler clear it. makeList redraws the status column from
''' that field after each change.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' When 1, startup marks entries with View = 1 in the list and, if delayTime is positive, opens
    ''' them once Timer1 fires.
    ''' </summary>
    Friend Mode As Integer
    ''' <summary>
    ''' Title of the entry last selected in the list or last activated as a child window;
    ''' Form1_Activated uses it to restore the selection.
    ''' </summary>
    Friend actTitle As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '1個選択の制約のため1個のみ
        If ListView1.SelectedIndices.Count > 0 Then
            ' Only the first selected index is read; it indexes WWDatasTitle because rows are
            ' built in that order.
            Dim titleStr As String = WWDatasTitle.Item(ListView1.SelectedIndices.Item(0))

            ' 空欄の時で処理されることあり、閉じるタイミングなど
            If IsNothing(WWDatas(titleStr).form) Then
                windowShow(titleStr)
                makeList()
            End If
        End If
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView1.SelectedIndices.Count > 0 Then
            Dim titleStr As String = WWDatasTitle.Item(ListView1.SelectedIndices.Item(0))
            windowClose(titleStr)
        End If
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If ListView1.Items.Count > 0 AndAlso actTitle <> "" AndAlso WWDatas.ContainsKey(actTitle) Then
            ' Num equals the row index, so this reselects the row of the entry last selected or
            ' last active.
            ListView1.Items(WWDatas.Item(actTitle).Num).Selected = True
        End If
    End Sub


    Private Sub Form1_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Closing the main window also closes the child windows and saves its position.
        Endo()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Main()
        ' The position comes from the MainWindow section, defaulting to 0 when a key is missing.
        Me.Left = IniFile.Gini("MainWindow", "NPL", "0", iniFN)
        Me.Top = IniFile.Gini("MainWindow", "NPT", "0", iniFN)

        ' データ読み込み
        iniLoad()

        ' リスト作成
        makeList(True)
        ' 起動時、選択なしエラーになるため。
        If ListView1.Items.Count > 0 Then ListView1.TopItem.Selected = True
        ' タイマー設定
        If Mode = 1 And delayTime > 0 Then
            ' delayTime is in minutes; for example 3 gives 180000 milliseconds.
            Timer1.Interval = delayTime * 60 * 1000
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the columns and every row from scratch in WWDatasTitle order; is1st is passed as
    ''' True only from Form1_Load, so the triangle marker appears only on the first build.
    ''' </summary>
    Public Sub makeList(Optional ByVal is1st As Boolean = False)
        Dim listVItems As New List(Of ListViewItem)
        ListView1.Clear()

        ListView1.Columns.Add("View", 40, HorizontalAlignment.Left)
        ListView1.Columns.Add("名前", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Width", 45, HorizontalAlignment.Left)
        ListView1.Columns.Add("Height", 45, HorizontalAlignment.Left)
        ListView1.Columns.Add("URL", 275, HorizontalAlignment.Left)
        ListView1.Columns.Add("更新間隔", 60, HorizontalAlignment.Left)
        For pnt As Integer = 0 To WWDatas.Count - 1
            Dim dtkey As String = WWDatasTitle(pnt)
            Dim sts As String = "　"
            ' A triangle marks an entry due to open automatically; an open window overrides it
            ' with a circle on the next line.
            If Mode = 1 And is1st AndAlso WWDatas.Item(dtkey).View = 1 Then sts = "△"
            If Not IsNothing(WWDatas.Item(dtkey).form) Then sts = "○"
            listVItems.Add(New ListViewItem(sts, 0))
            listVItems.Last.SubItems.Add(WWDatas.Item(dtkey).Title)
            listVItems.Last.SubItems.Add(WWDatas.Item(dtkey).Width.ToString)
            listVItems.Last.SubItems.Add(WWDatas.Item(dtkey).Height.ToString)
            listVItems.Last.SubItems.Add(WWDatas.Item(dtkey).SiteURL)
            listVItems.Last.SubItems.Add(WWDatas.Item(dtkey).ReloadTime.ToString)
        Next
        ListView1.Items.AddRange(listVItems.ToArray)
    End Sub

    Public Sub windowShow(ByVal title As String)
        Dim wfm As New frmWW
        wfm.Title = title
        ' Registered before Show, so from now on the list shows the entry as open and Button1 will
        ' not open it again.
        WWDatas.Item(title).form = wfm
        wfm.Show(Me)
    End Sub

    Public Sub windowClose(ByVal title As String)
        If Not IsNothing(WWDatas.Item(title).form) Then
            ' Closing a modeless form also disposes it, and its Disposed handler clears form and
            ' redraws the list as well.
            WWDatas.Item(title).form.Close()
            WWDatas.Item(title).form = Nothing
            makeList()
        End If
    End Sub

    ''' <summary>
    ''' Rereads every section except MainWindow into fresh entries numbered in file order, and
    ''' reattaches windows that were open under the same title so they stay tracked across the
    ''' reload.
    ''' </summary>
    Public Sub iniLoad()
        Dim wk As String
        Dim secs As String()
        ' 現在開いている子ウィンドウ取得 表示記述不要
        Dim Open_Form As New Dictionary(Of String, Form)

        ' Snapshot of open windows taken before the collections are cleared; titles are WWDatas
        ' keys, so they are unique here.
        For Each work As fldWWData In WWDatas.Values
            Open_Form.Add(work.Title, work.form)
        Next

        Dim pnt As Integer = 0
        ' 既読み込みデータの削除
        WWDatasTitle.Clear()
        WWDatas.Clear()
        secs = IniFile.GiniSec(iniFN)
        For Each wk In secs
            If wk <> "MainWindow" Then
                WWDatasTitle.Add(wk)
                WWDatas.Add(wk, New fldWWData)
                With WWDatas.Item(wk)
                    ' Num follows section order with MainWindow skipped, matching the row index
                    ' makeList produces.
                    .Num = pnt
                    .Title = wk
                    .Width = IniFile.Gini(wk, "WIDTH", "0", iniFN)
                    .Height = IniFile.Gini(wk, "HEIGHT", "0", iniFN)
                    .ReloadTime = IniFile.Gini(wk, "REFTIME", "0", iniFN)
                    .View = IniFile.Gini(wk, "VIEW", "0", iniFN)
                    .SiteURL = IniFile.Gini(wk, "URL", "", iniFN)
                    .schBaseURL = IniFile.Gini(wk, "ANAURL", "", iniFN)
                    .schStartText = IniFile.Gini(wk, "ANASS", "", iniFN)
                    .schEndText = IniFile.Gini(wk, "ANAES", "", iniFN)
                    ' Opacity is a percentage and defaults to 100.
                    .Opa = IniFile.Gini(wk, "OPACITY", "100", iniFN)
                    'Open_Form追加
                    ' dictionary関数のContainsKeyの確認
                    If Open_Form.ContainsKey(wk) Then
                        If Not IsNothing(Open_Form(wk)) Then
                            .form = Open_Form(wk)
                        End If
                    End If
                End With
                pnt += 1
            End If
        Next
        Open_Form = Nothing
    End Sub

    ''' <summary>
    ''' Closes each open child window, saves the main window position under MainWindow, then ends
    ''' the application.
    ''' </summary>
    Public Sub Endo()
        For Each work As fldWWData In WWDatas.Values
            If Not IsNothing(work.form) Then
                work.form.Close()
                ' form.Close()だけでDispose()も動く？  Hide一応確認
                work.form = Nothing
            End If
        Next
        With Me
            IniFile.Wini("MainWindow", "NPL", .Left.ToString, iniFN)
            IniFile.Wini("MainWindow", "NPT", .Top, iniFN)
            Application.Exit()
        End With
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Endo()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim keystr As String = ""
        ' 該当ListViewDataからデータ取り出し
        If ListView1.SelectedIndices.Count > 0 Then
            keystr = WWDatasTitle.Item(ListView1.SelectedIndices.Item(0))
        End If
        ' With no selection the dialog receives an empty title.
        Form3.Title = keystr
        Form3.ShowDialog()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim keystr As String = ""
        ' 該当ListViewDataからデータ取り出し
        If ListView1.SelectedIndices.Count > 0 Then
            keystr = WWDatasTitle.Item(ListView1.SelectedIndices.Item(0))
            ' The second button, No, is the default, so pressing Enter does not delete.
            If MsgBox("選択された項目を削除しますか？", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = vbYes Then
                If Not IsNothing(WWDatas.Item(keystr).form) Then
                    windowClose(keystr)
                End If
                ' The section is removed from the file first; iniLoad then rereads it so rows and
                ' Num values are renumbered without it.
                IniFile.ini_Del_SecN(keystr, iniFN)
                iniLoad()
                makeList()
            End If
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled at once so the delayed auto-open runs only once.
        Timer1.Enabled = False
        ' 順番にリスト化の時に表示する
        For Each work As fldWWData In WWDatas.Values
            If work.View = 1 AndAlso IsNothing(work.form) Then
                windowShow(work.Title)
            End If
            ' The list is rebuilt after each entry, so the status column follows the windows as
            ' they open.
            makeList()
        Next
    End Sub

    Private Sub ListView1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
        If ListView1.SelectedIndices.Count > 0 Then
            actTitle = WWDatasTitle.Item(ListView1.SelectedIndices.Item(0))
            If Not IsNothing(WWDatas.Item(actTitle).form) Then

            End If
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Form4.ShowDialog()
    End Sub

End Class
