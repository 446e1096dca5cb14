''' <summary>
''' Shows and saves the startup settings: Form1.Mode as a check box and delayTime as text, both
''' written to the MainWindow section when Button1 is pressed.
''' </summary>
Public Class Form4
    ' 開くたびに現在の設定を表示する
    Private Sub Form4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        CheckBox1.Checked = (Form1.Mode = 1)
        TextBox1.Text = delayTime.ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.Mode = IIf(CheckBox1.Checked, 1, 0)
        ' Val reads the leading number, so 3 gives 3 and text with no number gives 0.
        delayTime = Val(TextBox1.Text)
        IniFile.Wini("MainWindow", "MODE", Form1.Mode.ToString, iniFN)
        IniFile.Wini("MainWindow", "DELAY", delayTime.ToString, iniFN)
        Me.Close()
    End Sub
End Class
