' Reads, writes and deletes INI file values through the ANSI Win32 profile functions, and lists a
' file's section names or a section's key names. Writes go through Wini and single reads through
' Gini. Both name lists are filled into an unmanaged heap buffer, which Buf2StrH splits at null
' bytes into a string array. Every member is Shared and keeps no state, so the file path travels
' with each call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Text
Public Class IniFile
    Private Declare Function GetPrivateProfileString Lib "KERNEL32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Same ANSI entry point as above but with a raw buffer pointer, because the key list arrives
    ''' as several null-terminated strings that a StringBuilder would cut at the first null.
    ''' </summary>
    Private Declare Function GetPrivateProfileStringB Lib "KERNEL32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As IntPtr, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ' Here and in the declaration above, arguments that may be vbNullString are passed as LPStr:
    ' Mono's default marshalling of a Declare string (VBByRefStr) fails on a null string.
    Private Declare Function WritePrivateProfileString Lib "KERNEL32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Fills the buffer with section names in the same null-separated layout that Buf2StrH reads.
    ''' </summary>
    Private Declare Function GetPrivateProfileSectionNames Lib "KERNEL32" Alias "GetPrivateProfileSectionNamesA" (ByVal lpszReturnBuffer As IntPtr, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Shared Sub Wini(ByVal SecN As String, ByVal KeyN As String, ByVal txt As String, ByVal FN As String)
        'SecN Section文字
        '   文字と"[]"を設定すれば"[文字]"を書き込む
        '   Null("")      設定すれば"[文字[]]"を書き込む
        '   Null(vbNullString)はNGの模様   Null("")でOK
        '   Nullでも""でもダメな場合は半角スペースを設定する
        'KeyN    Key
        '   文字を設定すれば"文字=Txt"
        '   Null設定すれば"=Txt"
        '   上記でTxt=""なら"文字="
        '   Nullでも""でもダメな場合は半角スペースを設定する
        '   Nullの場合は、Secに設定した文字を"削除する"こともできる
        'Txt     文字列
        '   文字を設定したばあい、その内容が書き込まれる
        '   Null(vbNullString)設定すれば"削除する"ことも出来る
        Dim WPPS As Integer
        ' An empty text becomes a null pointer, so writing "" removes the key instead of storing
        ' an empty value.
        If txt = "" Then txt = vbNullString '2005/09/04追記
        WPPS = WritePrivateProfileString(SecN, KeyN, txt, FN)
        If WPPS = 0 Then
            MsgBox(FN + vbCr + "への書き込みに失敗しました", MsgBoxStyle.Exclamation)
            '呼び出し元で用意している場合は、MsgBox文削除
        End If
    End Sub
    Public Shared Function Gini(ByVal SecN As String, ByVal KeyN As String, ByVal DefTxt As String, ByVal FN As String) As String
        'SecN Section文字
        'KeyN    Key
        'DefTxt   見つからない場合の戻り値
        'FN       しらべるファイル
        Dim GPPS As Integer
        ' Values longer than the 256-character buffer come back cut short, and DefTxt is returned
        ' when the section or key is absent.
        Dim strTemp As New StringBuilder("", 256)
        GPPS = GetPrivateProfileString(SecN, KeyN, DefTxt, strTemp, 256, FN)
        Return strTemp.ToString
    End Function
    Public Shared Sub ini_Del_SecN(ByVal SecN As String, ByVal FN As String)
        '入力された[SecN]を削除する
        Call Wini(SecN, vbNullString, vbNullString, FN)
    End Sub
    Public Shared Function GiniKeyN(ByVal SecN As String, ByVal FN As String) As String()
        ' Only the buffer size differs from GiniKeyN2: 1024 bytes here and 2048 there, so a longer
        ' key list is truncated to fit.
        GiniKeyN = GiniKeyN0(1024, SecN, FN)
    End Function
    Public Shared Function GiniKeyN2(ByVal SecN As String, ByVal FN As String) As String()
        GiniKeyN2 = GiniKeyN0(2048, SecN, FN)
    End Function
    Private Shared Function GiniKeyN0(ByVal Size As Integer, ByVal SecN As String, ByVal FN As String) As String()
        Dim retValue As Integer
        Dim lpReturnedString As IntPtr
        lpReturnedString = Marshal.AllocHGlobal(Size)
        '↑確保したメモリ(ヒープから)への参照を受け取る

        retValue = GetPrivateProfileStringB(SecN, vbNullString, vbNullString, lpReturnedString, Size, FN)

        ' Buf2StrH copies the bytes into a managed array first, so the unmanaged block can be
        ' freed right after.
        GiniKeyN0 = Buf2StrH(lpReturnedString, retValue)
        Call Marshal.FreeHGlobal(lpReturnedString)
        ':F:参照を解放する
    End Function
    Public Shared Function GiniSec(ByVal FN As String) As String()
        'FNファイルのSection一覧を取り出し配列に格納して返す
        Dim retValue As Integer
        Dim pt As IntPtr
        pt = Marshal.AllocHGlobal(1024)
        ':F:ヒープにメモリを確保
        retValue = GetPrivateProfileSectionNames(pt, 1024, FN)
        GiniSec = Buf2StrH(pt, retValue)
        Call Marshal.FreeHGlobal(pt)
        ':F:参照を解放する
    End Function
    Private Shared Function Buf2StrH(ByVal pt As IntPtr, ByVal Len As Integer) As String()
        'ヒープからデータを取り出して文字列の配列にして返す関数
        '第1引数ptは確保されたメモリへの参照
        Dim Buf() As Byte
        Dim su As Integer
        Dim ssu As Integer
        Dim Output As String
        Dim retValueA() As String
        ' This allocates Len+1 bytes; Marshal.Copy fills the first Len, and the spare last byte
        ' stays zero so the final name always ends on a terminator.
        ReDim Buf(Len) 'ヒープからのデータを入れるByte配列
        Output = "" 'これは最終的に返す文字列
        Marshal.Copy(pt, Buf, 0, Len)
        ssu = 0
        For su = 0 To Len
            If Buf(su) = 0 Then
                ' Decodes with the system default ANSI code page, matching the A functions.
                Output = Output & System.Text.Encoding.Default.GetString(Buf, ssu, su - ssu) & vbTab
                ssu = su + 1
            End If
        Next su
        If Len > 0 Then
            ' With Len 4 over the bytes a,0,b,0 plus the spare zero, Output is "a" tab "b" tab
            ' tab; cutting before the first double tab leaves "a" tab "b", which splits into
            ' {"a","b"}.
            Output = Left(Output, InStr(Output, vbTab & vbTab) - 1)
            Buf2StrH = Split(Output, vbTab)
        Else
            ' With no data the result is a one-element array holding "", not an empty array.
            ReDim retValueA(0)
            retValueA(0) = ""
            Buf2StrH = retValueA
        End If
        Return Buf2StrH
    End Function
    Public Sub New()

    End Sub
End Class
