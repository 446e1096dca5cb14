''' <summary>
''' Edits one entry of the settings file. Each time the form becomes visible, it fills its boxes
''' from the section named by Title. Button1 writes every box back to the section named in TextBox1,
''' has Form1 reread the file and rebuild its list, then closes. Title must be set before the form
''' is shown, and an empty Title means a new entry.
''' </summary>
Public Class Form3
    ' 編集する項目の名前（新規作成の時は空欄）
    Friend Title As String

    ' 開くたびに項目の内容を表示する
    Private Sub Form3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' VisibleChanged also fires when the form hides or closes, so only the showing case
        ' reloads the boxes.
        If Not Me.Visible Then Exit Sub
        ' 既存の項目は名前を変更しない
        TextBox1.Text = Title
        ' Saving writes to the section named in TextBox1, so locking the name keeps an edit on its
        ' own section instead of copying it under a new one.
        TextBox1.ReadOnly = (Title <> "")
        ' With an empty Title these reads give the defaults shown here; the editor test expects
        ' TextBox9 to show 100 for a new entry.
        TextBox2.Text = IniFile.Gini(Title, "URL", "", iniFN)
        TextBox3.Text = IniFile.Gini(Title, "WIDTH", "0", iniFN)
        TextBox4.Text = IniFile.Gini(Title, "HEIGHT", "0", iniFN)
        TextBox5.Text = IniFile.Gini(Title, "REFTIME", "0", iniFN)
        CheckBox1.Checked = (IniFile.Gini(Title, "VIEW", "0", iniFN) = "1")
        TextBox6.Text = IniFile.Gini(Title, "ANAURL", "", iniFN)
        TextBox7.Text = IniFile.Gini(Title, "ANASS", "", iniFN)
        TextBox8.Text = IniFile.Gini(Title, "ANAES", "", iniFN)
        TextBox9.Text = IniFile.Gini(Title, "OPACITY", "100", iniFN)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim secN As String = TextBox1.Text
        ' An empty name writes nothing and leaves the form open for correction.
        If secN = "" Then
            MsgBox("名前を入力してください", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        IniFile.Wini(secN, "URL", TextBox2.Text, iniFN)
        IniFile.Wini(secN, "WIDTH", TextBox3.Text, iniFN)
        IniFile.Wini(secN, "HEIGHT", TextBox4.Text, iniFN)
        IniFile.Wini(secN, "REFTIME", TextBox5.Text, iniFN)
        ' Stored as 1 or 0, the same text the load step compares against.
        IniFile.Wini(secN, "VIEW", IIf(CheckBox1.Checked, "1", "0"), iniFN)
        IniFile.Wini(secN, "ANAURL", TextBox6.Text, iniFN)
        IniFile.Wini(secN, "ANASS", TextBox7.Text, iniFN)
        IniFile.Wini(secN, "ANAES", TextBox8.Text, iniFN)
        IniFile.Wini(secN, "OPACITY", TextBox9.Text, iniFN)
        ' 一覧を読み直す
        Form1.iniLoad()
        Form1.makeList()
        Me.Close()
    End Sub
End Class
