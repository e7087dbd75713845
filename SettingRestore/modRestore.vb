Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

''' <summary>
''' SettingRestore 全体で共有する値と関数（Init がセットし、RestoreOrDelete と frmSearch が読む）
''' </summary>
Public Module modRestore

    'ログ（SettingRestore.Init がセット）
    Public _accessLog As AccessLog.AccessLog
    'ライセンスキー（4 分割）
    Public _LicenceKey() As String
    'スタンドアローン版（バックアップ先の設定だけで動く）
    Public _isStandAlone As Boolean = False
    'AirBackRestore で入力された暗号パスワード（DoCheckMedia がセットし、RestoreOrDelete が鍵にする）
    Public _inputPassPhrase As String = ""

    ''' <summary>
    ''' RI\$AFS の下の種別フォルダ（0:ローカル 1:ネットワーク 2:自分の共有）
    ''' </summary>
    Public FIX_DIR() As String = {"LD", "NP", "SP"}

    ''' <summary>
    ''' CANCEL は ProgressDialog で中止、NG は作成失敗、NOSHARE はリストア先の共有が無い
    ''' </summary>
    Public Enum enmRetMakeList As Integer
        ''' <summary>
        ''' Values are implicit, 0 to 3 in declaration order, so reordering the members changes the
        ''' number each name carries.
        ''' </summary>
        OK
        NG
        CANCEL
        NOSHARE
    End Enum

    ''' <summary>
    ''' リストア・削除一覧の種別（値は enmRestoreType の isFolder / isFile と同じ）
    ''' </summary>
    Public Enum enmFolderOrFile As Integer
        Folder = enmRestoreType.isFolder
        File = enmRestoreType.isFile
    End Enum

    ''' <summary>
    ''' リストア結果ログのコード
    ''' </summary>
    Public Enum enmRestoreFromTriggerType As Integer
        ''' <summary>
        ''' Values 0, 1 and 2 follow declaration order, so inserting a member shifts the codes of
        ''' every member after it.
        ''' </summary>
        Ope_RestoreCancel
        Ope_RestoreCopySuccess
        Ope_RestoreCopyFail
    End Enum

    ''' <summary>
    ''' CnvUnit の単位（KB: 切り上げた KB、E_B: バイト）
    ''' </summary>
    Public Enum enmCalUnitType As Integer
        ''' <summary>
        ''' CnvUnit formats every value other than KB as bytes.
        ''' </summary>
        KB
        E_B
    End Enum

    ' 文字列は LPStr（Ansi の Declare と同じ。Mono が VB の ByVal String を書き戻さないように明示する）
    Private Declare Function GetPrivateProfileString Lib "kernel32" _
    Alias "GetPrivateProfileStringA" _
    (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, _
    <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
    <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, _
    ByVal lpReturnedString As System.Text.StringBuilder, _
    ByVal nSize As Integer, _
    <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Ansi entry point with explicit LPStr strings, like the declaration above; when the key is
    ''' absent, the API returns nDefault.
    ''' </summary>
    Private Declare Function GetPrivateProfileInt Lib "kernel32" _
    Alias "GetPrivateProfileIntA" _
    (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, _
    <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
    ByVal nDefault As Integer, _
    <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns False when the write fails; WriteToIni passes that result on unchanged.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" _
    Alias "WritePrivateProfileStringA" _
    (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, _
    <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
    <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, _
    <MarshalAs(UnmanagedType.LPStr)> ByVal lpFilename As String) As Boolean

    ''' <summary>
    ''' Reads one value through the 1024-character buffer below, so a longer value comes back cut to
    ''' fit. A missing key gives DefaultVal, but a missing file gives "" whatever DefaultVal is.
    ''' </summary>
    Public Function ReadStringFromIni(ByVal IniFile As String, ByVal SectionName As String, _
        ByVal KeyName As String, Optional ByVal DefaultVal As String = "") As String
        Try
            Dim sReturnedString As New System.Text.StringBuilder("", 1024)
            '--- ファイルが無い時は ""
            If File.Exists(IniFile) = False Then
                Return ""
            End If
            ' The API's returned count is ignored; the result is whatever the API left in the
            ' buffer, which is DefaultVal when the section or key is absent.
            GetPrivateProfileString(SectionName, KeyName, DefaultVal, sReturnedString, sReturnedString.Capacity, IniFile)
            Return sReturnedString.ToString()
        Catch ex As Exception
            ' Any failure reaches the caller as an ApplicationException whose message is the
            ' original message plus a line with this method's name.
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    Public Function ReadIntegerFromIni(ByVal IniFile As String, ByVal SectionName As String, _
    ByVal KeyName As String, Optional ByVal DefaultVal As Integer = 0) As Integer
        Try
            '--- ファイルが無い時は 0
            If File.Exists(IniFile) = False Then
                ' Returns 0 even when DefaultVal is non-zero, so a caller cannot tell a missing
                ' file from a stored 0.
                Return 0
            End If
            Return GetPrivateProfileInt(SectionName, KeyName, DefaultVal, IniFile)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    Public Function WriteToIni(ByVal IniFile As String, ByVal SectionName As String, ByVal KeyName As String, ByVal value As String) As Boolean
        Try
            ' Unlike the readers, this does not check the file first; the path goes straight to
            ' the API, and any exception becomes False instead of being rethrown.
            Return WritePrivateProfileString(SectionName, KeyName, value, IniFile)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 末尾の「\」を取る（"E:\Bk\" → "E:\Bk"）
    ''' </summary>
    Public Function ChangeWithoutEndOfYen(ByVal strPath As String) As String
        If strPath.EndsWith("\") Then
            ' TrimEnd drops every trailing backslash, not just one: "E:\Bk\\" gives "E:\Bk", and
            ' the drive root "C:\" gives "C:".
            Return strPath.TrimEnd("\"c)
        End If
        Return strPath
    End Function

    ''' <summary>
    ''' 種別フォルダ名（LD/NP/SP）を enmRX77SourceType にする。それ以外は NotFound
    ''' </summary>
    Public Function ChgRx77SourceType(ByVal StrSrc As String) As enmRX77SourceType
        ' Matches against FIX_DIR by position, so FIX_DIR must keep the order LD, NP, SP for each
        ' code to map to its enmRX77SourceType member.
        Select Case StrSrc
            Case FIX_DIR(0)
                Return enmRX77SourceType.LD
            Case FIX_DIR(1)
                Return enmRX77SourceType.NP
            Case FIX_DIR(2)
                Return enmRX77SourceType.SP
            Case Else
                Return enmRX77SourceType.NotFound
        End Select
    End Function

    ''' <summary>
    ''' サイズを表示用の文字列にする（KB: "1,234"、E_B: "1,263,616 B"）。値 1、値 2 の順に返す
    ''' </summary>
    Public Function CnvUnit(ByVal eUnit As enmCalUnitType, ByVal value1 As ULong, ByVal value2 As ULong) As String()
        ' Two-element result: index 0 holds value1 and index 1 holds value2.
        Dim ret(1) As String
        Dim values() As ULong = {value1, value2}
        For ii As Integer = 0 To 1
            Select Case eUnit
                Case enmCalUnitType.KB
                    ' Dividing by 1024.0 gives a Double, and Ceiling rounds any part-KB up: 0
                    ' gives "0", 1 gives "1", 1,263,616 is exactly 1234 KB and shows "1,234", and
                    ' one byte more shows "1,235".
                    ret(ii) = Math.Ceiling(values(ii) / 1024.0).ToString("#,0")
                Case Else
                    ' Bytes are shown exactly, with thousands separators, so 1263616 becomes
                    ' "1,263,616 B".
                    ret(ii) = values(ii).ToString("#,0") & " B"
            End Select
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Mono: Path.Combine と FullName は「/」で区切るので、「\」で組み立てたパスと文字列で比べる前に「\」にそろえる（Windows ではそのまま）
    ''' </summary>
    Friend Function ToYenPath(ByVal strPath As String) As String
        ' With a backslash separator, paths are already in backslash form and are returned
        ' unchanged.
        If Path.DirectorySeparatorChar = "\"c Then
            Return strPath
        End If
        ' On other systems every slash becomes a backslash, so "/mnt/bk/RI" becomes "\mnt\bk\RI".
        Return strPath.Replace("/", "\")
    End Function

    ''' <summary>
    ''' リストア前のバックアップ先確認。設定ファイルが確認できない・設定が一致しない時は False。
    ''' AirBackRestore では暗号化されたバックアップの暗号パスワード（またはワンデイパスワード）を入力させ、一致しなければ False
    ''' </summary>
    ''' <param name="mode">リストアモード</param>
    ''' <param name="pathSet">PC の設定フォルダ（AirBack.xml）</param>
    ''' <param name="pathMedia">バックアップ先の設定フォルダ（&lt;バックアップ先&gt;\RI\&lt;ユーザー名&gt;）</param>
    ''' <param name="index">バックアップ対象（tSetting）のインデックス</param>
    Public Function DoCheckMedia(ByVal mode As SettingRestore.enmModeRestore, _
                                 ByVal pathSet As String, _
                                 ByVal pathMedia As String, _
                                 ByVal tSettingMainPC As clsSettingMain, _
                                 ByVal tSeparateSettingsPC As clsSeparateSettings, _
                                 ByVal tSettingMain As clsSettingMain, _
                                 ByVal tSeparateSettings As clsSeparateSettings, _
                                 ByVal index As Integer, _
                                 ByVal onedayPassword As String) As Boolean
        Try
            Dim ret As clsCheckMedia.enmCheckMedia
            ' CheckMedia runs inside Using, so the checker is disposed before any message box
            ' appears.
            Using objCheck As New clsCheckMedia(pathSet, pathMedia, tSettingMainPC, tSeparateSettingsPC, tSettingMain, tSeparateSettings)
                ret = objCheck.CheckMedia()
            End Using
            ' Only NG and OTHER stop here; every other result of CheckMedia goes on to the
            ' passphrase step.
            Select Case ret
                Case clsCheckMedia.enmCheckMedia.NG
                    MessageBox.Show("バックアップ先の設定ファイルが確認できません。" & vbCrLf & pathMedia, "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                Case clsCheckMedia.enmCheckMedia.OTHER
                    MessageBox.Show("バックアップ先の設定がこのパソコンの設定と一致しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
            End Select
            '--- 暗号パスワード（AirBack では設定のものを使う）
            _inputPassPhrase = ""
            If mode <> SettingRestore.enmModeRestore.AirBackRestore Then
                Return True
            End If
            '--- 対象ごと（サーバー版）、なければバックアップ先ごとの暗号化
            Dim isEncryption As Boolean = tSeparateSettingsPC.tSetting(index).IsEncryption
            Dim passPhrase As String = tSeparateSettingsPC.tSetting(index).PassPhrase
            ' The backup-destination setting is used only when the per-target one is not
            ' encrypted; both the flag and the passphrase then come from tSeparateFile(0) of the
            ' media settings, not the PC settings.
            If Not isEncryption AndAlso tSettingMain.tSeparateFile.Count > 0 Then
                isEncryption = tSettingMain.tSeparateFile(0).IsEncryption
                passPhrase = tSettingMain.tSeparateFile(0).PassPhrase
            End If
            ' Neither level is encrypted, so the method returns True without a dialog and leaves
            ' _inputPassPhrase empty.
            If Not isEncryption Then
                Return True
            End If
            Dim input As String = ""
            Using dlg As New dlgInputPassPhrase
                ' Cancelling or closing the dialog aborts the check with False.
                If dlg.ShowDialog() <> DialogResult.OK Then
                    Return False
                End If
                input = dlg.PassPhrase
            End Using
            '--- ワンデイパスワードは空の時は使えない
            If Not ChallengePassphrase(passPhrase, input) AndAlso Not (onedayPassword <> "" AndAlso input = onedayPassword) Then
                MessageBox.Show("暗号パスワードが一致しません。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            ' Stores DoDecryptPassphrase's result for the configured passPhrase rather than the
            ' typed text, so entering the one-day password still gives RestoreOrDelete the
            ' configured key.
            _inputPassPhrase = DoDecryptPassphrase(passPhrase)
            Return True
        Catch ex As Exception
            ' Needs _accessLog to be set beforehand, as Init does; the error is logged first, then
            ' shown, and the check returns False.
            _accessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now, AccessLog.AccessLog.enmMessageLevel.ERR, "modRestore", MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message)
            MessageBox.Show(MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
