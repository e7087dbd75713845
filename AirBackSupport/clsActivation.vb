Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' ライセンス認証（アクティベーション）、試用期限、お客様情報、サポートデータ送信、お知らせの取得。
''' 通信は clsWebAPI と modActivation の API_* 定数で行う。ライセンスキーは HKLM Software\RI\RX77 の License
''' ("k1-k2-k3-k4")、アクティベーションキーとインストール日は AirBackCommons.dll から読む。
''' </summary>
Public Class clsActivation

#Region "定数・列挙"
    ''' <summary>
    ''' 製品の種類
    ''' </summary>
    Public Enum enmAirBack
        ''' <summary>
        ''' ForSQL makes AddPCInfo send the SQL Server version as the second version. Personal makes
        ''' InformationFolder use the per-user ApplicationData folder. ForPC, like any other value,
        ''' takes the Case Else branch in GetProductName and InformationFolder.
        ''' </summary>
        ForPC = 0
        ForFS = 1
        ForSQL = 2
        Personal = 3
    End Enum

    ''' <summary>
    ''' The key lives under HKEY_LOCAL_MACHINE. GetLicensekey opens it read-only and reports False
    ''' when it is absent. SetRX77Value uses CreateSubKey, so the first write creates it, and
    ''' writing needs write access to that hive.
    ''' </summary>
    Private Const REG_KEY_RX77 As String = "Software\RI\RX77"
    Private Const REG_LICENSE As String = "License"
    ''' <summary>
    ''' Only SetActivationKeyToRegistry writes this value name. In this class the key is read back
    ''' through the native GetActivationKeyFromRegistry, not by this name.
    ''' </summary>
    Private Const REG_ACTIVATIONKEY As String = "ActivationKey"

    ''' <summary>製品版の試用日数（インストール日から）</summary>
    Private Const TRIAL_DAYS As Integer = 30
    ''' <summary>β版・RC版の使用期限</summary>
    Private Const LIMIT_BETA_RC As String = "2011/09/30"

    ''' <summary>api/support/ の応答でサポートNo.を返すキー</summary>
    Private Const VALUE_SUPPORTNO As String = "supportNo"
#End Region

#Region "DLL定義"
    ''' <summary>
    ''' The native function fills year, month and day through the ByRef integers and returns False
    ''' when no install date is available. A missing DLL throws at the call, and the Try blocks of
    ''' both callers catch that.
    ''' </summary>
    <DllImport("AirBackCommons.dll")> _
    Private Shared Function GetInstallDateFromRegistry(ByRef year As Integer, ByRef month As Integer, ByRef day As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Passing buf(0) ByRef hands the native side a pointer to the first array element, so it
    ''' writes straight into the managed array. The length argument is the array length widened to
    ''' Int64.
    ''' </summary>
    <DllImport("AirBackCommons.dll")> _
    Private Shared Function GetActivationKeyFromRegistry(ByRef buf As Byte, ByVal length As Int64) As Boolean
    End Function
#End Region

#Region "変数"
    Public Event KickUpdateProcess(ByVal fileMsi As String)

    ''' <summary>
    ''' The debug flag is handed to clsWebAPI in the constructor and is otherwise only stored here.
    ''' </summary>
    Private _isDebug As Boolean
    Private _eAirBack As enmAirBack
    ''' <summary>
    ''' This field picks the trial rule in GetOnlyTrialLimit: BETA and RC use the fixed limit date,
    ''' and every other value uses the install-date window.
    ''' </summary>
    Private _kindVersion As userControlSupport.enmVersion
    ''' <summary>
    ''' This base URL prefixes every API path: each request sends _apiUrl &amp; API_* as its
    ''' address.
    ''' </summary>
    Private _apiUrl As String
    ''' <summary>
    ''' This value is sent with every request built through AddPCInfo, which covers license checks,
    ''' support registration and information retrieval.
    ''' </summary>
    Private _fingerPrint As String
    ''' <summary>
    ''' This version is used both in the request header and as the first version field of the PC
    ''' info.
    ''' </summary>
    Private _version As String
    Private _versionMSSQL As String
    Private _versionOp As String
    Private _webAPI As clsWebAPI

    ''' <summary>
    ''' Both inquiry fields start empty, so SendCompressData sends empty type and content unless the
    ''' caller sets them first.
    ''' </summary>
    Private _inquiryContent As String = ""
    Private _inquiryKind As String = ""
#End Region

    ''' <summary>
    ''' The constructor makes no network calls and reads no registry values. It only stores the
    ''' settings and creates the single clsWebAPI that every request reuses.
    ''' </summary>
    Public Sub New(ByVal isDebug As Boolean, ByVal eAirBack As enmAirBack, ByVal kindVersion As userControlSupport.enmVersion, ByVal apiUrl As String, _
                   ByVal fingerPrint As String, ByVal version As String, ByVal versionMSSQL As String, ByVal versionOp As String)
        _isDebug = isDebug
        _eAirBack = eAirBack
        _kindVersion = kindVersion
        _apiUrl = apiUrl
        _fingerPrint = fingerPrint
        _version = version
        _versionMSSQL = versionMSSQL
        _versionOp = versionOp
        _webAPI = New clsWebAPI(apiUrl, isDebug)
    End Sub

#Region "プロパティ"
    ''' <summary>サポート問い合わせ内容（dlgPermitSendFile の入力）</summary>
    Public Property inquiryContent() As String
        Get
            Return _inquiryContent
        End Get
        Set(ByVal value As String)
            _inquiryContent = value
        End Set
    End Property

    ''' <summary>サポート問い合わせ種別（製品名/バージョン）</summary>
    Public Property inquiryKind() As String
        Get
            Return _inquiryKind
        End Get
        Set(ByVal value As String)
            _inquiryKind = value
        End Set
    End Property

    ''' <summary>住所検索などに使う clsWebAPI（frmUserEntry 用）</summary>
    Friend ReadOnly Property WebAPI() As clsWebAPI
        Get
            Return _webAPI
        End Get
    End Property
#End Region

#Region "ライセンス確認"
    ''' <summary>
    ''' レジストリのライセンスキーとアクティベーションキーでライセンス登録済みかを確認する。
    ''' 確認ができたときは未登録でも True を返す（ByRef はすべて設定する）。
    ''' </summary>
    Public Function CheckOnlyActivation(ByVal eAirBack As enmAirBack, ByRef eRegistedLicence As userControlSupport.enmRegistedLicence, _
                                        ByRef isValid As Boolean, ByRef Lkey() As String, ByRef supportLimit As String) As Boolean
        ' Every ByRef output is reset first, so an early Return or an exception leaves the caller
        ' with NO, False, Nothing and "". supportLimit is not set anywhere else in this method.
        eRegistedLicence = userControlSupport.enmRegistedLicence.NO
        isValid = False
        Lkey = Nothing
        supportLimit = ""
        Try
            ' Dim k(3) creates four elements, indexes 0 to 3, one for each hyphen-separated part
            ' of the License value.
            Dim k(3) As String
            If Not GetLicensekey(eAirBack, k(0), k(1), k(2), k(3)) Then
                ' Lkey stays Nothing on this path. GetOnlyUserInformation treats that as having no
                ' key and returns False without contacting the server.
                Return True
            End If
            Lkey = k

            ' Registration depends entirely on CompareAKey. GetActivationKey returns "" when the
            ' DLL read fails, so the comparison is still made with an empty key.
            If CompareAKey(k, GetActivationKey()) Then
                eRegistedLicence = userControlSupport.enmRegistedLicence.YES
                isValid = True
            End If
            Return True

        Catch ex As Exception
            ' The log entry is prefixed with the method name. Only an exception makes this method
            ' return False.
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 試用期限の判定。登録済みなら期限内。製品版はインストール日から TRIAL_DAYS 日、β版・RC版は LIMIT_BETA_RC まで。
    ''' インストール日が取れない、または今日がインストール日より前のときは期限切れとする。
    ''' </summary>
    Public Sub GetOnlyTrialLimit(ByVal isValid As Boolean, ByRef eTimeLimit As userControlSupport.enmTimeLimit)
        ' AFTER is the default, so every early Return, including a missing install date, means
        ' expired.
        eTimeLimit = userControlSupport.enmTimeLimit.AFTER
        Try
            If isValid Then
                eTimeLimit = userControlSupport.enmTimeLimit.BEFORE
                Return
            End If

            Select Case _kindVersion
                Case userControlSupport.enmVersion.BETA, userControlSupport.enmVersion.RC
                    ' Today carries no time part, so the comparison is inclusive and the limit day
                    ' itself still counts as within the period.
                    If Today <= CDate(LIMIT_BETA_RC) Then eTimeLimit = userControlSupport.enmTimeLimit.BEFORE

                Case Else
                    Dim year, month, day As Integer
                    If Not GetInstallDateFromRegistry(year, month, day) Then Return
                    ' An invalid year, month or day from the DLL makes the Date constructor throw,
                    ' and the Catch then forces AFTER.
                    Dim installDate As New Date(year, month, day)
                    ' The window is inclusive at both ends. An install on day 1 gives AddDays(30)
                    ' = day 31, so days 1 through 31 all count as BEFORE. A system clock set
                    ' before the install date fails the first test.
                    If installDate <= Today AndAlso Today <= installDate.AddDays(TRIAL_DAYS) Then
                        eTimeLimit = userControlSupport.enmTimeLimit.BEFORE
                    End If
            End Select

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            eTimeLimit = userControlSupport.enmTimeLimit.AFTER
        End Try
    End Sub

    ''' <summary>
    ''' アクティベーションキーの照合。キーの生成・照合方式は提供されていないため、どのキーも受け付けない。
    ''' </summary>
    Public Function CompareAKey(ByVal Lkey() As String, ByVal akey As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' サポートID（登録済みライセンスのときのみ）。ライセンスキーを連結したもの。
    ''' </summary>
    Public Function GetSupportID(ByVal key1 As String, ByVal key2 As String, ByVal key3 As String, ByVal key4 As String, ByRef cusName As String) As Boolean
        Dim eRegistedLicence As userControlSupport.enmRegistedLicence
        Dim isValid As Boolean
        Dim Lkey() As String = Nothing
        Dim supportLimit As String = ""

        ' The Boolean result is ignored. If CheckOnlyActivation hits an exception,
        ' eRegistedLicence stays NO and this method returns False.
        CheckOnlyActivation(_eAirBack, eRegistedLicence, isValid, Lkey, supportLimit)
        If eRegistedLicence <> userControlSupport.enmRegistedLicence.YES Then Return False

        ' The four parts passed in, not the ones read from the registry, are joined with no
        ' separator. For example "AB", "CD", "EF" and "GH" give "ABCDEFGH", which is returned
        ' through cusName.
        cusName = key1 & key2 & key3 & key4
        Return True
    End Function
#End Region

#Region "アクティベーション"
    ''' <summary>
    ''' オンラインでライセンスキーを確認し（api/chkLicense2/）、アクティベーション（api/activate2/）を行う。
    ''' 受け取ったアクティベーションキーが CompareAKey を通ったときだけキーをレジストリに保存して True。
    ''' サーバに接続できなかったときは isFinished = True（呼び出し側がオフライン認証へ進む）。
    ''' </summary>
    Public Function ApplyActivateion(ByVal version As String, ByVal key1 As String, ByVal key2 As String, ByVal key3 As String, ByVal key4 As String, _
                                     ByRef proxyUser As String, ByRef proxyPass As String, ByRef proxyHost As String, ByRef isUseIESetting As Boolean, _
                                     ByRef isFinished As Boolean) As Boolean
        ' isFinished becomes True only when a request fails or returns an empty table. A refusal
        ' by the server leaves it False, which lets the caller tell an offline case apart from a
        ' rejected key.
        isFinished = False
        Try
            Dim sendTable As New Hashtable
            Dim resTable As New Hashtable
            Dim errMsg As String = ""

            ' The form field name is built as KEY_LICENSE[VALUE_KEY], and the key parts are sent
            ' joined without hyphens. The same sendTable is posted to both endpoints.
            sendTable(KEY_LICENSE & "[" & VALUE_KEY & "]") = key1 & key2 & key3 & key4
            AddPCInfo(sendTable, version)

            ' ライセンスキーの確認
            If Not _webAPI.PostData(RequestHeader(), _apiUrl & API_CHECK_LICENSE_ENABLED, sendTable, resTable, proxyUser, proxyPass, proxyHost, isUseIESetting, errMsg) _
               OrElse resTable Is Nothing OrElse resTable.Count = 0 Then
                WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & errMsg)
                isFinished = True
                Return False
            End If
            ' The API-level result and the license result must both equal RESULT_OK. Otherwise the
            ' user is warned and no second request is made.
            If Not CStr(resTable(VALUE_APIRESULT)) = RESULT_OK OrElse Not CStr(resTable(VALUE_RESULT)) = RESULT_OK Then
                MessageBox.Show("入力されたライセンスキーではアクティベーションできません。" & vbCrLf & "ライセンスキーをご確認ください。", _
                                "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' アクティベーション
            resTable = New Hashtable
            If Not _webAPI.PostData(RequestHeader(), _apiUrl & API_DO_ACTIVATION, sendTable, resTable, proxyUser, proxyPass, proxyHost, isUseIESetting, errMsg) _
               OrElse resTable Is Nothing OrElse resTable.Count = 0 Then
                WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & errMsg)
                isFinished = True
                Return False
            End If

            ' A missing entry gives Nothing. VB's = treats Nothing as equal to "", so the empty
            ' test below also catches an absent activation key.
            Dim actKey As String = CStr(resTable(VALUE_ACTKEY))
            If Not CStr(resTable(VALUE_APIRESULT)) = RESULT_OK OrElse Not CStr(resTable(VALUE_AUTHRESULT)) = RESULT_OK _
               OrElse actKey = "" OrElse Not CompareAKey(New String() {key1, key2, key3, key4}, actKey) Then
                MessageBox.Show("アクティベーションに失敗しました。" & vbCrLf & "ライセンスキーをご確認ください。", _
                                "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The license is written first. AndAlso skips the activation-key write if the license
            ' write fails. If the second write fails, the license value has already been stored.
            Return SetLicenseKeyToRegistry(key1, key2, key3, key4) AndAlso SetActivationKeyToRegistry(actKey)

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region "レジストリ"
    ''' <summary>
    ''' レジストリ HKLM Software\RI\RX77 の License（"k1-k2-k3-k4"）を返す。無いときは "" で False。
    ''' </summary>
    Public Function GetLicensekey(ByVal eAirBack As enmAirBack, ByRef key1 As String, ByRef key2 As String, ByRef key3 As String, ByRef key4 As String) As Boolean
        ' All four outputs are cleared first, so every False return leaves them empty.
        key1 = "" : key2 = "" : key3 = "" : key4 = ""
        Try
            Dim reg As RegistryKey = Registry.LocalMachine.OpenSubKey(REG_KEY_RX77, False)
            If reg Is Nothing Then Return False
            ' A missing value reads as "". An empty string splits into a single element, so it
            ' fails the length test below.
            Dim strLicense As String = CStr(reg.GetValue(REG_LICENSE, ""))
            reg.Close()

            ' "A-B-C-D" splits into four parts. "A-B-C" gives three and returns False. With more
            ' than four parts, the extras are ignored.
            Dim tmp() As String = strLicense.Split("-"c)
            If tmp.Length < 4 Then Return False
            key1 = tmp(0) : key2 = tmp(1) : key3 = tmp(2) : key4 = tmp(3)
            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try
    End Function

    Public Function SetLicenseKeyToRegistry(ByVal key1 As String, ByVal key2 As String, ByVal key3 As String, ByVal key4 As String) As Boolean
        ' The parts are stored joined with hyphens, the format GetLicensekey splits back apart.
        Return SetRX77Value(REG_LICENSE, key1 & "-" & key2 & "-" & key3 & "-" & key4)
    End Function

    Public Function SetActivationKeyToRegistry(ByVal akey As String) As Boolean
        Return SetRX77Value(REG_ACTIVATIONKEY, akey)
    End Function

    Private Function SetRX77Value(ByVal name As String, ByVal value As String) As Boolean
        Try
            ' CreateSubKey opens the key for writing, or creates it. Without rights to
            ' HKEY_LOCAL_MACHINE it throws, and the Catch logs the error and returns False.
            Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey(REG_KEY_RX77)
            reg.SetValue(name, value)
            reg.Close()
            Return True
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' AirBackCommons.dll からアクティベーションキーを読む。無いときは ""。
    ''' </summary>
    Private Function GetActivationKey() As String
        Try
            ' Dim buf(13) gives 14 bytes. The trailing zero bytes the native side leaves unused
            ' are trimmed after ASCII decoding, so a shorter key comes back without padding.
            Dim buf(13) As Byte
            If Not GetActivationKeyFromRegistry(buf(0), buf.Length) Then Return ""
            Return Encoding.ASCII.GetString(buf).TrimEnd(Chr(0))
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' 初回ウィザード終了時の情報を記録する。インストール日はまだ無いときだけ記録し、上書きしない。
    ''' para（"キー 値の名前 値"）は SetHKLMValueToRegistry で書き込む。
    ''' </summary>
    Public Function SetFirstWizardInfoToRegistry(ByVal days As Integer, ByVal para As String) As Boolean
        Try
            Dim year, month, day As Integer
            ' If the DLL cannot supply an install date, the method returns False and para is not
            ' written.
            If Not GetInstallDateFromRegistry(year, month, day) Then Return False
            Return SetHKLMValueToRegistry(para)
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' para をコマンドライン引数の規則（空白区切り、"..." で囲む、\" は " そのもの）で分け、
    ''' HKLM の 1 番目のキーに 2 番目の名前（"default" は既定値）で 3 番目の値を書き込む。
    ''' </summary>
    Public Function SetHKLMValueToRegistry(ByVal para As String) As Boolean
        Try
            Dim args As New List(Of String)
            Dim cur As New StringBuilder
            Dim inQuote As Boolean = False
            Dim i As Integer = 0
            ' The parser walks para one character at a time. For example, Software\X "Display
            ' Name" "a \"b\"" gives three arguments: Software\X, then Display Name, then a "b".
            ' Quote characters only toggle inQuote and are never kept.
            While i < para.Length
                Dim c As Char = para(i)
                ' The backslash-quote test comes before the plain-quote test, so an escaped quote
                ' is kept as text and does not toggle inQuote, even inside quotes.
                If c = "\"c AndAlso i + 1 < para.Length AndAlso para(i + 1) = """"c Then
                    cur.Append(""""c)
                    i += 1
                ElseIf c = """"c Then
                    inQuote = Not inQuote
                ElseIf c = " "c AndAlso Not inQuote Then
                    ' Runs of spaces add no empty arguments. Because only a non-empty buffer is
                    ' added, a quoted "" produces no argument at all.
                    If cur.Length > 0 Then args.Add(cur.ToString)
                    cur.Length = 0
                Else
                    cur.Append(c)
                End If
                i += 1
            End While
            If cur.Length > 0 Then args.Add(cur.ToString)
            ' Fewer than three arguments return False. Arguments after the third are ignored.
            If args.Count < 3 Then Return False

            Dim reg As RegistryKey = Registry.LocalMachine.CreateSubKey(args(0))
            ' "default" is matched without regard to case and becomes the empty value name, which
            ' writes the key's default value. The value is always written as a string.
            reg.SetValue(If(args(1).ToLower = "default", "", args(1)), args(2))
            reg.Close()
            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' サービスの再起動（AirBack for File Server のサービス）。この環境にはサービスが無いので False。
    ''' </summary>
    Public Function ReStartService() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' ワンデイパスワード（暗号化パスフレーズの代わりに使えるもの）。発行しないので常に ""。
    ''' </summary>
    Public Function GetOneDayPassword() As String
        Return ""
    End Function
#End Region

#Region "お客様情報"
    ''' <summary>
    ''' お客様情報をサーバから取得する（api/getCustomerData/）。未接続またはライセンスキーが無いときは何もしない。
    ''' responseTable は Nothing にしない。
    ''' </summary>
    Public Function GetOnlyUserInformation(ByRef isValid As Boolean, ByVal Lkey() As String, ByRef responseTable As Hashtable, _
                                           ByRef eRegistedUserinfo As userControlSupport.enmRegistedUserInfo, _
                                           ByRef proxyUser As String, ByRef proxyPass As String, ByRef proxyHost As String, ByRef isUseIESetting As Boolean, _
                                           ByVal isConnected As Boolean) As Boolean
        ' The table is only replaced when it is Nothing, so on a False return the caller keeps its
        ' existing table or an empty new one.
        If responseTable Is Nothing Then responseTable = New Hashtable
        Try
            ' The length check guards the four index reads below.
            If Not isConnected OrElse Lkey Is Nothing OrElse Lkey.Length < 4 Then Return False

            Dim sendTable As New Hashtable
            Dim resTable As New Hashtable
            sendTable(KEY_LICENSE & "[" & VALUE_KEY & "]") = Lkey(0) & Lkey(1) & Lkey(2) & Lkey(3)

            ' This call uses the overload without errMsg, so failures here are not logged.
            If Not _webAPI.PostData(RequestHeader(), _apiUrl & API_GET_USERINFO, sendTable, resTable, proxyUser, proxyPass, proxyHost, isUseIESetting) _
               OrElse resTable Is Nothing OrElse Not CStr(resTable(VALUE_APIRESULT)) = RESULT_OK Then
                Return False
            End If

            ' responseTable is replaced by the server table only after the API result is OK.
            responseTable = resTable
            ' A missing entry gives Nothing, which compares equal to "". eRegistedUserinfo is only
            ' ever set to YES here and is never reset, so otherwise the caller's value stands.
            If Not CStr(resTable(VALUE_CUSTOMER_TYPE)) = "" Then
                eRegistedUserinfo = userControlSupport.enmRegistedUserInfo.YES
            End If
            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Web API へ POST する（frmUserEntry の api/updateCustomer/ など）。
    ''' </summary>
    Friend Function PostData(ByVal api As String, ByVal sendTable As Hashtable, ByRef resTable As Hashtable, _
                             ByRef proxyUser As String, ByRef proxyPass As String, ByRef proxyHost As String, ByRef isUseIESetting As Boolean, _
                             Optional ByRef errMsg As String = "") As Boolean
        ' The API path is appended to _apiUrl, and the same User-Agent header as every other
        ' request is sent.
        Return _webAPI.PostData(RequestHeader(), _apiUrl & api, sendTable, resTable, proxyUser, proxyPass, proxyHost, isUseIESetting, errMsg)
    End Function
#End Region

#Region "サポートデータ送信"
    ''' <summary>
    ''' 問い合わせを登録して（api/support/）サポートNo.を受け取り、サポートデータ（zip）をアップロードする。
    ''' </summary>
    Public Function SendCompressData(ByVal lkey As String, ByVal outPath As String, ByVal responseTable As Hashtable, _
                                     ByRef supportNo As String, ByRef errMsg As String) As Boolean
        ' Both outputs are cleared, so a caller never sees a support number from an earlier call.
        supportNo = ""
        errMsg = ""
        Try
            Dim sendTable As New Hashtable
            Dim resTable As New Hashtable

            ' lkey arrives as one string and is sent as given, without splitting or joining.
            sendTable(KEY_LICENSE & "[" & VALUE_KEY & "]") = lkey
            sendTable(KEY_SUPPORT & "[" & VALUE_TYPE & "]") = _inquiryKind
            sendTable(KEY_SUPPORT & "[" & VALUE_INQUIRY & "]") = _inquiryContent
            AddPCInfo(sendTable, _version)

            If Not _webAPI.PostData(RequestHeader(), _apiUrl & API_SUPPORT, sendTable, resTable, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting, errMsg) Then
                Return False
            End If
            If resTable Is Nothing OrElse Not CStr(resTable(VALUE_APIRESULT)) = RESULT_OK OrElse CStr(resTable(VALUE_SUPPORTNO)) = "" Then
                ' A message set by PostData is kept, and the generic message is used only when
                ' errMsg is still empty.
                If errMsg = "" Then errMsg = "サポート情報の登録ができませんでした。"
                Return False
            End If
            supportNo = CStr(resTable(VALUE_SUPPORTNO))

            ' supportNo is already set before the upload, so after a failed upload the caller
            ' still holds the number the server registered.
            Return _webAPI.UploadSupportFile(lkey, supportNo, outPath, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting, errMsg)

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            ' The exception text goes back to the caller through errMsg as well as to the log.
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 一時フォルダ名などに使う製品名
    ''' </summary>
    Public Function GetProductName(ByVal eAirBack As enmAirBack) As String
        Select Case eAirBack
            Case enmAirBack.ForFS
                Return "AirBackFS"
            Case enmAirBack.ForSQL
                Return "AirBack for MSSQL"
            Case enmAirBack.Personal
                Return "AirBackPersonal"
            Case Else
                Return "AirBack"
        End Select
    End Function
#End Region

#Region "お知らせ"
    ''' <summary>
    ''' お知らせを取得し（api/getInformation2/）、frmDisplayInfomation が読むフォルダに 1 件ずつ
    ''' UTF-16 の "作成日時_ID.html"（1 行目 配信日時、2 行目 配信者、3 行目 タイトル、4 行目 本文HTML）として書く。
    ''' ByRef には最新の 1 件を返す。
    ''' </summary>
    Public Function MakeInformationFile(ByVal lkey As String, ByVal responseTable As Hashtable, ByRef supportLimit As String, ByRef isRegisteredUserInfo As Boolean, _
                                        ByRef registDateTime As String, ByRef cusName As String, ByRef title As String, ByRef content As String, _
                                        ByVal proxyUser As String, ByVal proxyPass As String, ByVal proxyHost As String, ByVal isUseIESetting As Boolean, _
                                        ByRef sup_code As String) As Boolean
        Try
            Dim sendTable As New Hashtable
            Dim resTable As New Hashtable

            sendTable(KEY_LICENSE & "[" & VALUE_KEY & "]") = lkey
            AddPCInfo(sendTable, _version)

            If Not _webAPI.PostData(RequestHeader(), _apiUrl & API_GET_INFO, sendTable, resTable, proxyUser, proxyPass, proxyHost, isUseIESetting) _
               OrElse resTable Is Nothing OrElse Not CStr(resTable(VALUE_APIRESULT)) = RESULT_OK Then
                Return False
            End If

            ' Both values are set before the count check, so they are returned even when there are
            ' no items.
            supportLimit = CStr(resTable(VALUE_SUPPORTLIMIT))
            isRegisteredUserInfo = (CStr(resTable(VALUE_ISREGISTERED)) = "1")

            Dim count As Integer = 0
            ' A missing or non-numeric count counts as 0, and the method returns True without
            ' writing any files.
            If IsNumeric(resTable(VALUE_COUNT)) Then count = CInt(resTable(VALUE_COUNT))
            If count = 0 Then Return True

            Dim dirPath As String = InformationFolder(_eAirBack)
            Directory.CreateDirectory(dirPath)

            ' Each item's fields are keyed by its index as a prefix, so item 2 is read from "2" &
            ' VALUE_ID and so on. The ByRef outputs are overwritten on each pass and end as the
            ' last item processed.
            For n As Integer = 1 To count
                Dim id As String = CStr(resTable(n & VALUE_ID))
                registDateTime = CStr(resTable(n & VALUE_STARTDATE))
                cusName = CStr(resTable(n & VALUE_FROM))
                title = CStr(resTable(n & VALUE_SUBJECT))
                ' Line breaks are removed so the whole body fits on line four of the file.
                content = CStr(resTable(n & VALUE_INFORMATION)).Replace(vbCr, "").Replace(vbLf, "")

                ' Only the digits of the creation date are kept, so a value shaped like YYYY/MM/DD
                ' hh:mm becomes YYYYMMDDhhmm. An item with the same stamp and id overwrites its
                ' earlier file, because append is False.
                Dim stamp As String = New String(CStr(resTable(n & VALUE_CREATEDATE)).Where(Function(ch) Char.IsDigit(ch)).ToArray())
                ' Encoding.Unicode writes UTF-16 little-endian with a byte-order mark.
                Dim sw As New StreamWriter(Path.Combine(dirPath, stamp & "_" & id & ".html"), False, Encoding.Unicode)
                sw.WriteLine(registDateTime)
                sw.WriteLine(cusName)
                sw.WriteLine(title)
                sw.WriteLine(content)
                sw.Close()
            Next
            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' お知らせの保存先（frmDisplayInfomation.ReadHistoryFiles と同じ場所）
    ''' </summary>
    Private Function InformationFolder(ByVal eAirBack As enmAirBack) As String
        ' CommonApplicationData is shared by all users. The Case Else path adds
        ' Environment.UserName, so each Windows user gets a separate folder beneath it. Personal
        ' instead uses the roaming per-user ApplicationData folder.
        Dim common As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Select Case eAirBack
            Case enmAirBack.ForFS
                Return Path.Combine(common, "RI", "AirBackFS", "Information")
            Case enmAirBack.ForSQL
                Return Path.Combine(common, "RI", "AirBack for MSSQL", "Information")
            Case enmAirBack.Personal
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "RI", "AirBackPersonal", "Information")
            Case Else
                Return Path.Combine(common, "RI", "AirBack", Environment.UserName, "Information")
        End Select
    End Function
#End Region

#Region "共通"
    ''' <summary>
    ''' 送信する PC 情報（指紋、OS、バージョン）
    ''' </summary>
    Private Sub AddPCInfo(ByVal sendTable As Hashtable, ByVal version As String)
        Dim os As OperatingSystem = Environment.OSVersion
        sendTable(KEY_PCINFO & "[" & VALUE_FINGERPRINT & "]") = _fingerPrint
        sendTable(KEY_PCINFO & "[" & VALUE_OS & "]") = os.VersionString
        ' Major, minor and build are stored as integers, while the other fields are strings.
        sendTable(KEY_PCINFO & "[" & VALUE_OSMajorVersion & "]") = os.Version.Major
        sendTable(KEY_PCINFO & "[" & VALUE_OSMinorVersion & "]") = os.Version.Minor
        sendTable(KEY_PCINFO & "[" & VALUE_Build & "]") = os.Version.Build
        sendTable(KEY_PCINFO & "[" & VALUE_Version1 & "]") = version
        ' Only ForSQL sends the SQL Server version as the second version field, and every other
        ' product sends _versionOp.
        sendTable(KEY_PCINFO & "[" & VALUE_Version2 & "]") = If(_eAirBack = enmAirBack.ForSQL, _versionMSSQL, _versionOp)
    End Sub

    ''' <summary>
    ''' 要求ヘッダ（UserAgent）: 製品名/バージョン
    ''' </summary>
    Private Function RequestHeader() As String
        ' Spaces are removed from the product name so it forms a single token before the slash.
        ' For example, a name "A B" with version "1.0" gives "AB/1.0".
        Return GetProductName(_eAirBack).Replace(" ", "") & "/" & _version
    End Function
#End Region

End Class
