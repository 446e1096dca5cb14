''' <summary>
''' Child window that shows one entry's web page, with Title as its key into WWDatas; Title must be
''' set before Show because Load reads it. Load sizes, places and fades the window from the entry
''' and calls siteView. siteView may first scrape a text fragment from schBaseURL into schText, then
''' navigates to SiteURL after Conv_S substitutes that fragment and the window size into it. Each
''' completed page starts Timer1, whose ticks call siteView again. On disposal the window saves its
''' position to its own section and unregisters itself.
''' </summary>
Public Class frmWW
    ''' <summary>
    ''' Text between the markers from the last successful scrape; it keeps its old value when a
    ''' reload finds no start marker.
    ''' </summary>
    Dim schText As String
    ''' <summary>
    ''' Reload interval in milliseconds, set in Load.
    ''' </summary>
    Dim ReloadTime As Integer
    Friend Title As String

    ''' <summary>
    ''' Expands escapes in a URL template: divChar followed by H inserts schText, X the width, Y the
    ''' height, and another divChar a literal divChar, matched case-insensitively. Any other
    ''' character after divChar is copied without the divChar, and a trailing divChar is dropped.
    ''' </summary>
    Public Function Conv_S(ByVal fnc As String) As String
        Dim temp As String
        Dim temp2 As String
        Dim strLen As Integer
        Dim pnt As Integer
        Dim waiF As Integer

        Conv_S = ""
        pnt = 1
        strLen = Len(fnc)
        waiF = 0
        While pnt <= strLen
            temp = Mid(fnc, pnt, 1)
            temp2 = UCase(temp)
            ' waiF is 1 while the previous character was an unconsumed divChar.
            If temp2 = divChar And waiF = 0 Then
                waiF = 1
            Else
                If waiF = 1 Then
                    waiF = 0
                    Select Case Asc(temp2)
                        Case Asc(divChar)
                            temp = divChar
                        Case Asc("H")
                            temp = schText
                        Case Asc("X")
                            temp = WWDatas.Item(Title).Width.ToString
                        Case Asc("Y")
                            temp = WWDatas.Item(Title).Height.ToString
                    End Select
                End If
                Conv_S = Conv_S & temp
            End If
            pnt = pnt + 1
        End While
    End Function

    ' サイト取得、解析、表示
    Public Sub siteView()
        Try
            ' 解析がある場合の処理
            If WWDatas.Item(Title).schBaseURL <> "" Then
                Dim wreq As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(WWDatas.Item(Title).schBaseURL), System.Net.HttpWebRequest)
                ' GETメソッドを求めます。
                Dim wres As System.Net.WebResponse = wreq.GetResponse()
                ' 応答したデータを取得するためのStreamを取得する
                Dim wst As IO.StreamReader = New IO.StreamReader(wres.GetResponseStream())
                Dim wr As String

                Try
                    While Not wst.EndOfStream
                        wr = wst.ReadLine()
                        ' スタート位置判定
                        Dim schPnt As Integer = InStr(wr, WWDatas.Item(Title).schStartText)
                        If schPnt > 0 Then
                            ' InStr is 1-based, so this is the 1-based position of the last
                            ' start-marker character, which as a 0-based Substring index is the
                            ' first character after it. With wr "x<b>42</b>", start "<b>" and end
                            ' "</b>": InStr gives 2, schPnt 4, the end search finds 7, and the
                            ' length 7-4-1 = 2 yields "42".
                            schPnt = schPnt + WWDatas.Item(Title).schStartText.Length - 1
                            ' Only the first line containing the start text is used. If the end text
                            ' is missing, the length is negative, the call throws, and control goes
                            ' through the Finally, which closes the reader and response, to the Catch.
                            schText = wr.Substring(schPnt, InStr(schPnt, wr, WWDatas.Item(Title).schEndText) - schPnt - 1)
                            Exit While
                        End If
                    End While
                Finally
                    wst.Close()
                    wres.Close()
                End Try
                wreq = Nothing
            End If

            WebBrowser1.Url = New System.Uri(Conv_S(WWDatas.Item(Title).SiteURL))
            Me.Text = WWDatas.Item(Title).Title & " " & Format(Now, "HH:mm")
        Catch ex As Exception
            MsgBox("エラーが発生しました" & vbCrLf & _
                             "URLの記述が間違っている可能性があります", MsgBoxStyle.Critical)
            ' Disposing fires frmWW_Disposed, which saves the position and clears the entry's
            ' registration.
            Me.Dispose()
        End Try
    End Sub

    Private Sub frmWW_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Lets the main window reselect this entry's row when it is next activated.
        Form1.actTitle = Title
    End Sub

    Private Sub frmWW_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Opa is a percentage, so 80 gives Opacity 0.8 while inactive; focus on the browser
        ' restores full opacity.
        Me.Opacity = WWDatas.Item(Title).Opa / 100
    End Sub

    Private Sub frmWW_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        IniFile.Wini(Title, "NPL", Me.Left.ToString, iniFN)
        IniFile.Wini(Title, "NPT", Me.Top.ToString, iniFN)
        ' Clearing the registration lets the entry be opened again and shows it as closed.
        WWDatas.Item(Title).form = Nothing
        Form1.makeList()
    End Sub

    Private Sub frmWW_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Text = WWDatas.Item(Title).Title
            ' Width and Height describe the client area, so the outer size adds the borders and
            ' title bar.
            .Size = Me.SizeFromClientSize(New Size(WWDatas.Item(Title).Width, WWDatas.Item(Title).Height))
            .Left = IniFile.Gini(Title, "NPL", "0", iniFN)
            .Top = IniFile.Gini(Title, "NPT", "0", iniFN)

            .Opacity = WWDatas.Item(Title).Opa / 100
            ' Minutes to milliseconds: 5 gives 300000; 0 leaves automatic reload off.
            ReloadTime = WWDatas.Item(Title).ReloadTime * 60 * 1000
            siteView()
        End With
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        WebBrowser1.Document.Body.Style = "margin:0;"
        ' Started after each loaded page and not disabled in this class, so it keeps reloading at
        ' that interval.
        If ReloadTime > 0 Then
            Timer1.Interval = ReloadTime
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        siteView()
    End Sub

    Private Sub WebBrowser1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebBrowser1.GotFocus
        Me.Opacity = 1
    End Sub
End Class
