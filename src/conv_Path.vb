Imports System.IO

Public Class conv_Path

    ''' <summary>
    ''' Removes only the extension, e.g. C:\a\b.txt gives C:\a\b; a bare name such as b.txt gives
    ''' \b, because its directory part is empty.
    ''' </summary>
    Public Shared Function Div_F_K(ByVal FileName As String) As String
        Div_F_K = Path.GetDirectoryName(FileName) _
            & "\" & Path.GetFileNameWithoutExtension(FileName)
    End Function

    Public Shared Function Div_D_F_D(ByVal FullPath As String) As String   '2012/04/04
        ' Surrounding double quotes are stripped first, so a quoted full path still splits
        ' correctly.
        FullPath = C34Chk(FullPath, 0)
        Try
            Div_D_F_D = Path.GetDirectoryName(FullPath)
        Catch ex As Exception
            ' Any exception from GetDirectoryName, such as one caused by invalid path characters,
            ' gives an empty string instead of being raised.
            Div_D_F_D = ""
        End Try
    End Function

    Public Shared Function Div_D_F_F(ByVal FullPath As String) As String   '2012/04/04
        FullPath = C34Chk(FullPath, 0)
        Div_D_F_F = Path.GetFileName(FullPath)
    End Function

    Public Shared Function SCH_File(ByVal FN As String) As String

        Dim mRET As String = ""
        ' Only an existing file counts; a directory path or a missing file gives an empty string.
        If IO.File.Exists(FN) Then mRET = FN
        SCH_File = mRET

    End Function

    Public Shared Function P_Yen(ByVal PH As String) As String

        ' An empty input becomes a lone backslash.
        If Microsoft.VisualBasic.Right(PH, 1) <> "\" Then PH = PH & "\"
        P_Yen = PH

    End Function

    ''' <summary>
    ''' N = 1 adds a quote at whichever end lacks one; any other N removes at most one quote from
    ''' each end.
    ''' </summary>
    Public Shared Function C34Chk(ByVal txt As String, ByVal N As Integer) As String

        Dim c As String = Chr(34)
        If N = 1 Then
            If Microsoft.VisualBasic.Left(txt, 1) = c And Microsoft.VisualBasic.Right(txt, 1) <> c Then
                txt = txt & c
            End If
            If Microsoft.VisualBasic.Right(txt, 1) = c And Microsoft.VisualBasic.Left(txt, 1) <> c Then
                txt = c & txt
            End If

        Else
            If Microsoft.VisualBasic.Left(txt, 1) = c Then
                txt = Microsoft.VisualBasic.Right(txt, Microsoft.VisualBasic.Len(txt) - 1)
            End If
            If Microsoft.VisualBasic.Right(txt, 1) = c Then
                txt = Microsoft.VisualBasic.Left(txt, Microsoft.VisualBasic.Len(txt) - 1)
            End If
        End If
        C34Chk = txt

    End Function

    Public Shared Function GDN(ByVal DN As String) As String

        ' Any name other than WIN or SYS gives an empty string.
        Select Case DN
            Case "WIN"
                GDN = Environment.GetEnvironmentVariable("WINDIR")
            Case "SYS"
                GDN = Environment.SystemDirectory
            Case Else
                GDN = ""
        End Select

    End Function

End Class
