Imports System.IO
Imports System.Text
Imports CommonVB
Imports Xunit

''' <summary>
''' Each fact calls the shared CommonVB helpers directly through the module import. Only the
''' directory check touches the file system, through TestEnv.
''' </summary>
Public Class CommonVBTests

    <Fact>
    Public Sub Passphrase_RoundTrip_IsDeterministicAndXmlSafe()
        ' The plain text mixes non-ASCII characters, angle brackets, an ampersand and double
        ' quotes. The assertions below can then check that the encrypted form carries no
        ' XML-special characters and does not contain the plain text.
        Dim plain As String = "パス <w&rd> ""1"""
        Dim enc As String = DoEncryptPassphrase(plain)
        ' Encryption must be deterministic: the same input gives the same output on every call.
        Assert.Equal(enc, DoEncryptPassphrase(plain))
        Assert.DoesNotContain("<", enc) : Assert.DoesNotContain("&", enc) : Assert.DoesNotContain(plain, enc)
        Assert.Equal(plain, DoDecryptPassphrase(enc))
        ' ChallengePassphrase must accept the encrypted value together with the plain text it came
        ' from.
        Assert.True(ChallengePassphrase(enc, plain))
        ' 空のパスフレーズは未設定 ("") と同じ
        Assert.Equal("", DoEncryptPassphrase(""))
        Assert.Equal("", DoDecryptPassphrase(""))
        ' 壊れた値は例外にならず ""
        Assert.Equal("", DoDecryptPassphrase("not base64 !"))
        Assert.Equal("", DoDecryptPassphrase("AAAA"))
    End Sub

    <Fact>
    Public Sub GetCryptKey_GivesTheKeyOfDoDecryptPassphrase2()
        ' key(15) allocates 16 bytes because 15 is the upper bound. Only key(0) is passed, and the
        ' assertion below expects GetCryptKey to fill the whole buffer from there.
        Dim key(15) As Byte
        GetCryptKey(CommonFunc.enmRX77KeyType.Rx77KeyTypePassphrase, "secret", key(0))
        ' The passphrase-type key must equal what DoDecryptPassphrase2 returns for the encrypted
        ' passphrase, which ties the two functions to one key.
        Assert.Equal(DoDecryptPassphrase2(DoEncryptPassphrase("secret")), key)
        Assert.NotEqual(New Byte(15) {}, key)
    End Sub

    <Fact>
    Public Sub AddFolderSlash_AddsOneSeparator()
        ' AddFolderSlash works both as an extension call on a String and as a plain call. A bare
        ' drive letter gets a backslash.
        Assert.Equal("C:\", "C:".AddFolderSlash)
        Assert.Equal("D:\x\", AddFolderSlash("D:\x"))
        ' The expected rules: an existing trailing separator is not doubled, a UNC path gets a
        ' backslash, and a forward-slash path gets a forward slash. An empty string stays empty
        ' and Nothing stays Nothing.
        Assert.Equal("C:\", AddFolderSlash("C:\"))
        Assert.Equal("\\srv\share\", AddFolderSlash("\\srv\share"))
        Assert.Equal("/tmp/a/", AddFolderSlash("/tmp/a"))
        Assert.Equal("", AddFolderSlash(""))
        Assert.Null(AddFolderSlash(Nothing))
    End Sub

    <Fact>
    Public Sub DirectoryExistsWithTimeout_ExistingMissingEmpty()
        ' Init comes before NewDir, which returns a folder that exists for the first check.
        TestEnv.Init()
        Dim d As String = TestEnv.NewDir("exists")
        ' The second argument is the timeout in milliseconds. An existing folder gives True, while
        ' a missing child folder and an empty path both give False.
        Assert.True(directoryExistsWithTimeout(d, 5000))
        Assert.False(directoryExistsWithTimeout(Path.Combine(d, "missing"), 5000))
        Assert.False(directoryExistsWithTimeout("", 5000))
    End Sub

    ''' <summary>
    ''' The ListViewItem(String()) constructor makes the first string the Text and the rest
    ''' sub-items. The array is sorted with a comparer for one column, order and kind, and the
    ''' sorted Text values come back comma-joined, e.g. "A.txt,b.txt,folder".
    ''' </summary>
    Private Shared Function SortedTexts(rows As String()(), column As Integer, order As SortOrder, kind As ListViewItemComparer.enmSortItem) As String
        Dim items As ListViewItem() = rows.Select(Function(r) New ListViewItem(r)).ToArray
        Array.Sort(items, New ListViewItemComparer(column, order, kind))
        Return String.Join(",", items.Select(Function(i) i.Text))
    End Function

    <Fact>
    Public Sub ListViewItemComparer_SortsTextSizeDateAndDescending()
        ' Each row holds a name, a size text with a thousands separator and a date text. The
        ' folder row has an empty size.
        Dim rows As String()() = {
            New String() {"b.txt", "1,234", "2024/01/05 10:00"},
            New String() {"A.txt", "99", "2023/12/31 23:59"},
            New String() {"folder", "", "2024/01/05 9:00"}}
        Assert.Equal("A.txt,b.txt,folder", SortedTexts(rows, 0, SortOrder.Ascending, ListViewItemComparer.enmSortItem.FileName))
        ' The size sort is numeric: the empty size comes first, then 99, then "1,234". A text
        ' comparison would put "1,234" before "99".
        Assert.Equal("folder,A.txt,b.txt", SortedTexts(rows, 1, SortOrder.Ascending, ListViewItemComparer.enmSortItem.size))
        ' The date sort reads the values as dates, so "2024/01/05 9:00" comes before "2024/01/05
        ' 10:00" even though "9" is greater than "1" as text.
        Assert.Equal("A.txt,folder,b.txt", SortedTexts(rows, 2, SortOrder.Ascending, ListViewItemComparer.enmSortItem.Date))
        Assert.Equal("b.txt,A.txt,folder", SortedTexts(rows, 1, SortOrder.Descending, ListViewItemComparer.enmSortItem.sByte))
    End Sub

    <Fact>
    Public Sub CheckMailAddress_AcceptsOnlyAddresses()
        Assert.True(CheckMailAddress("taro.yamada+bk@mail.example.co.jp"))
        ' A host without a dot, an address containing a space and the empty string must all be
        ' rejected.
        Assert.False(CheckMailAddress("taro@localhost"))
        Assert.False(CheckMailAddress("taro yamada@example.com"))
        Assert.False(CheckMailAddress(""))
    End Sub

    <Fact>
    Public Sub DivideScriptToPart_SplitsPathAndParameters()
        Dim p As String = "", a As String = ""
        ' Outer spaces are trimmed and the quotes around a path with spaces are removed. The
        ' parameters keep their inner space but lose the outer ones.
        DivideScriptToPart("  ""C:\Program Files\x.exe""  -a b ", p, a)
        Assert.Equal("C:\Program Files\x.exe", p) : Assert.Equal("-a b", a)
        ' Without quotes, the path ends at the first space.
        DivideScriptToPart("C:\bin\x.bat /q", p, a)
        Assert.Equal("C:\bin\x.bat", p) : Assert.Equal("/q", a)
        ' With no space at all, the whole string is the path and the parameters come back empty.
        DivideScriptToPart("C:\bin\x.bat", p, a)
        Assert.Equal("C:\bin\x.bat", p) : Assert.Equal("", a)
    End Sub

    <Fact>
    Public Sub RX77GetTargetBase_KeepsTrailingSeparator()
        ' RX77GetTargetBase writes its result into this StringBuilder, created empty with a
        ' capacity of 512.
        Dim sb As New StringBuilder("", 512)
        ' With or without a trailing separator the layout is the same, and the source type picks
        ' the last folder (LD for Normal, FF for FF). NotFound returns False.
        Assert.True(RX77GetTargetBase(CommonFunc.enmRX77SourceType.Normal, "E:\Bk", sb))
        Assert.Equal("E:\Bk\RI\$AFS\LD\", sb.ToString)
        Assert.True(RX77GetTargetBase(CommonFunc.enmRX77SourceType.FF, "E:\Bk\", sb))
        Assert.Equal("E:\Bk\RI\$AFS\FF\", sb.ToString)
        Assert.False(RX77GetTargetBase(CommonFunc.enmRX77SourceType.NotFound, "E:\Bk", sb))
    End Sub

End Class
