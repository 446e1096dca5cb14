''' <summary>
''' Main fixes the settings file path, reads the startup mode and delay, and sets Form1's title; the
''' shared list and dictionary hold the entries the other forms work on.
''' </summary>
Module Module1
    ' 表示データ（名前がキー）
    Public WWDatas As New Dictionary(Of String, fldWWData)
    ' 名前の一覧（INIファイルの順）
    Public WWDatasTitle As New List(Of String)
    ' 設定ファイル（プログラムと同じフォルダ）
    Public iniFN As String
    ' 起動時表示までの待ち時間（分）
    Public delayTime As Integer
    ' URL変換の区切り文字
    Public Const divChar As String = "$"

    ' 設定の読み込み（Form1_Loadの最初に呼ばれる）
    Public Sub Main()
        ' The file sits beside the assembly, and the tests write their INI to the same place.
        iniFN = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location) & "\WebWind2.ini"
        Form1.Mode = IniFile.Gini("MainWindow", "MODE", "0", iniFN)
        delayTime = IniFile.Gini("MainWindow", "DELAY", "0", iniFN)
        TitleHelper.SetTitle(Form1)
    End Sub
End Module

' 1項目分の表示データ
Public Class fldWWData
    Public Num As Integer
    Public Title As String
    Public Width As Integer
    Public Height As Integer
    Public ReloadTime As Integer
    Public View As Integer
    Public SiteURL As String
    Public schBaseURL As String
    Public schStartText As String
    Public schEndText As String
    Public Opa As Integer
    ''' <summary>
    ''' Nothing while no window is open for the entry; the tests check this after a close or a
    ''' failed open.
    ''' </summary>
    Public form As Form
End Class
