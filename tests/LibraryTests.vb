' 公開の関数: IniFile（KERNEL32 の代わりを通して）、conv_Path、TitleHelper.SetTitle
Public Class LibraryTests

    <Fact>
    Public Sub IniListsKeysAndSections()
        ' GetTempFileName creates an empty file, so every section comes from the writes below.
        Dim fn As String = IO.Path.GetTempFileName()
        IniFile.Wini("S1", "a", "1", fn)
        IniFile.Wini("S1", "b", "2", fn)
        IniFile.Wini("S2", "c", "3", fn)
        IniFile.Wini("S2", "d", "4", fn)
        ' Keys and sections come back in the order they were written.
        Assert.Equal({"a", "b"}, IniFile.GiniKeyN("S1", fn))
        ' GiniKeyN2 finds S2 from the lower-case name s2.
        Assert.Equal({"c", "d"}, IniFile.GiniKeyN2("s2", fn))
        Assert.Equal({"S1", "S2"}, IniFile.GiniSec(fn))
        ' ファイルや項目がない時は空の名前一つ
        Assert.Equal({""}, IniFile.GiniSec(fn & ".none"))
        Assert.Equal({""}, IniFile.GiniKeyN("S3", fn))
    End Sub

    <Fact>
    Public Sub IniDeletesKeysAndSectionsAndCutsLongValues()
        Dim fn As String = IO.Path.GetTempFileName()
        IniFile.Wini("S1", "a", "1", fn)
        IniFile.Wini("S1", "b", "2", fn)
        IniFile.Wini("S2", "c", "3", fn)
        ' Writing an empty value removes the key, so the read returns its default and the key list
        ' drops a.
        IniFile.Wini("S1", "a", "", fn)
        Assert.Equal("none", IniFile.Gini("S1", "a", "none", fn))
        Assert.Equal({"b"}, IniFile.GiniKeyN("S1", fn))
        IniFile.ini_Del_SecN("S1", fn)
        Assert.Equal({"S2"}, IniFile.GiniSec(fn))
        ' A 300-character value reads back cut to 255 characters.
        IniFile.Wini("S2", "long", New String("x"c, 300), fn)
        Assert.Equal(New String("x"c, 255), IniFile.Gini("S2", "long", "", fn))
    End Sub

    <Fact>
    Public Sub PathHelpersSplitQuotedAndPlainPaths()
        Dim q As String = Chr(34)
        ' The expected directory uses the platform separator while the part after it keeps the
        ' backslash; Div_F_K drops the extension.
        Dim dirC As String = "C:" & IO.Path.DirectorySeparatorChar & "a"
        Assert.Equal(dirC & "\b", conv_Path.Div_F_K("C:\a\b.txt"))
        Assert.Equal(dirC, conv_Path.Div_D_F_D(q & "C:\a\b.txt" & q))
        Assert.Equal("", conv_Path.Div_D_F_D(""))
        Assert.Equal("b.txt", conv_Path.Div_D_F_F(q & "C:\a\b.txt" & q))
        Assert.Equal("b.txt", conv_Path.Div_D_F_F("C:\a\b.txt"))
        Dim fn As String = GetType(Form1).Assembly.Location
        ' SCH_File returns the path of an existing file and an empty string otherwise.
        Assert.Equal(fn, conv_Path.SCH_File(fn))
        Assert.Equal("", conv_Path.SCH_File(fn & ".none"))
    End Sub

    <Fact>
    Public Sub TextHelpersQuoteAndName()
        Dim q As String = Chr(34)
        ' P_Yen adds a trailing backslash only when one is missing; an empty path becomes a lone
        ' backslash.
        Assert.Equal({"C:\a\", "C:\a\", "\"}, {conv_Path.P_Yen("C:\a"), conv_Path.P_Yen("C:\a\"), conv_Path.P_Yen("")})
        ' N = 1: 片側だけの引用符を反対側にも付ける
        Assert.Equal({q & "a" & q, q & "a" & q, "a", ""}, {conv_Path.C34Chk(q & "a", 1), conv_Path.C34Chk("a" & q, 1), conv_Path.C34Chk("a", 1), conv_Path.C34Chk("", 1)})
        ' N = 0: 両端から一つずつ外す
        Assert.Equal({q & "a" & q, "a", ""}, {conv_Path.C34Chk(q & q & "a" & q & q, 0), conv_Path.C34Chk(q & "a", 0), conv_Path.C34Chk("", 0)})
        Assert.Equal(Environment.GetEnvironmentVariable("WINDIR"), conv_Path.GDN("WIN"))
        Assert.Equal(Environment.SystemDirectory, conv_Path.GDN("SYS"))
        ' GDN matches WIN and SYS exactly; lower case or unknown names give an empty string.
        Assert.Equal({"", ""}, {conv_Path.GDN("sys"), conv_Path.GDN("ETC")})
    End Sub

    <Fact>
    Public Sub SetTitleShowsVersionWithAndWithoutBeta()
        Using f As New Form
            TitleHelper.SetTitle(f)
            Assert.Equal("WebWind2 Ver 1.0", f.Text)
            TitleHelper.SetTitle(f, True)
            Assert.Equal("WebWind2 Ver 1.0 β0", f.Text)
        End Using
    End Sub
End Class
