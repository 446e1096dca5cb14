' Builds a title from the running assembly's product name and file version, and sets it on any
' object with a Text property through late binding.
Option Strict Off
Option Explicit On

Module TitleHelper
    Public Sub SetTitle(ByVal OBJ As Object, Optional ByVal BetaView As Boolean = False)
        '########################################################################
        'タイトルバーを作成する
        ' BetaViewがTRUEなら、β版と表示
        '########################################################################
        Dim FVI As System.Diagnostics.FileVersionInfo
        FVI = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If BetaView = False Then
            ' A file version of 2.3.5 gives "ProductName Ver 2.3"; with BetaView the build part is
            ' added, giving "ProductName Ver 2.3 β5".
            OBJ.Text = FVI.ProductName & " Ver " & Format(FVI.FileMajorPart, "") & "." & Format(FVI.FileMinorPart, "")
        Else
            OBJ.Text = FVI.ProductName & " Ver " & Format(FVI.FileMajorPart, "") & "." & Format(FVI.FileMinorPart, "") & " β" & Format(FVI.FileBuildPart, "")
        End If
    End Sub
End Module
