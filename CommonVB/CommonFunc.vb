Imports System.IO
Imports System.Net
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

''' <summary>
''' 各プロジェクト共通の関数。
''' Imports CommonVB だけでメンバーが使えるよう Module にする (AddFolderSlash は拡張メソッド)。
''' </summary>
Partial Public Module CommonFunc

#Region "外部関数"
    ''' <summary>INI 用の簡易暗号 (同じ呼び出しで元に戻る)。buf(0) を渡し、入力 1 文字につき 1 バイト書き込まれる</summary>
    Public Declare Sub EzCrypt Lib "AirBackCommons.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal input As String, ByRef output As Byte)

    ''' <summary>
    ''' Returns 0 on success after writing the remote name into remoteName. length carries the
    ''' buffer size in characters. GetConnection is its only caller.
    ''' </summary>
    Private Declare Unicode Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionW" _
        (ByVal localName As String, ByVal remoteName As StringBuilder, ByRef length As Integer) As Integer

    ''' <summary>
    ''' It is called only through SHGetFileInfoW, which turns a missing library into IntPtr.Zero.
    ''' </summary>
    Private Declare Unicode Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfoW" _
        (ByVal path As String, ByVal attr As Integer, ByRef sfi As SHFILEINFO, ByVal cb As Integer, ByVal flags As Integer) As IntPtr

    ''' <summary>
    ''' The token written here must be released with CloseHandle, which CheckAnothoerAccount does in
    ''' its Finally block.
    ''' </summary>
    Private Declare Auto Function LogonUser Lib "advapi32.dll" _
        (ByVal user As String, ByVal domain As String, ByVal password As String, ByVal logonType As Integer, ByVal provider As Integer, ByRef token As IntPtr) As Boolean

    Private Declare Function CloseHandle Lib "kernel32.dll" (ByVal handle As IntPtr) As Boolean

    ''' <summary>
    ''' The Unicode CharSet makes the fixed 260- and 80-character buffers wide strings, matching the
    ''' W entry point declared above.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>シェルのアイコンと種類名。shell32 が無い環境 (Mono) では IntPtr.Zero</summary>
    Public Function SHGetFileInfoW(ByVal path As String, ByVal attr As Integer, ByRef sfi As SHFILEINFO, ByVal cb As Integer, ByVal flags As Integer) As IntPtr
        Try
            Return SHGetFileInfo(path, attr, sfi, cb, flags)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' A zero result makes MakeListViewItem fall back to Icon.ExtractAssociatedIcon and a
            ' type name built from the extension.
            Return IntPtr.Zero
        End Try
    End Function
#End Region

#Region "一覧"
    ''' <summary>enmBackupKind の値ごとの表示名</summary>
    Public ReadOnly BackupKind As New List(Of String) From {
        "デスクトップ", "ドキュメント", "ミュージック", "ピクチャ", "ビデオ",
        "Outlook Express", "Outlook", "Thunderbird", "Windows Mail", "Windows Live Mail", "Becky!",
        "Microsoft Edge", "Internet Explorer", "Chrome", "Firefox", "シークレットフォルダー", "任意のフォルダ"}

    ''' <summary>"キー::表示名::レジストリ(App Paths)のexe::グループ(0 メール, 1 ブラウザ)"</summary>
    Public ReadOnly MailerBrowser As String() = {
        enmBackupKind.OE.ToString & "::Outlook Express::msimn.exe::0",
        enmBackupKind.OL.ToString & "::Outlook::OUTLOOK.EXE::0",
        enmBackupKind.TB.ToString & "::Thunderbird::thunderbird.exe::0",
        enmBackupKind.WM.ToString & "::Windows Mail::WinMail.exe::0",
        enmBackupKind.WL.ToString & "::Windows Live Mail::wlmail.exe::0",
        enmBackupKind.BK.ToString & "::Becky!::B2.exe::0",
        enmBackupKind.IE.ToString & "::Internet Explorer::IEXPLORE.EXE::1",
        enmBackupKind.FF.ToString & "::Firefox::firefox.exe::1",
        enmBackupKind.GC.ToString & "::Chrome::chrome.exe::1",
        enmBackupKind.EG.ToString & "::Microsoft Edge::msedge.exe::1"}

    ''' <summary>ドライブ直下の表示しないフォルダ (IndexOf は大文字小文字を区別する)</summary>
    Public ReadOnly SystemRecoveryFolder As New List(Of String) From {
        "System Volume Information", "$RECYCLE.BIN", "$Recycle.Bin", "RECYCLER", "Recycler", "Recovery", "Config.Msi"}

    ''' <summary>ステータス ini とログファイルのキー (UserStatusMonitor._Name と同じ順)</summary>
    Public ReadOnly _Backup As String() = {"DT", "MD", "MM", "MP", "MV", "OE", "OL", "TB", "WM", "WL", "BK", "EG", "IE", "GC", "FF", "SF", "LD", "NP"}

    ''' <summary>enmRX77SourceType の値 0..18 のフォルダ名 (&lt;dst&gt;\RI\$AFS\&lt;code&gt;\)</summary>
    Private ReadOnly RX77Code As String() = {"LD", "NP", "SP", "MD", "MM", "MP", "MV", "DT", "OE", "OL", "TB", "WM", "WL", "BK", "EG", "IE", "GC", "FF", "SF"}
#End Region

#Region "パス"
    ''' <summary>末尾に区切り文字を付ける ("C:" → "C:\")。"/" で始まるパス (Mono) には "/" を付ける</summary>
    <Extension>
    Public Function AddFolderSlash(ByVal path As String) As String
        ' Nothing and "" are returned as they are, without a separator.
        If String.IsNullOrEmpty(path) Then Return path
        ' Either separator counts as already present, so "C:\" and "/home/" come back unchanged.
        If path.EndsWith("\") OrElse path.EndsWith("/") Then Return path
        Return path & If(path.StartsWith("/"), "/", "\")
    End Function

    ''' <summary>Directory.Exists を別スレッドで行い、timeoutMs ミリ秒で打ち切る (打ち切り・例外・空は False)</summary>
    Public Function directoryExistsWithTimeout(ByVal path As String, ByVal timeoutMs As Integer) As Boolean
        If String.IsNullOrEmpty(path) Then Return False
        Try
            ' The check runs on a pool thread, so a path that hangs, such as an unreachable
            ' network path, cannot hold the caller beyond timeoutMs. After a timeout the task
            ' keeps running and its result is ignored.
            Dim t As Task(Of Boolean) = Task.Run(Function() Directory.Exists(path))
            ' When Wait returns False, Result is never read.
            Return t.Wait(timeoutMs) AndAlso t.Result
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>ネットワークドライブ上のパスを UNC にする ("Z:\docs" → "\\srv\share\docs")。それ以外はそのまま</summary>
    Public Function GetUNCFromFullPath(ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then Return ""
        ' Only drive-letter paths can be mapped, so UNC, relative and "/" paths come back
        ' unchanged.
        If path.Length < 2 OrElse path(1) <> ":"c Then Return path
        Try
            Dim remote As String = GetConnection(path.Substring(0, 2))
            If remote = "" Then Return path
            ' The trailing "\" is trimmed first, so a remote of "\\srv\share\" plus "\docs" still
            ' gives "\\srv\share\docs". A local drive has an empty remote and returns unchanged on
            ' the line above.
            Return remote.TrimEnd("\"c) & path.Substring(2)
        Catch ex As Exception
            ' An exception returns "", unlike the unchanged path returned for drives that are not
            ' mapped.
            Return ""
        End Try
    End Function

    ''' <summary>割り当てドライブの接続先 ("Z:" → "\\srv\share")。無ければ ""</summary>
    Private Function GetConnection(ByVal drive As String) As String
        Try
            Dim sb As New StringBuilder(512)
            Dim len As Integer = sb.Capacity
            ' Any nonzero status from the call, including a drive that is not mapped, is reported
            ' as "".
            If WNetGetConnection(drive, sb, len) <> 0 Then Return ""
            Return sb.ToString
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return ""   ' mpr.dll の無い環境には割り当てドライブも無い
        End Try
    End Function

    ''' <summary>UNC の接続先を割り当てたドライブ名 ("Z:") を返し、uncRoot に "\\srv\share" を入れる。無ければ ""</summary>
    Public Function GetDriveNameFromUNC(ByVal unc As String, ByRef uncRoot As String) As String
        ' uncRoot is left untouched whenever the result is "".
        If String.IsNullOrEmpty(unc) OrElse Not unc.StartsWith("\\") Then Return ""
        Try
            For Each d As DriveInfo In DriveInfo.GetDrives()
                ' Only network drives named with a drive letter are checked.
                If d.DriveType <> DriveType.Network OrElse d.Name.Length < 2 OrElse d.Name(1) <> ":"c Then Continue For
                Dim remote As String = GetConnection(d.Name.Substring(0, 2)).TrimEnd("\"c)
                If remote = "" Then Continue For
                ' The boundary check stops "\\srv\share2" from matching a drive mapped to
                ' "\\srv\share", because the next character must be "\" or the end. The prefix
                ' compare ignores case.
                If unc.StartsWith(remote, StringComparison.OrdinalIgnoreCase) AndAlso
                   (unc.Length = remote.Length OrElse unc(remote.Length) = "\"c) Then
                    ' uncRoot keeps the casing of the input, not the mapping. The first matching
                    ' drive in GetDrives order wins.
                    uncRoot = unc.Substring(0, remote.Length)
                    Return d.Name.Substring(0, 2)
                End If
            Next
        Catch ex As Exception
        End Try
        ' This is also reached after an error while enumerating drives.
        Return ""
    End Function

    ''' <summary>
    ''' バックアップ先ツリー内の相対パスにする: "\\srv\share\a" → "srv\share\a", "C:\a\b" → "C\a\b",
    ''' "/home/a" (Mono) → "home/a"。それ以外は "" (対応付けできない)
    ''' </summary>
    Public Function ChangeShareToBackupPath(ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then Return ""
        If path.StartsWith("\\") Then Return path.Substring(2)
        If path.Length >= 2 AndAlso path(1) = ":"c Then Return path.Substring(0, 1) & path.Substring(2)
        If path.StartsWith("/") Then Return path.TrimStart("/"c)
        ' Relative paths such as "a\b" have no tree position and give "".
        Return ""
    End Function

    ''' <summary>
    ''' UNC なら isUNC = True。自コンピュータの共有ならその実パス、他コンピュータの UNC はそのまま、
    ''' 自コンピュータで共有が見つからなければ ""。UNC でなければそのまま返す
    ''' </summary>
    Public Function ChangeUNCPathToRealPath(ByVal path As String, ByRef isUNC As Boolean) As String
        ' Nothing is treated as not UNC and returned as Nothing.
        isUNC = path IsNot Nothing AndAlso path.StartsWith("\\")
        If Not isUNC Then Return path
        ' The split limit of 3 keeps the remainder intact: "\\PC\docs\a\b" becomes {"PC", "docs",
        ' "a\b"}.
        Dim parts As String() = path.Substring(2).Split(New Char() {"\"c}, 3)
        If Not IsOwnHost(parts(0)) Then Return path
        ' A bare "\\PC" has no share name to resolve.
        If parts.Length < 2 Then Return ""
        Dim local As String = Nothing
        ' Hidden shares are included, and share names are matched ignoring case through the
        ' dictionary comparer.
        If Not GetSharedResources(True).TryGetValue(parts(1), local) Then Return ""
        ' A trailing "\" after the share leaves parts(2) empty, so "\\PC\docs\" resolves to the
        ' share's own folder.
        If parts.Length = 3 AndAlso parts(2) <> "" Then Return System.IO.Path.Combine(local, parts(2))
        Return local
    End Function

    ''' <summary>XML の "&lt;共有名&gt;\残り" を自コンピュータの UNC "\\PC\共有名\残り" にする</summary>
    Public Function GetSharePathForAirBack(ByVal value As String) As String
        ' Every angle bracket is removed, wherever it is, so "<docs>\a" becomes "\\PC\docs\a".
        Return "\\" & Environment.MachineName & "\" & value.Replace("<", "").Replace(">", "")
    End Function

    ''' <summary>自コンピュータの共有 (共有名 → 実パス)。WMI の無い環境 (Mono) では空</summary>
    Public Function GetSharedResources(ByVal includeHidden As Boolean) As Dictionary(Of String, String)
        ' The result uses a case-insensitive comparer, so lookups by share name ignore case.
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Try
            ' WMI is queried on every call; nothing is cached.
            Using searcher As New System.Management.ManagementClass("Win32_Share")
                For Each share As System.Management.ManagementObject In searcher.GetInstances()
                    Dim name As String = CStr(share("Name"))
                    Dim local As String = CStr(share("Path"))
                    If String.IsNullOrEmpty(name) OrElse String.IsNullOrEmpty(local) Then Continue For
                    ' Names ending in "$" are kept only when includeHidden is True.
                    If Not includeHidden AndAlso name.EndsWith("$") Then Continue For
                    result(name) = local
                Next
            End Using
        Catch ex As Exception
        End Try
        ' After a WMI error this holds whatever was gathered before the failure, possibly nothing.
        Return result
    End Function

    ''' <summary>"\\自コンピュータ\共有\…" で、その共有があるとき True</summary>
    Public Function CheckOwnSharedPath(ByVal path As String) As Boolean
        If path Is Nothing OrElse Not path.StartsWith("\\") Then Return False
        ' Unlike ChangeUNCPathToRealPath there is no split limit, but only parts(0) and parts(1)
        ' are used.
        Dim parts As String() = path.Substring(2).Split("\"c)
        If parts.Length < 2 OrElse Not IsOwnHost(parts(0)) Then Return False
        Return GetSharedResources(True).ContainsKey(parts(1))
    End Function

    ''' <summary>ホスト名がこのコンピュータ (名前, localhost, 自分の IP) か</summary>
    Private Function IsOwnHost(ByVal host As String) As Boolean
        If String.Equals(host, Environment.MachineName, StringComparison.OrdinalIgnoreCase) OrElse
           String.Equals(host, "localhost", StringComparison.OrdinalIgnoreCase) Then Return True
        Try
            Dim ip As IPAddress = Nothing
            ' Any other host name, such as a fully qualified name, is not resolved and counts as
            ' another computer.
            If Not IPAddress.TryParse(host, ip) Then Return False
            ' Loopback addresses, or any address registered for this computer's host name, count
            ' as own.
            Return IPAddress.IsLoopback(ip) OrElse Dns.GetHostAddresses(Dns.GetHostName()).Contains(ip)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>使用できるバックアップ先か (True = 使用可)。使用できなければメッセージを出す</summary>
    Public Function CheckDriveCanUse(ByVal path As String) As Boolean
        Try
            ' "D:\backup" gives "D:\" and "\\srv\share\x" gives "\\srv\share". A relative path
            ' gives an empty root.
            Dim root As String = System.IO.Path.GetPathRoot(path)
            If String.IsNullOrEmpty(root) Then
                MessageBox.Show("ルートパスが取得できないので、指定できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If
            If root.ToUpper = "A:\" OrElse root.ToUpper = "B:\" Then
                MessageBox.Show("フロッピードライブは指定できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If
            ' UNC roots are accepted without checking whether they can be reached.
            If root.StartsWith("\\") Then Return True
            ' Drive types other than the three listed, and any exception such as an invalid path,
            ' fall through to the message below.
            Select Case New DriveInfo(root).DriveType
                Case DriveType.Fixed, DriveType.Network, DriveType.Removable
                    Return True
            End Select
        Catch ex As Exception
        End Try
        MessageBox.Show("指定されたドライブは使用できません。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Return False
    End Function

    ''' <summary>&lt;backupFolder&gt;\RI\$AFS\&lt;code&gt;\ を buf に入れる (末尾の "\" 付き)。不明な種別は False</summary>
    Public Function RX77GetTargetBase(ByVal src As enmRX77SourceType, ByVal backupFolder As String, ByVal buf As StringBuilder) As Boolean
        ' The enum value is used directly as an index into RX77Code. buf is left unchanged when
        ' False is returned.
        If src < 0 OrElse src >= RX77Code.Length OrElse String.IsNullOrEmpty(backupFolder) Then Return False
        buf.Length = 0
        ' For example, "E:\bk" with value 3 gives "E:\bk\RI\$AFS\MD\".
        buf.Append(AddFolderSlash(backupFolder) & "RI\$AFS\" & RX77Code(src) & "\")
        Return True
    End Function

    ''' <summary>
    ''' バックアップエンジンが名前を変えて保存したファイルの元の名前。
    ''' 名前を変える規則はこのエンジンに無いので常に False (呼び出し側は保存名を使う)
    ''' </summary>
    Public Function RX77GetOriginalFileName(ByVal storedPath As String, ByVal buf As StringBuilder) As Boolean
        Return False
    End Function
#End Region

#Region "パスフレーズ"
    ' 設定ファイルに保存するパスフレーズの暗号 (AES, 固定の鍵と IV: 同じ入力は同じ出力, Base64 で XML に書ける)
    Private ReadOnly PhraseSeed As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("CommonVB.CommonFunc.Passphrase"))

    ''' <summary>
    ''' The seed comes from a fixed string, so every installation gets the same key and IV. The
    ''' first 16 bytes of the SHA-256 digest become an AES-128 key and the last 16 become the IV.
    ''' </summary>
    Private Function PhraseAes() As Aes
        Dim aes As Aes = Aes.Create()
        aes.Key = PhraseSeed.Take(16).ToArray
        aes.IV = PhraseSeed.Skip(16).ToArray
        Return aes
    End Function

    ''' <summary>パスフレーズを暗号化する。"" は "" のまま (未設定と同じ)</summary>
    Public Function DoEncryptPassphrase(ByVal plain As String) As String
        ' Keeping "" as "" means an unset value decrypts back to "".
        If String.IsNullOrEmpty(plain) Then Return ""
        Using aes As Aes = PhraseAes(), enc As ICryptoTransform = aes.CreateEncryptor()
            Dim data As Byte() = Encoding.UTF8.GetBytes(plain)
            ' Aes.Create defaults to CBC with PKCS7 padding, so a 5-byte phrase becomes one
            ' 16-byte block, which is 24 Base64 characters.
            Return Convert.ToBase64String(enc.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ''' <summary>DoEncryptPassphrase の逆。不正な入力は "" (例外を出さない)</summary>
    Public Function DoDecryptPassphrase(ByVal enc As String) As String
        If String.IsNullOrEmpty(enc) Then Return ""
        Try
            Dim data As Byte() = Convert.FromBase64String(enc)
            Using aes As Aes = PhraseAes(), dec As ICryptoTransform = aes.CreateDecryptor()
                Return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 0, data.Length))
            End Using
        Catch ex As Exception
            ' Bad Base64, a wrong length and a padding failure all land here, and the result
            ' cannot be told apart from an unset passphrase.
            Return ""
        End Try
    End Function

    ''' <summary>暗号化されたパスフレーズからリストアエンジンの 16 バイトの鍵を作る</summary>
    Public Function DoDecryptPassphrase2(ByVal enc As String) As Byte()
        ' An undecodable value produces the same key as an empty passphrase.
        Return PhraseKey(DoDecryptPassphrase(enc))
    End Function

    ''' <summary>平文のパスフレーズから 16 バイトの鍵を key (配列の先頭要素) から書き込む</summary>
    Public Sub GetCryptKey(ByVal keyType As enmRX77KeyType, ByVal passphrase As String, ByRef key As Byte)
        Dim k As Byte() = PhraseKey(passphrase)
        ' Exactly 16 bytes are copied starting at the referenced element, so key must be the first
        ' element of an array with at least 16 bytes.
        Unsafe.CopyBlockUnaligned(key, k(0), CUInt(k.Length))
    End Sub

    ''' <summary>鍵 = UTF-8 の MD5。"" は 16 バイトの 0</summary>
    Private Function PhraseKey(ByVal plain As String) As Byte()
        If String.IsNullOrEmpty(plain) Then Return New Byte(15) {}
        Using md5 As MD5 = MD5.Create()
            ' An MD5 digest is always 16 bytes, so every passphrase yields a key of the same
            ' length.
            Return md5.ComputeHash(Encoding.UTF8.GetBytes(plain))
        End Using
    End Function

    ''' <summary>保存された暗号が plain を暗号化したものか</summary>
    Public Function ChallengePassphrase(ByVal storedEnc As String, ByVal plain As String) As Boolean
        ' The check decrypts the stored value instead of re-encrypting plain. Nothing is compared
        ' as "", so an empty plain matches both an empty and an undecodable stored value.
        Return DoDecryptPassphrase(storedEnc) = If(plain, "")
    End Function

    ''' <summary>メディアのチャレンジコード (パスフレーズの CalcMD5) と合うか</summary>
    Public Function CheckPassphrase(ByVal challengeCode As String, ByVal passphrase As String) As Boolean
        ' An empty code never matches, even for an empty passphrase. The compare is
        ' case-sensitive, so the code must be lowercase hex as produced by CalcMD5.
        Return Not String.IsNullOrEmpty(challengeCode) AndAlso challengeCode = CalcMD5(passphrase)
    End Function

    ''' <summary>UTF-8 の MD5 を小文字 16 進 32 文字で返す</summary>
    Public Function CalcMD5(ByVal text As String) As String
        Using md5 As MD5 = MD5.Create()
            ' Nothing is hashed as "". Each byte becomes two lowercase hex digits, so byte 10
            ' gives "0a".
            Return String.Concat(md5.ComputeHash(Encoding.UTF8.GetBytes(If(text, ""))).Select(Function(b) b.ToString("x2")))
        End Using
    End Function
#End Region

#Region "入力チェック"
    ''' <summary>コマンドラインを実行ファイルと引数に分ける (先頭が "…" ならその中が実行ファイル)</summary>
    Public Sub DivideScriptToPart(ByVal commandLine As String, ByRef path As String, ByRef params As String)
        Dim s As String = If(commandLine, "").Trim
        Dim pos As Integer
        If s.StartsWith("""") Then
            ' For a quoted command line the path ends at the next quote: """C:\Program
            ' Files\a.exe"" /s" splits into C:\Program Files\a.exe and "/s".
            pos = s.IndexOf(""""c, 1)
            If pos < 0 Then
                ' With no closing quote, everything after the opening quote is the path.
                path = s.Substring(1).Trim : params = ""
            Else
                path = s.Substring(1, pos - 1).Trim : params = s.Substring(pos + 1).Trim
            End If
        Else
            ' Unquoted, the split is at the first space: "notepad a.txt b" gives "notepad" and
            ' "a.txt b". Paths containing spaces therefore need quotes.
            pos = s.IndexOf(" "c)
            If pos < 0 Then
                path = s : params = ""
            Else
                path = s.Substring(0, pos).Trim : params = s.Substring(pos + 1).Trim
            End If
        End If
    End Sub

    ''' <summary>メールアドレスの書式チェック</summary>
    Public Function CheckMailAddress(ByVal addr As String) As Boolean
        If String.IsNullOrEmpty(addr) Then Return False
        Return Regex.IsMatch(addr, "^[\w.!#$%&'*+/=?^`{|}~-]+@[\w-]+(\.[\w-]+)+$")
    End Function

    ''' <summary>
    ''' 指定アカウントでログオンし、その権限で path にアクセスできるか (ログインテスト)。
    ''' ログオンできない環境 (Mono: advapi32 無し) では False
    ''' </summary>
    Public Function CheckAnothoerAccount(ByVal path As String, ByVal domain As String, ByVal user As String, ByVal password As String) As Boolean
        Dim token As IntPtr = IntPtr.Zero
        Try
            ' In VB, Nothing = "" is True, so a missing domain also becomes ".", which means a
            ' local account.
            If Not LogonUser(user, If(domain = "", ".", domain), password, 2, 0, token) Then Return False
            ' Impersonation lasts only inside the Using block and ends when it is disposed. An
            ' empty path counts as success once the logon works.
            Using id As New System.Security.Principal.WindowsIdentity(token), ctx = id.Impersonate()
                Return path = "" OrElse Directory.Exists(path)
            End Using
        Catch ex As Exception
            ' Wrong credentials and a missing advapi32 both end here or at the logon check with
            ' False.
            Return False
        Finally
            ' The token is closed even when the return comes from inside the Using block.
            If token <> IntPtr.Zero Then CloseHandle(token)
        End Try
    End Function
#End Region

#Region "ListView"
    ''' <summary>ファイル一覧に 1 行追加する (items は 1 つずつ伸ばす)。パスが無ければ False</summary>
    Public Function AddItemToListView(ByVal isChecked As Boolean, ByVal fullPath As String, ByVal lastWrite As DateTime,
                                      ByRef items() As ListViewItem, ByRef imgList As ImageList, ByRef iconHandles As List(Of IntPtr),
                                      Optional ByVal mode As Integer = 0) As Boolean
        Dim item As ListViewItem = MakeListViewItem(isChecked, fullPath, lastWrite, imgList, iconHandles)
        If item Is Nothing Then Return False
        Dim n As Integer = If(items Is Nothing, 0, items.Length)
        ' Each call reallocates the array one element longer and copies it. AddItemToListView2
        ' fills a pre-sized array instead.
        ReDim Preserve items(n)
        items(n) = item
        Return True
    End Function

    ''' <summary>用意された items(index) に 1 行入れ index を進める。パスが無ければ False (枠は使わない)</summary>
    Public Function AddItemToListView2(ByVal isChecked As Boolean, ByVal fullPath As String, ByVal lastWrite As DateTime,
                                       ByRef items() As ListViewItem, ByRef imgList As ImageList, ByRef iconHandles As List(Of IntPtr),
                                       ByRef index As Integer) As Boolean
        Dim item As ListViewItem = MakeListViewItem(isChecked, fullPath, lastWrite, imgList, iconHandles)
        If item Is Nothing Then Return False
        ' The caller must size items so index stays in range. On False, index does not move, so
        ' the next item takes the same slot.
        items(index) = item
        index += 1
        Return True
    End Function

    ''' <summary>列: 名前, サイズ(KB), 種類, 更新日時。Name はフォルダ "0" / ファイル "1"</summary>
    Private Function MakeListViewItem(ByVal isChecked As Boolean, ByVal fullPath As String, ByVal lastWrite As DateTime,
                                      ByVal imgList As ImageList, ByVal iconHandles As List(Of IntPtr)) As ListViewItem
        Dim isFile As Boolean
        If File.Exists(fullPath) Then
            isFile = True
        ElseIf Not Directory.Exists(fullPath) Then
            ' A path that vanished after listing yields Nothing, and no row or icon is added.
            Return Nothing
        End If
        ' Trailing separators are removed so that "C:\dir\" is shown as "dir".
        Dim item As New ListViewItem(Path.GetFileName(fullPath.TrimEnd("\"c, "/"c)))
        item.Name = If(isFile, "1", "0")
        item.Checked = isChecked

        ' アイコンと種類名 (SHGFI_ICON Or SHGFI_SMALLICON Or SHGFI_TYPENAME)
        Dim sfi As New SHFILEINFO
        Dim icon As Icon = Nothing
        Dim typeName As String = ""
        ' Success needs both a nonzero return and an icon handle. Otherwise both the icon and the
        ' type name fall back below.
        If SHGetFileInfoW(fullPath, 0, sfi, Marshal.SizeOf(sfi), &H100 Or &H1 Or &H400) <> IntPtr.Zero AndAlso sfi.hIcon <> IntPtr.Zero Then
            icon = Icon.FromHandle(sfi.hIcon)
            ' The Icon made by FromHandle does not own the handle, so it is collected in
            ' iconHandles for the caller to release.
            iconHandles.Add(sfi.hIcon)
            typeName = sfi.szTypeName
        End If
        If isFile Then
            If icon Is Nothing Then icon = Icon.ExtractAssociatedIcon(fullPath)
            ' For example, "report.pdf" becomes "PDF ファイル", and a file without an extension
            ' becomes " ファイル".
            If typeName = "" Then typeName = Path.GetExtension(fullPath).TrimStart("."c).ToUpper & " ファイル"
        Else
            If typeName = "" Then typeName = "ファイル フォルダー"
        End If
        If icon IsNot Nothing Then
            imgList.Images.Add(icon)
            ' Every row with an icon adds its own image, even for the same file type, so its index
            ' is always the last entry.
            item.ImageIndex = imgList.Images.Count - 1
        End If

        ' Sizes are rounded up to whole KB: 0 bytes gives "0", 1 byte gives "1" and 1025 bytes
        ' gives "2". Thousands separators are added, and folders stay blank.
        item.SubItems.Add(If(isFile, Math.Ceiling(New FileInfo(fullPath).Length / 1024.0).ToString("#,0"), ""))
        item.SubItems.Add(typeName)
        ' The culture's short date and time formats are used.
        item.SubItems.Add(lastWrite.ToShortDateString & " " & lastWrite.ToShortTimeString)
        Return item
    End Function
#End Region

#Region "メール/ブラウザ"
    ''' <summary>表示名から MailerBrowser のキー (enmBackupKind の名前) と位置を返す。無ければ "" / -1</summary>
    Public Function GetMailerBrowerKey(ByVal displayText As String, ByRef index As Integer) As String
        For i As Integer = 0 To MailerBrowser.Length - 1
            Dim f As String() = Split(MailerBrowser(i), "::")
            ' Field 1, the display name, is matched exactly and case-sensitively: "Firefox"
            ' returns "FF" with index 7.
            If f(1) = displayText Then
                index = i
                Return f(0)
            End If
        Next
        index = -1
        Return ""
    End Function

    ''' <summary>プログラムがインストールされているか (App Paths に登録され実行ファイルがある)。あればそのアイコンを返す</summary>
    Public Function ExistsRegKey(ByVal keyOrExe As String, ByRef icon As Icon) As Boolean
        Try
            ' HKLM is tried before HKCU, and the first hive with an existing executable wins.
            For Each hive As RegistryKey In {Registry.LocalMachine, Registry.CurrentUser}
                Using key As RegistryKey = hive.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & keyOrExe)
                    If key Is Nothing Then Continue For
                    ' The key's default value is read with surrounding quotes stripped.
                    Dim exe As String = CStr(key.GetValue("", "")).Trim(""""c)
                    ' A registration whose executable is missing moves on to the next hive.
                    If exe = "" OrElse Not File.Exists(exe) Then Continue For
                    Dim ico As Icon = Icon.ExtractAssociatedIcon(exe)
                    If ico Is Nothing Then Continue For
                    icon = ico
                    Return True
                End Using
            Next
        Catch ex As Exception
        End Try
        ' This is also reached after a registry error, in which case icon is left unchanged.
        Return False
    End Function
#End Region

#Region "バージョン・環境"
    ''' <summary>
    ''' このプログラムとバックアップエージェント (同じフォルダの AirBackAgent.exe) のバージョン、third にビルド日。
    ''' detailed = False は "a.b"、True は "a.b.c.d"。エージェントが無ければ ""
    ''' </summary>
    Public Sub GetMeVersionWithAgent(ByRef version As String, ByRef agentVersion As String, ByRef third As String, ByVal detailed As Boolean)
        ' When there is no entry assembly, the library's own assembly is used.
        Dim asm As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly())
        version = FileVersionText(asm.Location, detailed)
        ' The agent is looked for beside the entry assembly, and a missing file gives "".
        agentVersion = FileVersionText(Path.Combine(Path.GetDirectoryName(asm.Location), "AirBackAgent.exe"), detailed)
        ' In .NET custom formats "/" becomes the culture's date separator.
        third = If(File.Exists(asm.Location), File.GetLastWriteTime(asm.Location).ToString("yyyy/MM/dd"), "")
    End Sub

    Private Function FileVersionText(ByVal file As String, ByVal detailed As Boolean) As String
        If Not IO.File.Exists(file) Then Return ""
        Dim v As FileVersionInfo = FileVersionInfo.GetVersionInfo(file)
        If detailed Then Return String.Format("{0}.{1}.{2}.{3}", v.FileMajorPart, v.FileMinorPart, v.FileBuildPart, v.FilePrivatePart)
        Return String.Format("{0}.{1}", v.FileMajorPart, v.FileMinorPart)
    End Function

    ''' <summary>
    ''' ライセンスキーのエディション判定。キーを検証する方式がここに無いので Pro とは判定しない
    ''' (検証できないキーは StandardVersion)
    ''' </summary>
    Public Function IdentifyProVersion(ByVal k1 As String, ByVal k2 As String, ByVal k3 As String, ByVal k4 As String) As enmProVersion
        Return enmProVersion.StandardVersion
    End Function

    ''' <summary>SplitterDistance を現在の DPI (96 基準) に合わせる。96 DPI では何もしない</summary>
    Public Sub ReadjustSplitContainerForDpi(ByVal sc As SplitContainer)
        Try
            Dim dpi As Single
            ' A Graphics for window handle zero reads the screen's horizontal DPI.
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                dpi = g.DpiX
            End Using
            If dpi <= 0 OrElse dpi = 96.0F Then Exit Sub
            ' At 144 DPI, 200 becomes 300. A second call would scale the value again, so call this
            ' once per container.
            sc.SplitterDistance = CInt(sc.SplitterDistance * dpi / 96.0F)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>バックアップ方法の表示名</summary>
    Public Function MethodBackupMode(ByVal mode As enmBackupMode) As String
        Select Case mode
            Case enmBackupMode.RealTime : Return "リアルタイム"
            Case enmBackupMode.Schedule : Return "スケジュール"
            Case enmBackupMode.Interval : Return "インターバル"
            Case enmBackupMode.Shutdown : Return "シャットダウン"
            Case enmBackupMode.NotTarget : Return "バックアップしない"
            ' Enum values not handled above give "".
            Case Else : Return ""
        End Select
    End Function

    Public Function Is64bitOS() As Boolean
        ' The result describes the OS, so it is True even for a 32-bit process on 64-bit Windows.
        Return Environment.Is64BitOperatingSystem
    End Function
#End Region

End Module
