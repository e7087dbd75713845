Imports System.Net
Imports System.Text

''' <summary>
''' Shared constants for the service API paths, form keys and result values, plus INI file access,
''' the connectivity check and support logging.
''' </summary>
Module modActivation

#Region "共通定数"

    Public Const SECTION_USER = "UserInfomation"
    Private Const URL_HOST = "https://www.support-portal.example/"

    Public Const API_ENTRY_USERINFO = "api/updateCustomer/"
    Public Const API_GET_USERINFO = "api/getCustomerData/"
    Public Const API_SUPPORT = "api/support/"
    Public Const API_CHECK_LICENSE_ENABLED = "api/chkLicense2/"
    Public Const API_DO_ACTIVATION = "api/activate2/"
    Public Const API_CHECK_UPDATE = "api/chkUpdate2/"
    Public Const API_GET_INFO = "api/getInformation2/"

    Public Const RESULT_OK = "OK"
    Public Const RESULT_NG = "NG"
    Public Const RESULT_WARNING = "WARNING"

    Public Const KEY_PCINFO = "data[PCInfo]"
    Public Const KEY_LICENSE = "data[License]"
    Public Const KEY_CUSTOMER = "data[Customer]"
    Public Const KEY_SUPPORT = "data[Support]"

    Public Const VALUE_VOLUMESERIAL = "volumeSerial"
    Public Const VALUE_FINGERPRINT = "fingerPrint"
    Public Const VALUE_OS = "OS"
    Public Const VALUE_OSMajorVersion = "OSMajorVersion"
    Public Const VALUE_OSMinorVersion = "OSMinorVersion"
    Public Const VALUE_Build = "build"
    Public Const VALUE_SPMajor = "SPMajor"
    Public Const VALUE_SPMinor = "SPMinor"
    Public Const VALUE_Edition = "edition"
    Public Const VALUE_HDDSize = "HDDSize" '2018.08.17 Airbackpersonal 2.0
    Public Const VALUE_CPUClock = "CPUClock" '2018.08.17 Airbackpersonal 2.0
    Public Const VALUE_MemorySize = "memorySize" '2018.08.17 Airbackpersonal 2.0
    Public Const VALUE_Processor = "processor" '2018.08.17 Airbackpersonal 2.0

    Public Const VALUE_OSType = "OSType"
    Public Const VALUE_Version1 = "version1"
    Public Const VALUE_Version2 = "version2"

    Public Const VALUE_KEY = "key"
    Public Const VALUE_APIRESULT = "apiResult"
    Public Const VALUE_AUTHRESULT = "authResult"
    Public Const VALUE_RESULT = "result"

    Public Const VALUE_USENUM = "useNum"
    Public Const VALUE_ACTKEY = "actKey"
    Public Const VALUE_ISREGISTERED = "isRegistered"
    Public Const VALUE_SUPPORTLIMIT = "supportLimit"

    Public Const VALUE_PC_LATESTVER = "AirBackForPC.latestVersion"
    Public Const VALUE_FS_LATESTVER = "AirBackForFS.latestVersion"
    Public Const VALUE_MSSQL_LATESTVER = "AirBackForMSSQL.latestVersion"
    Public Const VALUE_PS_LATESTVER = "AirBackPersonal.latestVersion" '2018.08.17 Airbackpersonal 2.0

    Public Const VALUE_URL = "url"

    Public Const VALUE_COMPANY_NAME = "company_name"
    Public Const VALUE_COMPANY_NAMEREAD = "company_nameread"
    Public Const VALUE_COMPANY_BRANCH = "company_branch"
    Public Const VALUE_COMPANY_DIVISION = "company_division"
    Public Const VALUE_COMPANY_CHARGE_LNAME = "company_charge_last_name"
    Public Const VALUE_COMPANY_CHARGE_FNAME = "company_charge_first_name"
    Public Const VALUE_COMPANY_CHARGE_LREAD = "company_charge_last_nameread"
    Public Const VALUE_COMPANY_CHARGE_FREAD = "company_charge_first_nameread"
    Public Const VALUE_COMPANY_CATEGORY = "company_category"
    Public Const VALUE_COMPANY_EMPLOYEES = "company_employees"
    Public Const VALUE_COMPANY_TEL = "company_tel"

    Public Const VALUE_LAST_NAME = "last_name"
    Public Const VALUE_FIRST_NAME = "first_name"
    Public Const VALUE_LAST_NAMEREAD = "last_nameread"
    Public Const VALUE_FIRST_NAMEREAD = "first_nameread"
    Public Const VALUE_BIRTHDAY = "birthday"
    Public Const VALUE_SEX = "sex"
    Public Const VALUE_JOB = "job"
    Public Const VALUE_PCSKILL = "pcskill"
    Public Const VALUE_EMAIL = "email"
    Public Const VALUE_CUSTOMER_TYPE = "customer_type"
    Public Const VALUE_ZIP = "zip"
    Public Const VALUE_PREF = "pref"
    Public Const VALUE_CITY = "city"
    Public Const VALUE_STREET = "street"
    Public Const VALUE_BUILDING = "building"

    Public Const VALUE_QUESTION_PRODUCT = "question_product"
    Public Const VALUE_QUESTION_PRODUCT_DETAIL = "question_product_detail"
    Public Const VALUE_QUESTION_SEND_INFORMATION = "question_send_information"

    Public Const VALUE_COUNT = "count"
    Public Const VALUE_FROM = ".from"
    Public Const VALUE_ID = ".id"
    Public Const VALUE_SUBJECT = ".subject"
    Public Const VALUE_INFORMATION = ".information"
    Public Const VALUE_STARTDATE = ".start_date"
    Public Const VALUE_CREATEDATE = ".create_date"
    Public Const VALUE_TYPE = "type"
    Public Const VALUE_INQUIRY = "inquiry"
#End Region

#Region "メンバ変数"
    Public _Activation As clsActivation

#End Region

#Region "API(iniファイル)"

    ''' <summary>
    ''' Returns DefaultVal without calling the API when the file does not exist. The buffer holds
    ''' 1024 characters including the terminating null, so longer values come back truncated to
    ''' 1023. Any exception is logged and rethrown as ApplicationException with the method name
    ''' appended.
    ''' </summary>
    Public Function ReadStringFromIni(ByVal IniFile As String, ByVal SectionName As String, ByVal KeyName As String, Optional ByVal DefaultVal As String = "") As String
        Try
            Dim i, j As Integer
            Dim sRtn As New System.Text.StringBuilder("", 1024)

            If System.IO.File.Exists(IniFile) = False Then
                Return DefaultVal
            End If

            ' Passing the capacity as nSize keeps the API from writing past the buffer.
            i = sRtn.Capacity
            j = GetPrivateProfileString(SectionName, KeyName, DefaultVal, sRtn, i, IniFile)

            ReadStringFromIni = sRtn.ToString
        Catch ex As Exception
            WriteLogForSupport(Reflection.MethodBase.GetCurrentMethod().Name & ":" & ex.Message)
            Throw New ApplicationException(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    ''' <summary>
    ''' Returns the API's success flag, and any exception becomes False instead of propagating.
    ''' </summary>
    Public Function WriteToIni(ByVal IniFile As String, ByVal SectionName As String, ByVal KeyName As String, ByVal value As String) As Boolean
        Try
            Return WritePrivateProfileString(SectionName, KeyName, value, IniFile)
        Catch ex As Exception
            WriteToIni = False
        End Try

    End Function
    ''' <summary>
    ''' Auto binds to the Unicode entry point on NT-family Windows.
    ''' </summary>
    Private Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" ( _
                                                          <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpAppName As String, _
                                                          <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpKeyName As String, _
                                                          <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpDefault As String, _
                                                          ByVal lpReturnedString As System.Text.StringBuilder, _
                                                          ByVal nSize As Integer, _
                                                          <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal iniFilename As String) As Integer

    Private Declare Auto Function WritePrivateProfileString Lib "KERNEL32.DLL" ( _
                                                          <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpApplicationName As String, _
                                                          <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpKeyName As String, _
                                                          <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpString As String, _
                                                          <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpFilename As String) As Boolean
#End Region

#Region "イベント"

    ''' <summary>
    ''' An empty _logDir turns WriteLogForSupport into a no-op.
    ''' </summary>
    Public _SupportFileCollector As InterfaceSupportFileCollector = Nothing
    Public _logDir As String = ""

    ''' <summary>
    ''' The proxy dialog fills these module-wide values, and IsInternetConnected copies them back to
    ''' its caller.
    ''' </summary>
    Public _proxyUser As String = ""
    Public _proxyPass As String = ""
    Public _proxyHost As String = ""
    Public _isUseIESetting As Boolean = False
    ''' <summary>
    ''' Sends a HEAD request to the service host and returns True only when a response arrives
    ''' without an exception. The ByRef arguments are rewritten. With isUseIESetting set, proxyHost
    ''' is replaced by the browser's ProxyServer value. With no host and no browser setting, all
    ''' four are cleared. isWithoutDlgProxy makes every web failure return False.
    ''' </summary>
    ''' <summary>
    ''' 環境変数 AIRBACK_WEBAPI_HOST（例 "http://127.0.0.1:8080/"）があれば、固定URLのスキームとホストを
    ''' その値に置き換えて返す（Web APIの代替サーバに向けるための設定）。無ければ url をそのまま返す。
    ''' </summary>
    Public Function ApplyHostSetting(ByVal url As String) As String
        Dim host As String = Environment.GetEnvironmentVariable("AIRBACK_WEBAPI_HOST")
        If String.IsNullOrEmpty(host) Then Return url
        Return host.TrimEnd("/"c) & New Uri(url).PathAndQuery
    End Function

    Public Function IsInternetConnected(ByRef proxyUser As String, ByRef proxyPass As String, ByRef proxyHost As String, ByRef isUseIESetting As Boolean, Optional ByVal isWithoutDlgProxy As Boolean = False) As Boolean

        Dim req As System.Net.HttpWebRequest = Nothing
        Dim res As System.Net.HttpWebResponse = Nothing

        Try
            Dim proxyHost2 As String = ""
            req = DirectCast(WebRequest.Create(ApplyHostSetting(URL_HOST)), HttpWebRequest)
            ' Only the ProxyServer string is taken here. The ProxyEnable flag returned by
            ' IsUseProxyFromIE is not consulted.
            If isUseIESetting = True Then
                IsUseProxyFromIE(proxyHost2)
                proxyHost = proxyHost2

                Dim proxy As New System.Net.WebProxy(proxyHost)
                proxy.Credentials = New System.Net.NetworkCredential(proxyUser, proxyPass)
                req.Proxy = proxy
            Else

                ' An empty host means a direct connection. Setting Proxy to Nothing bypasses the
                ' system default proxy, and the ByRef values are reset so the caller stores a
                ' direct-connection state.
                If proxyHost <> "" Then
                    Dim proxy As New System.Net.WebProxy(proxyHost)
                    proxy.Credentials = New System.Net.NetworkCredential(proxyUser, proxyPass)
                    req.Proxy = proxy
                Else
                    req.Proxy = Nothing
                    proxyUser = ""
                    proxyPass = ""
                    proxyHost = ""
                    isUseIESetting = False
                End If
            End If

            '要求メソッドにHEADを指定
            req.Method = "HEAD"

            '応答の取得
            res = DirectCast(req.GetResponse(), HttpWebResponse)

            ' Reaching this line means the server answered with a success status, because
            ' GetResponse throws WebException for error statuses.
            Return True

        Catch ex As System.Net.WebException

            If isWithoutDlgProxy Then
                Return False
            End If

            If res Is Nothing Then
                Return False
            End If

            Dim sc As System.Net.HttpStatusCode

            sc = DirectCast(req.GetResponse(), HttpWebResponse).StatusCode
            If sc <> Net.HttpStatusCode.ProxyAuthenticationRequired Then


                Dim dlgProxy As New dlgProxy()
                Select Case dlgProxy.ShowDialog
                    Case DialogResult.OK
                        ' The dialog reports the user's choices through the module fields, which
                        ' are handed back through the ByRef arguments.
                        proxyUser = _proxyUser
                        proxyPass = _proxyPass
                        proxyHost = _proxyHost
                        isUseIESetting = _isUseIESetting
                        Return True
                    Case DialogResult.Cancel
                        Return False
                End Select

            End If
            Return False

        Catch ex As Exception

            ' Any non-web exception is logged and reported as not connected.
            WriteLogForSupport(Reflection.MethodBase.GetCurrentMethod().Name & ":" & ex.Message)
            Return False

        Finally
            ' The response is closed on every path so the connection is released.
            If Not res Is Nothing Then
                res.Close()
            End If

        End Try

    End Function


    ''' <summary>
    ''' Reads the current user's Internet Settings key. It returns the ProxyEnable flag and sets
    ''' proxyHost to the raw ProxyServer string, which can be a single host:port or a per-protocol
    ''' list. Any failure, including a missing key, yields False.
    ''' </summary>
    Public Function IsUseProxyFromIE(Optional ByRef proxyHost As String = "") As Boolean

        Try
            Dim proxyEnable As Boolean = False

            Dim objReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", False)


            If objReg IsNot Nothing Then

                'レジストリ データを読み込む
                proxyEnable = CBool(objReg.GetValue("ProxyEnable", ""))
                proxyHost = CStr(objReg.GetValue("ProxyServer", ""))

            End If
            objReg.Close()

            Return proxyEnable
        Catch ex As Exception

            Return False


        End Try

    End Function

    ''' <summary>
    ''' Appends one timestamped UTF-8 line to Support_yyyyMMdd.log in _logDir, so each day gets its
    ''' own file. Errors are swallowed so logging never interrupts the caller.
    ''' </summary>
    Public Sub WriteLogForSupport(ByVal writeMessage As String)
        Try


            If _logDir.Trim = "" Then

                Return

            End If

            ' A trailing backslash is appended to _logDir itself, so the change persists for later
            ' calls. Path.Combine accepts either form.
            If System.IO.Directory.Exists(_logDir) = False Then
                If Not _logDir.EndsWith("\") Then
                    _logDir += "\"
                End If
                System.IO.Directory.CreateDirectory(_logDir)
            End If

            Dim dtNow As DateTime = Now
            ' Append mode keeps the day's earlier entries.
            Dim writer As New System.IO.StreamWriter(System.IO.Path.Combine(_logDir, "Support_" + dtNow.ToString("yyyyMMdd") + ".log"), True, Encoding.UTF8)

            writer.WriteLine(dtNow.ToString("yyyy/MM/dd HH:mm:ss") + " " + writeMessage)

            writer.Close()
        Catch ex As Exception
            'ensue program can continue run even if logging failed
        End Try

    End Sub

#End Region

End Module
