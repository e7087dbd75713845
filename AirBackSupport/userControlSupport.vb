Imports Microsoft.Win32
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Buttons

Imports System.Text
''' <summary>
''' Drives licence activation and support tasks for one product edition inside a WinForms user
''' control. Init builds a machine fingerprint, resolves the API base URL and creates the
''' clsActivation helper. It then reads the licence, connectivity, customer-info and trial state,
''' and lays out the controls through SetControlsAtNormal. Button clicks go through btnCommon_Click
''' to activation, customer registration, support-data upload, inquiry, maintenance registration and
''' the manual. Init writes the shared state (_Activation, _Lkey, _responseTable, _iniFile and the
''' proxy values) and the handlers later refresh it, so Init must run before any method that uses
''' _Activation. Results reach the host through the ReturnMenu, KickAgent, SetLKey and
''' KickUpdateProcess events.
''' </summary>
Public Class userControlSupport

#Region " *** パラメータ，定数 *** "

#Region " *** パラメータ *** "
    ''' <summary>
    ''' Base API addresses used by GetApiUrl. The second is the fallback when the INI has no
    ''' Download/url entry. The first replaces any result while ModeDebug is set. Both go through
    ''' ApplyHostSetting before use.
    ''' </summary>
    Private Const URL_BASE_D As String = "https://www.apihost.example/RX77APIDEV/"
    Private Const URL_BASE As String = "https://www.apihost.example/RX77API/"
    ''' <summary>
    ''' Inquiry pages opened by DispInquiryToRI. The Personal edition gets the second one and every
    ''' other edition gets the first. A Download/inquiry value in the INI overrides either, but only
    ''' once the connection check has passed.
    ''' </summary>
    Private Const INQUIRY_Other As String = "https://www.vendor.example/support/airback/support_form.php"
    Private Const INQUIRY_Personal As String = "http://www.product-site.example/contact.html"
    ''' <summary>
    ''' Fallback manual locations, one per edition, used by DispOnLineManual when the INI lacks
    ''' Download/manual. The file-name part of the chosen URL also names the offline copy looked up
    ''' in the manual folder beside the executable.
    ''' </summary>
    Private Const MANUAL_PC As String = "http://www.vendor.example/product/airback_pc/airback2_pc_manual.pdf"
    Private Const MANUAL_FS As String = "http://www.vendor.example/product/airback_fs/airback2_fs_manual.pdf"
    Private Const MANUAL_MSSQL As String = "http://www.vendor.example/product/airback_mssql/airback2_mssql_manual.pdf"
    Private Const MANUAL_PERSONAL As String = "http://www.vendor.example/product/airback_personal/airback2_personal_manual.pdf"

    ''' <summary>
    ''' Guide text for regular builds, appended after the edition name by InitDisp. It says that a
    ''' licence key must be entered and activated for product use, and that the software runs as a
    ''' 30-day free evaluation without activation.
    ''' </summary>
    Private Const MSG_GUIDE1 As String = " を製品版としてご利用になるには、" & vbCrLf & "ライセンスキーを入力してアクティベーションを行う必要があります。" & vbCrLf & _
                                         "アクティベーションを行わなくてもインストールしてから30日間は、" & vbCrLf & "無料評価版としてご利用いただけます。"
    ''' <summary>
    ''' Pieces joined by InitDisp for beta and RC builds in this order: edition name, build tag,
    ''' MSG_GUIDE21, build tag again, MSG_GUIDE22. The result says that licence activation is not
    ''' needed for such a build and gives its expiry.
    ''' </summary>
    Private Const MSG_GUIDE21 As String = " につきライセンス認証は不要です。" & vbCrLf & "また、"
    Private Const MSG_GUIDE22 As String = "の有効期限は2011年9月30日となります。"

    Public Enum enmDownloadModule
        YES = 0
        NO = 1
    End Enum
    ''' <summary>
    ''' Layout modes applied only by the actMode setter. AtStart collapses the control to a 10x10
    ''' grey bordered box. AtNormal shows all three panels at 450x433. AtSimple shows only the first
    ''' panel, with its lower row at zero height, at 450x140.
    ''' </summary>
    Public Enum enmMode
        AtStart = 0
        AtNormal = 1
        AtSimple = 2
    End Enum
    Public Enum enmOnlyCheckActivation
        YES = 0
        NO = 1
    End Enum
    Public Enum enmQtyLicence
        UNDER = 0
        OVER = 1
    End Enum
    ''' <summary>
    ''' Whether a licence key is activated. CheckOnlyActivation fills it through a ByRef argument.
    ''' SetControlsAtNormal swaps between the key-entry panel and the registered-info panel on it,
    ''' and btnMenu reports it through ReturnMenu.
    ''' </summary>
    Public Enum enmRegistedLicence
        NO = 0
        YES = 1
    End Enum
    ''' <summary>
    ''' Whether customer information is on record. Init counts a non-empty customer_type in the INI
    ''' as YES. SetControlsAtNormal sets YES only for the private or company customer types.
    ''' </summary>
    Public Enum enmRegistedUserInfo
        NO = 0
        YES = 1
    End Enum
    ''' <summary>
    ''' Trial state filled by GetOnlyTrialLimit. IsCanKickAgent allows an unlicensed agent start
    ''' only while it is BEFORE. A registered licence ignores it.
    ''' </summary>
    Public Enum enmTimeLimit
        BEFORE = 0
        AFTER = 1
    End Enum
    ''' <summary>
    ''' Build kind that picks the guide text in InitDisp. It is also handed to the clsActivation
    ''' constructor and to both out-of-limit dialogs, so set it through kindVersion before Init.
    ''' </summary>
    Public Enum enmVersion
        BETA = 0
        RC = 1
        REGULAR = 2
    End Enum

    ''' <summary>
    ''' Raised by the menu button. The argument is True only when the cached _eRegistedLicence is
    ''' YES.
    ''' </summary>
    Event ReturnMenu(ByVal isActivated As Boolean)
    ''' <summary>
    ''' Raised with True after online activation succeeds and after the local activation dialog
    ''' closes, whatever that dialog returned.
    ''' </summary>
    Event KickAgent(ByVal isNoRebootAgent As Boolean)
    ''' <summary>
    ''' Carries the _Lkey array as it stands after activation. The host receives the same array
    ''' reference the control keeps.
    ''' </summary>
    Event SetLKey(ByVal LKey() As String)
    ''' <summary>
    ''' Relayed unchanged from the helper's own KickUpdateProcess event by
    ''' _Activation_KickUpdateProcess.
    ''' </summary>
    Event KickUpdateProcess(ByVal fileMsi As String)

    ''' <summary>
    ''' Dialogs are held WithEvents so their events (SendHashTable, SendContentAndKind,
    ''' SendTermDays) are handled in this class. Each one is created anew just before it is shown.
    ''' </summary>
    Private WithEvents _frmUserEntry As frmUserEntry
    Private WithEvents _dlgLocalEntryReg As dlgLocalEntryReg
    Private WithEvents _dlgPermitSendFile As dlgPermitSendFile
    Private WithEvents _dlgTerm As dlgTerm
    ''' <summary>
    ''' Created once in Init. DispOutofLimit, IsCanKickAgent, EntryMente, DoAttestation,
    ''' SendCompressData, MakeCompressData and the licensed branch of SetControlsAtNormal call it
    ''' without a Nothing check, so they depend on Init having completed that step.
    ''' </summary>
    Public WithEvents _Activation As clsActivation

    ''' <summary>
    ''' Edition this control serves. Set it through ModeAirBack before Init, because InitDisp, the
    ''' clsActivation constructor, and the URL and dialog choices all read it.
    ''' </summary>
    Private _eAirBack As clsActivation.enmAirBack = clsActivation.enmAirBack.ForPC
    ''' <summary>
    ''' Starts at AtStart. Only the actMode setter applies a layout; InitDisp merely reads the value
    ''' to decide whether the control is visible.
    ''' </summary>
    Private _actMode As enmMode = enmMode.AtStart
    Private _showVersion As Boolean = True
    Private _withMenuButton As Boolean = True
    Private _version As String = ""
    Private _versionMSSQL As String = ""
    Private _versionOp As String = ""
    Private _iniFile As String = ""
    Private _apiUrl As String = ""
    Private _fingerPrint As String = ""
    ''' <summary>
    ''' Cached states that default to unlicensed, trial expired, quantity OVER and no user info.
    ''' Init reports its own results through ByRef parameters. WriteUserInformation, DispOutofLimit,
    ''' IsCanKickAgent and DoAttestation refresh these fields from the helper.
    ''' </summary>
    Private _eRegistedLicence As enmRegistedLicence = enmRegistedLicence.NO
    Private _eTimeLimit As enmTimeLimit = enmTimeLimit.AFTER
    Private _eQtyLicence As enmQtyLicence = enmQtyLicence.OVER
    Private _eRegistedUserInfo As enmRegistedUserInfo = enmRegistedUserInfo.NO
    ''' <summary>
    ''' Latest customer record, from the server in Init or WriteUserInformation, or from
    ''' frmUserEntry through SendHashTable. SetControlsAtNormal reads keys such as customer_type,
    ''' last_name, first_name and company_name from it, and uploads send it along.
    ''' </summary>
    Private _responseTable As Hashtable = Nothing
    ''' <summary>
    ''' Licence key as four strings, indexes 0 to 3. EntryMente, SendCompressData and
    ''' MakeCompressData rebuild it with GetLicensekey when it is Nothing, then concatenate or
    ''' dash-join the four parts.
    ''' </summary>
    Private _Lkey() As String = Nothing
    Private _baseColor As Color = Color.LightBlue
    Private _modeDebug As Boolean = False
    Private _kindVersion As enmVersion = enmVersion.REGULAR

    ''' <summary>
    ''' Passed as the first argument to frmSupport in DispOutofLimit.
    ''' </summary>
    Private _isDebug As Boolean = False

    Dim _frmSupport As frmSupport
    Dim _frmOutofLimitNormal As dlgOutofLimitNormal
    Dim _frmOutofLimitPersonal As dlgOutofLimitPersonal
    Dim _frmDisplayInfomation As frmDisplayInfomation
    ''' <summary>
    ''' Log date range chosen in dlgTerm. It arrives through the SendTermDays handler and is handed
    ''' to CopySupportFiles in MakeCompressData.
    ''' </summary>
    Private _dtFrom, _dtTo As DateTime
    ''' <summary>
    ''' Raw support-limit text as given to SetLimitSupport. It is empty when that value was not a
    ''' date, and it is passed on to frmSupport.
    ''' </summary>
    Private _supportLimit As String
#End Region

#Region " *** DLL定義 *** "
    ''' <summary>
    ''' Native routine that writes a transformed copy of the ANSI input string into a byte buffer
    ''' starting at the referenced first element. GetApiUrl sizes that buffer to the input length.
    ''' </summary>
    Private Declare Sub EzCrypt Lib "AirBackCommons.dll" _
        (<MarshalAs(UnmanagedType.LPStr)> ByVal input As String, ByRef output As Byte)

    ''' <summary>
    ''' Fills a byte buffer from its first element with the machine fingerprint as ASCII.
    ''' MakeFingerPrint supplies 33 bytes and strips trailing NULs.
    ''' </summary>
    <DllImport("AirBackCommons.dll")> _
    Private Shared Function GetFingerPrint(ByRef key As Byte) As Boolean
    End Function
    ''' <summary>
    ''' Returns the stored install date as three integers. GetInstallDate joins them with slashes.
    ''' </summary>
    <DllImport("AirBackCommons.dll")> _
    Private Shared Function GetInstallDateFromRegistry(ByRef year As Integer, ByRef month As Integer, ByRef day As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Copies the stored activation key into the buffer, bounded by the given length. EntryMente
    ''' passes a 14-byte buffer and trims trailing NULs.
    ''' </summary>
    <DllImport("AirBackCommons.dll")> _
    Private Shared Function GetActivationKeyFromRegistry(ByRef buf As Byte, ByVal length As Int64) As Boolean
    End Function
#End Region
#End Region

#Region " *** プロパティ *** "

    ''' <summary>
    ''' When True, GetApiUrl switches to the debug base URL and the registration pages switch to the
    ''' development site. It must be set before Init to affect the API URL.
    ''' </summary>
    Public Property ModeDebug() As Boolean
        Get
            ModeDebug = _modeDebug
        End Get
        Set(ByVal value As Boolean)
            _modeDebug = value
        End Set
    End Property

    ''' <summary>
    ''' Collector whose CopySupportFiles gathers the files for a support zip. If none is set,
    ''' MakeCompressData returns False after the save and term dialogs, and MakeSupportData then
    ''' reports failure with the chosen path.
    ''' </summary>
    Public WriteOnly Property SetSupportFileCollector() As InterfaceSupportFileCollector
        Set(ByVal value As InterfaceSupportFileCollector)
            _SupportFileCollector = value
        End Set
    End Property

    ''' <summary>
    ''' Any text is accepted. A value that IsDate accepts is displayed in yyyy/MM/dd form (a
    ''' one-digit month or day gains a leading zero) but stored as given. Anything else clears both
    ''' the text box and the stored value.
    ''' </summary>
    Public WriteOnly Property SetLimitSupport() As String
        Set(ByVal value As String)
            If IsDate(value) Then
                txtLimitSupport.Text = CDate(value).ToString("yyyy/MM/dd")
                _supportLimit = value
            Else
                txtLimitSupport.Text = ""
                _supportLimit = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' These proxy values feed every IsInternetConnected call here and the helper's network calls.
    ''' Init and SetProxy also overwrite them.
    ''' </summary>
    Public Property proxyUser() As String
        Get
            Return _proxyUser
        End Get
        Set(ByVal value As String)
            _proxyUser = value
        End Set
    End Property
    Public Property proxyPass() As String
        Get
            Return _proxyPass
        End Get
        Set(ByVal value As String)
            _proxyPass = value
        End Set
    End Property
    Public Property logDirectory() As String
        Get
            Return _logDir
        End Get
        Set(ByVal value As String)
            _logDir = value
        End Set
    End Property
    ''' <summary>
    ''' Shows and enables the menu button together. The actMode setter reapplies this value after
    ''' every layout change, because the all-buttons helpers also switch the menu button.
    ''' </summary>
    Public Property withMenuButton() As Boolean
        Get
            Return _withMenuButton
        End Get
        Set(ByVal value As Boolean)
            _withMenuButton = value
            btnMenu.Visible = _withMenuButton
            btnMenu.Enabled = _withMenuButton
        End Set
    End Property
    ''' <summary>
    ''' The colour is stored for the AtNormal and AtSimple layouts and applied at once. Switching to
    ''' AtStart paints dark grey instead, until another mode restores this colour.
    ''' </summary>
    Public Property BaseColor() As Color
        Get
            Return _baseColor
        End Get
        Set(ByVal value As Color)
            _baseColor = value
            Me.BackColor = value
        End Set
    End Property
    Public ReadOnly Property TimeLimit() As enmTimeLimit
        Get
            TimeLimit = _eTimeLimit
        End Get
    End Property
    Public ReadOnly Property QtyLicence() As enmQtyLicence
        Get
            QtyLicence = _eQtyLicence
        End Get
    End Property
    Public ReadOnly Property RegistedUserInfo() As enmRegistedUserInfo
        Get
            RegistedUserInfo = _eRegistedUserInfo
        End Get
    End Property
    Public Property ModeAirBack() As clsActivation.enmAirBack
        Get
            Return _eAirBack
        End Get
        Set(ByVal value As clsActivation.enmAirBack)
            _eAirBack = value
        End Set
    End Property
    ''' <summary>
    ''' Full version text. SetControlsAtNormal shows only its first three dot-separated parts. It is
    ''' also passed to the helper, to ApplyActivateion and to frmSupport, and it ends the inquiry
    ''' kind string.
    ''' </summary>
    Public Property VersionMain() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property

    Public Property VersionMSSQL() As String
        Get
            Return _versionMSSQL
        End Get
        Set(ByVal value As String)
            _versionMSSQL = value
        End Set
    End Property

    Public Property VersionOption() As String
        Get
            Return _versionOp
        End Get
        Set(ByVal value As String)
            _versionOp = value
        End Set
    End Property

    ''' <summary>
    ''' Toggles the version caption and value labels together. Init, InitDisp and
    ''' SetControlsAtNormal apply the stored value again, so a setting made before Init survives
    ''' layout.
    ''' </summary>
    Public Property ShowVersion() As Boolean
        Get
            Return _showVersion
        End Get
        Set(ByVal value As Boolean)
            _showVersion = value
            lblVerItem.Visible = value
            lblVersion.Visible = value
        End Set
    End Property
    Public Property kindVersion() As enmVersion
        Get
            Return _kindVersion
        End Get
        Set(ByVal value As enmVersion)
            _kindVersion = value
        End Set
    End Property
    ''' <summary>
    ''' Setting a mode rebuilds the whole layout. Buttons, panels, colour, border and size are all
    ''' set in one place, and any exception during layout is caught and ignored.
    ''' </summary>
    Public Property actMode() As enmMode
        Get
            actMode = _actMode
        End Get
        Set(ByVal value As enmMode)
            _actMode = value
            Try
                Select Case _actMode
                    ' AtStart hides all three panels and all buttons, then shrinks the control to
                    ' a 10x10 dark-grey bordered box. MinimumSize is lowered first so the 10x10
                    ' size is accepted.
                    Case enmMode.AtStart
                        DisabledAllButtons()
                        TableLayoutPanel1.Enabled = False
                        TableLayoutPanel1.Visible = False
                        TableLayoutPanel2.Enabled = False
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel3.Enabled = False
                        TableLayoutPanel3.Visible = False
                        Me.BackColor = Color.DarkGray
                        Me.BorderStyle = BorderStyle.FixedSingle
                        Me.MinimumSize = New Size(10, 10)
                        Me.Size = New Size(10, 10)

                    Case enmMode.AtNormal
                        EnabledAllButtons()
                        TableLayoutPanel1.Enabled = True
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Enabled = True
                        TableLayoutPanel2.Visible = True
                        TableLayoutPanel3.Enabled = True
                        TableLayoutPanel3.Visible = True
                        ' Rows split 35 and 65 percent. AtSimple uses 35 and 0 so the lower row
                        ' takes no height within the 140-pixel layout.
                        TableLayoutPanel1.RowStyles.Item(0) = New RowStyle(SizeType.Percent, 35)
                        TableLayoutPanel1.RowStyles.Item(1) = New RowStyle(SizeType.Percent, 65)
                        Me.BackColor = _baseColor
                        Me.BorderStyle = BorderStyle.None
                        Me.MinimumSize = New Size(450, 433)
                        Me.Size = New Size(450, 433)

                    Case enmMode.AtSimple
                        DisabledAllButtons()
                        TableLayoutPanel1.Enabled = True
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Enabled = False
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel3.Enabled = False
                        TableLayoutPanel3.Visible = False
                        TableLayoutPanel1.RowStyles.Item(0) = New RowStyle(SizeType.Percent, 35)
                        TableLayoutPanel1.RowStyles.Item(1) = New RowStyle(SizeType.Percent, 0)
                        Me.BackColor = _baseColor
                        Me.BorderStyle = BorderStyle.None
                        Me.MinimumSize = New Size(450, 140)
                        Me.Size = New Size(450, 140)

                End Select
                ' The menu button is set back to the withMenuButton value, because
                ' DisabledAllButtons and EnabledAllButtons just overwrote its state.
                btnMenu.Visible = _withMenuButton
                btnMenu.Enabled = _withMenuButton
                ' DoEvents lets the resize and repaint take place before the setter returns to the
                ' caller.
                Application.DoEvents()
            Catch ex As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Returns the cached array itself, so a caller that changes an element also changes the key
    ''' this control later concatenates.
    ''' </summary>
    Public ReadOnly Property Lkey() As String()
        Get
            Lkey = _Lkey
        End Get
    End Property

#End Region

#Region " *** Initialize *** "

    ''' <summary>
    ''' pnlChg2 is moved onto pnlChg1's position so the two panels swap in one spot. Both start
    ''' disabled until SetControlsAtNormal enables the one that matches the licence state.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        pnlChg2.Top = pnlChg1.Top
        pnlChg2.Left = pnlChg1.Left

        pnlChg1.Visible = True
        pnlChg2.Visible = False
        pnlChg1.Enabled = False
        pnlChg2.Enabled = False

    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: fingerprint, guide text, API URL, helper, licence check,
    ''' connectivity, user info, trial state, then layout. A failure in the guide text, URL, helper
    ''' or licence check returns early, which skips the layout step and leaves the later ByRef
    ''' outputs as the caller passed them. Exceptions are logged and shown.
    ''' </summary>
    Public Sub Init(ByVal isDebug As Boolean, ByVal iniFile As String, ByVal isReqGetLicenseStatus As Boolean, ByVal isReqGetUserInfo As Boolean, ByVal isReqDownLoadModule As Boolean, ByVal isReqGetTrialLimit As Boolean, _
        ByRef eRegistedLicence As enmRegistedLicence, ByRef eTimeLimit As enmTimeLimit, ByRef eQtyLicence As enmQtyLicence, ByRef eRegistedUserinfo As enmRegistedUserInfo, _
        Optional ByRef proxyUser As String = "", Optional ByRef proxyPass As String = "", Optional ByRef proxyHost As String = "", Optional ByRef isUseIESetting As Boolean = False, _
        Optional ByRef isConnected As Boolean = False, Optional ByRef isNewestVersionForMSSQL As Boolean = False)

        Dim responseTable As Hashtable
        Dim customer_type As String
        Dim isValid As Boolean
        Dim Lkey() As String
        Dim supportLimit As String

        Try

            btnActivation.ForeColor = Color.White

            _iniFile = iniFile

            ' The fingerprint comes first because the clsActivation constructor receives
            ' _fingerPrint. A failure here does not stop Init, and an empty fingerprint is passed
            ' on.
            MakeFingerPrint()

            If Not InitDisp() Then
                Return
            End If

            ' GetApiUrl has already shown a message when it returns empty, so Init just stops.
            _apiUrl = GetApiUrl(iniFile)
            If _apiUrl = "" Then
                Return
            End If

            _Activation = New clsActivation(isDebug, _eAirBack, _kindVersion, _apiUrl, _fingerPrint, _version, _versionMSSQL, _versionOp)
            If _Activation Is Nothing Then
                MessageBox.Show(Me, "アクティベーションクラス生成失敗", "Init", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Fresh outputs for CheckOnlyActivation. responseTable starts as an empty table, so
            ' later lookups on it give Nothing rather than throw.
            isValid = False
            Lkey = Nothing
            supportLimit = ""
            responseTable = New Hashtable

            ' Fills the caller's eRegistedLicence, the validity flag, the key parts and the
            ' support limit. A False return ends Init before any layout is set.
            If Not _Activation.CheckOnlyActivation(_eAirBack, eRegistedLicence, isValid, Lkey, supportLimit) Then
                Return
            End If

            ' The key is cached so that SetControlsAtNormal, the support upload and maintenance
            ' registration can reuse it without another lookup.
            _Lkey = Lkey

            ' The connectivity result goes back to the caller through isConnected. The proxy
            ' values are then cached for every later network call made by the handlers.
            isConnected = IsInternetConnected(proxyUser, proxyPass, proxyHost, isUseIESetting, False)
            _proxyUser = proxyUser
            _proxyPass = proxyPass
            _proxyHost = proxyHost
            _isUseIESetting = isUseIESetting

            ' A non-empty customer_type in the INI counts as registered user info, and it also
            ' skips the server lookup below.
            customer_type = ReadStringFromIni(_iniFile, "UserInfomation", "customer_type", "")
            If Not customer_type = "" Then
                eRegistedUserinfo = enmRegistedUserInfo.YES
            End If

            ' The server is queried only when the caller asks for it and the INI has no record.
            ' CStr of a missing Hashtable key yields an empty string, so a table without
            ' customer_type skips the INI write. The write also needs the INI file to exist
            ' already.
            If isReqGetUserInfo AndAlso customer_type = "" Then
                _Activation.GetOnlyUserInformation(isValid, Lkey, responseTable, eRegistedUserinfo, proxyUser, proxyPass, proxyHost, isUseIESetting, isConnected)
                _eRegistedUserInfo = eRegistedUserinfo
                _responseTable = responseTable
                If isValid Then
                    If Not CStr(responseTable("customer_type")) = "" Then
                        If File.Exists(iniFile) Then
                            WriteUserInfoToIni(iniFile, responseTable)
                        End If
                    End If
                End If
            End If

            ' Trial state is read only on request; otherwise eTimeLimit keeps the value the caller
            ' passed in.
            If isReqGetTrialLimit Then
                _Activation.GetOnlyTrialLimit(isValid, eTimeLimit)
            End If

            lblVerItem.Visible = _showVersion
            lblVersion.Visible = _showVersion

            ' When the INI already held customer info, the local table is still empty at this
            ' point, so SetControlsAtNormal takes the user name from the INI instead.
            SetControlsAtNormal(eRegistedLicence, eTimeLimit, eRegistedUserinfo, responseTable, Lkey)

            ' A licensed but unregistered install disables the support-data and maintenance
            ' buttons and offers registration at once. A successful EntryUserInfo sets the
            ' caller's flag to YES.
            If eRegistedLicence = enmRegistedLicence.YES And eRegistedUserinfo = enmRegistedUserInfo.NO Then
                btnSupport2.Enabled = False
                btnEntryMente.Enabled = False

                If MessageBox.Show(Me, "お客様情報が未登録です。" & vbCrLf & "登録を行うとアール・アイのサポートをご利用いただけます。" & vbCrLf & "今すぐ登録しますか？", _
                                            "お客様情報登録のお知らせ", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    If EntryUserInfo() Then
                        eRegistedUserinfo = enmRegistedUserInfo.YES
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Copies every known customer field into the UserInfomation section of the INI. Empty or
    ''' missing values are skipped, so existing entries are never blanked. It returns True once all
    ''' fields are processed. On an exception it shows a message and returns False, and the fields
    ''' written before the failure stay in place.
    ''' </summary>
    Private Function WriteUserInfoToIni(ByVal iniFile As String, ByVal responseTable As Hashtable) As Boolean

        Try

            If Not CStr(responseTable("company_name")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_name", responseTable("company_name"))
            End If
            If Not CStr(responseTable("company_nameread")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_nameread", responseTable("company_nameread"))
            End If
            If Not CStr(responseTable("company_branch")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_branch", responseTable("company_branch"))
            End If
            If Not CStr(responseTable("company_division")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_division", responseTable("company_division"))
            End If
            If Not CStr(responseTable("company_charge_last_name")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_charge_last_name", responseTable("company_charge_last_name"))
            End If
            If Not CStr(responseTable("company_charge_first_name")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_charge_first_name", responseTable("company_charge_first_name"))
            End If
            If Not CStr(responseTable("company_charge_last_nameread")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_charge_last_nameread", responseTable("company_charge_last_nameread"))
            End If
            If Not CStr(responseTable("company_charge_first_nameread")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_charge_first_nameread", responseTable("company_charge_first_nameread"))
            End If
            If Not CStr(responseTable("company_category")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_category", responseTable("company_category"))
            End If
            If Not CStr(responseTable("company_employees")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_employees", responseTable("company_employees"))
            End If
            If Not CStr(responseTable("company_tel")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "company_tel", responseTable("company_tel"))
            End If
            If Not CStr(responseTable("last_name")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "last_name", responseTable("last_name"))
            End If
            If Not CStr(responseTable("first_name")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "first_name", responseTable("first_name"))
            End If
            If Not CStr(responseTable("last_nameread")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "last_nameread", responseTable("last_nameread"))
            End If
            If Not CStr(responseTable("first_nameread")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "first_nameread", responseTable("first_nameread"))
            End If
            If Not CStr(responseTable("birthday")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "birthday", responseTable("birthday"))
            End If
            If Not CStr(responseTable("sex")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "sex", responseTable("sex"))
            End If
            If Not CStr(responseTable("job")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "job", responseTable("job"))
            End If
            If Not CStr(responseTable("pcskill")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "pcskill", responseTable("pcskill"))
            End If
            If Not CStr(responseTable("email")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "email", responseTable("email"))
            End If
            ' customer_type is the key that Init and WriteUserInformation test later to decide
            ' whether a record already exists.
            If Not CStr(responseTable("customer_type")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "customer_type", responseTable("customer_type"))
            End If
            If Not CStr(responseTable("zip")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "zip", responseTable("zip"))
            End If
            If Not CStr(responseTable("pref")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "pref", responseTable("pref"))
            End If
            If Not CStr(responseTable("city")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "city", responseTable("city"))
            End If
            If Not CStr(responseTable("street")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "street", responseTable("street"))
            End If
            If Not CStr(responseTable("building")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "building", responseTable("building"))
            End If
            If Not CStr(responseTable("question_product")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "question_product", responseTable("question_product"))
            End If
            If Not CStr(responseTable("question_product_detail")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "question_product_detail", responseTable("question_product_detail"))
            End If
            If Not CStr(responseTable("question_send_information")) = "" Then
                WriteToIni(iniFile, "UserInfomation", "question_send_information", responseTable("question_send_information"))
            End If

            WriteUserInfoToIni = True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                        "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteUserInfoToIni = False
        End Try

    End Function
    ''' <summary>
    ''' Priority order: the INI Download/url value passed through EzCrypt, otherwise the release
    ''' base URL, with debug mode overriding both. The result is stored in _apiUrl as well as
    ''' returned, and any exception returns an empty string.
    ''' </summary>
    Private Function GetApiUrl(ByVal iniFile As String) As String

        Dim tmpUrl As String
        Dim buf() As Byte

        Try
            tmpUrl = ReadStringFromIni(iniFile, "Download", "url", "")
            If Not tmpUrl = "" Then
                ' One byte per input character; for example, a 40-character INI value gives a
                ' 40-byte zeroed buffer. EzCrypt writes from the first element, and trailing zero
                ' bytes are trimmed off the ASCII result.
                ReDim buf(tmpUrl.Length - 1)

                EzCrypt(tmpUrl, buf(0))
                _apiUrl = Encoding.ASCII.GetString(buf).TrimEnd(Chr(0))
            Else
                _apiUrl = ApplyHostSetting(URL_BASE)
            End If

            ' Applied after the INI branch, so debug mode ignores any INI URL.
            If _modeDebug Then _apiUrl = ApplyHostSetting(URL_BASE_D)

            ' Shows a message only. The empty value is still returned, and Init stops on it.
            If _apiUrl = "" Then
                MessageBox.Show(Me, _
                                "ABA API用URLが定義されていない。", "Init", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            GetApiUrl = _apiUrl

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                        "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetApiUrl = ""
        End Try

    End Function

    ''' <summary>
    ''' Builds the guide message from the edition name and build kind, and hides the whole control
    ''' in AtStart mode. An edition outside the four cases leaves the name empty, so the message
    ''' starts with the guide text. Returns False only when an exception occurs.
    ''' </summary>
    Private Function InitDisp() As Boolean

        Dim ver As String
        Try
            ver = ""
            Select Case _eAirBack

                Case clsActivation.enmAirBack.ForPC
                    ver = "Air Back 2 for PC"

                Case clsActivation.enmAirBack.ForFS
                    ver = "Air Back for File Server"

                Case clsActivation.enmAirBack.ForSQL
                    ver = "Air Back for MSSQL"

                Case clsActivation.enmAirBack.Personal
                    ver = "Air Back Personal"

            End Select

            ' Example: a beta PC build reads edition name, beta tag, MSG_GUIDE21, beta tag,
            ' MSG_GUIDE22, while a regular build is the edition name directly followed by
            ' MSG_GUIDE1.
            Select Case _kindVersion
                Case enmVersion.BETA
                    lblVariableMsg.Text = ver & " β版" & MSG_GUIDE21 & "β版" & MSG_GUIDE22
                Case enmVersion.RC
                    lblVariableMsg.Text = ver & " RC版" & MSG_GUIDE21 & "RC版" & MSG_GUIDE22
                Case enmVersion.REGULAR
                    lblVariableMsg.Text = ver & MSG_GUIDE1

            End Select

            lblVerItem.Visible = _showVersion
            lblVersion.Visible = _showVersion

            ' Visibility follows the current actMode, so the host should set actMode before
            ' calling Init.
            Select Case _actMode
                Case enmMode.AtStart
                    Me.Visible = False
                Case Else
                    Me.Visible = True

            End Select
            InitDisp = True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            InitDisp = False
        End Try


    End Function

    ''' <summary>
    ''' Hides and disables all six buttons, the menu button included. The actMode setter restores
    ''' the menu button afterwards from withMenuButton.
    ''' </summary>
    Private Sub DisabledAllButtons()

        btnSupport1.Visible = False
        btnSupport1.Enabled = False
        btnSupport2.Visible = False
        btnSupport2.Enabled = False
        btnSupport3.Visible = False
        btnSupport3.Enabled = False
        btnSupport4.Visible = False
        btnSupport4.Enabled = False
        btnEntryMente.Visible = False
        btnEntryMente.Enabled = False
        btnMenu.Visible = False
        btnMenu.Enabled = False

    End Sub

    Private Sub EnabledAllButtons()

        btnSupport1.Visible = True
        btnSupport1.Enabled = True
        btnSupport2.Visible = True
        btnSupport2.Enabled = True
        btnSupport3.Visible = True
        btnSupport3.Enabled = True
        btnSupport4.Visible = True
        btnSupport4.Enabled = True
        btnEntryMente.Visible = True
        btnEntryMente.Enabled = True
        btnMenu.Visible = True
        btnMenu.Enabled = True

    End Sub


#End Region

#Region "*** Setter ***"
    ''' <summary>
    ''' Delegates to the helper with fixed arguments: a count of 30 and a registry path string built
    ''' from the executable path. Returns False when Init has not created the helper. After an
    ''' exception it shows a message and returns the function's default False.
    ''' </summary>
    Public Function SetFirstWizardInfoToRegistry() As Boolean

        Try
            If Not _Activation Is Nothing Then
                SetFirstWizardInfoToRegistry = _Activation.SetFirstWizardInfoToRegistry(30, "SOFTWARE\Classes\AirBack.Document\DefaultIcon default \""""" & Application.ExecutablePath & ",0""\""")
            Else
                SetFirstWizardInfoToRegistry = False
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Passes the parameter straight to the helper. Before Init, or after an exception (which is
    ''' shown), the result is False.
    ''' </summary>
    Public Function SetHKLMValueToRegistry(ByVal para As String) As Boolean
        Try
            If Not _Activation Is Nothing Then
                SetHKLMValueToRegistry = _Activation.SetHKLMValueToRegistry(para)
            Else
                SetHKLMValueToRegistry = False
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Only the file-server edition restarts a service; every other edition returns False without
    ''' calling the helper. Errors are logged but not shown.
    ''' </summary>
    Public Function ReStartService() As Boolean
        Try
            If _eAirBack <> clsActivation.enmAirBack.ForFS Then
                Return False
            End If
            If Not _Activation Is Nothing Then
                ReStartService = _Activation.ReStartService()
            Else
                ReStartService = False
            End If
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            ReStartService = False
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the cached licence state and key, then fills the INI with server user info only
    ''' when the INI has none yet. Returns True when customer_type is already present or after the
    ''' write is attempted. Returns False when the INI file is missing, the licence check fails, or
    ''' the server gives no valid record with a customer_type.
    ''' </summary>
    Public Function WriteUserInformation() As Boolean
        Try
            Dim responseTable As Hashtable
            Dim isValid As Boolean
            Dim Lkey() As String
            Dim supportLimit As String
            Dim isConnected As Boolean
            Dim customer_type As String

            ' An existing INI is required; this method never creates one.
            If Not File.Exists(_iniFile) Then
                Return False
            End If

            isValid = False
            Lkey = Nothing
            supportLimit = ""
            responseTable = New Hashtable

            If Not _Activation.CheckOnlyActivation(_eAirBack, _eRegistedLicence, isValid, Lkey, supportLimit) Then
                Return False
            End If

            _Lkey = Lkey

            isConnected = IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False)

            customer_type = ReadStringFromIni(_iniFile, "UserInfomation", "customer_type", "")
            If Not customer_type = "" Then
                Return True
            End If

            ' Besides filling the table, the call updates _eRegistedUserInfo through its ByRef
            ' argument.
            _Activation.GetOnlyUserInformation(isValid, Lkey, responseTable, _eRegistedUserInfo, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting, isConnected)
            If isValid AndAlso Not CStr(responseTable("customer_type")) = "" Then
                WriteUserInfoToIni(_iniFile, responseTable)
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteUserInformation = False
        End Try
    End Function
    ''' <summary>
    ''' Opens a modeless information window for the current edition. The field keeps only the most
    ''' recent window and is replaced on each call.
    ''' </summary>
    Public Sub DisplayInformation()
        Try
            _frmDisplayInfomation = New frmDisplayInfomation(_eAirBack)
            _frmDisplayInfomation.Show()

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an HTML fragment built from the latest notice the helper fetches: delivery time,
    ''' sender and title, each after a &lt;/br&gt;, then the content after a blockquote tag. The
    ''' ByRef outputs are reset first, so a failed call leaves them False and empty. Returns empty
    ''' when the helper fails, when all four fields are empty, or on an exception.
    ''' </summary>
    Public Function MakeInformationFile(ByRef isRegisteredUserInfo As Boolean, ByRef supportLimit As String) As String
        Try
            Dim registDateTime As String = ""
            Dim cusName As String = ""
            Dim title As String = ""
            Dim content As String = ""
            Dim sup_code As String = ""
            Dim html As String = ""
            Dim Lkey As String = ""

            isRegisteredUserInfo = False
            supportLimit = ""

            ' Key parts are joined without separators; four 4-character parts, for example, give
            ' one 16-character key. With no cached key, an empty string is sent.
            If Not _Lkey Is Nothing Then
                Lkey = _Lkey(0) + _Lkey(1) + _Lkey(2) + _Lkey(3)
            End If

            If _Activation.MakeInformationFile(Lkey, _responseTable, supportLimit, isRegisteredUserInfo, _
                                               registDateTime, cusName, title, content, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting, sup_code) Then

                ' The fields are combined with Or, so a single non-empty field is enough to build
                ' the fragment, with the other lines left blank.
                If Not registDateTime = "" Or Not cusName = "" Or Not title = "" Or Not content = "" Then
                    html = "配信日時：" & registDateTime & _
                    "</br>配信者：" & cusName & _
                    "</br>タイトル：" & title & _
                     "</br><blockquote>" & content
                End If
            End If

            Return html

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MakeInformationFile = ""
        End Try
    End Function

    ''' <summary>
    ''' Stores the caller's proxy values in the shared proxy variables, then shows dlgProxy. Only
    ''' when the dialog returns OK are those variables copied back to the caller. Any exception
    ''' returns False after a message.
    ''' </summary>
    Public Function SetProxy(ByVal frmOwner As Form, ByRef proxyUser As String, ByRef proxyPass As String, ByRef proxyHost As String, ByRef isUseIESetting As Boolean) As Boolean
        Try
            _proxyUser = proxyUser
            _proxyPass = proxyPass
            _proxyHost = proxyHost
            _isUseIESetting = isUseIESetting

            Dim dlg As New dlgProxy
            If dlg.ShowDialog(frmOwner) = Windows.Forms.DialogResult.OK Then

                proxyUser = _proxyUser
                proxyPass = _proxyPass
                proxyHost = _proxyHost
                isUseIESetting = _isUseIESetting

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region "*** 通常処理時のコントロールセット ***"

    ''' <summary>
    ''' Lays out the licence panel and buttons from the licence state. NO shows the key-entry panel
    ''' with only the inquiry, manual and menu buttons enabled. YES shows the registered panel,
    ''' fetches the support ID and fills the user name. btnSupport2 is enabled, and the ByRef
    ''' user-info flag set to YES, only for the private or company customer types.
    ''' </summary>
    Private Sub SetControlsAtNormal(ByVal eRegistedLicence As enmRegistedLicence, ByVal eTimeLimit As enmTimeLimit, ByRef eRegistedUserInfo As enmRegistedUserInfo, ByVal responseTable As Hashtable, ByVal Lkey() As String)

        Dim arr() As String
        Dim cusName As String
        Dim tmpCusType As String
        Dim customer_type As String

        Try

            lblVerItem.Visible = _showVersion
            lblVersion.Visible = _showVersion

            arr = Split(_version, ".")
            If arr.Length >= 3 Then
                lblVersion.Text = arr(0) & "." & arr(1) & "." & arr(2)
            End If

            ' When Lkey is given it must hold at least four elements. Both rows of text boxes
            ' receive the same four parts, and these assignments also fire the auto-advance
            ' handler.
            If Not Lkey Is Nothing Then
                txtKey11.Text = Lkey(0)
                txtKey12.Text = Lkey(1)
                txtKey13.Text = Lkey(2)
                txtKey14.Text = Lkey(3)

                txtKey21.Text = Lkey(0)
                txtKey22.Text = Lkey(1)
                txtKey23.Text = Lkey(2)
                txtKey24.Text = Lkey(3)
            End If

            Select Case eRegistedLicence
                Case enmRegistedLicence.NO
                    btnSupport1.Enabled = False
                    btnSupport2.Enabled = False
                    btnSupport3.Enabled = True
                    btnSupport4.Enabled = True
                    btnEntryMente.Enabled = False
                    btnMenu.Enabled = True
                    grpBoxLicence.Text = "ライセンスキー入力"
                    pnlChg2.Enabled = False
                    pnlChg2.Visible = False
                    pnlChg1.Enabled = True
                    pnlChg1.Visible = True

                Case enmRegistedLicence.YES
                    btnSupport1.Enabled = True
                    btnSupport2.Enabled = False
                    btnSupport3.Enabled = True
                    btnSupport4.Enabled = True
                    btnEntryMente.Enabled = True
                    btnMenu.Enabled = True
                    grpBoxLicence.Text = "登録情報"
                    pnlChg2.Enabled = True
                    pnlChg2.Visible = True
                    pnlChg1.Enabled = False
                    pnlChg1.Visible = False

                    cusName = ""
                    ' The first row is copied again, which keeps the second row in step with typed
                    ' text when Lkey was Nothing.
                    txtKey21.Text = txtKey11.Text
                    txtKey22.Text = txtKey12.Text
                    txtKey23.Text = txtKey13.Text
                    txtKey24.Text = txtKey14.Text

                    ' The user name is filled only when GetSupportID succeeds with the four box
                    ' values; the ID text it returns goes into lblIDNo.
                    If _Activation.GetSupportID(txtKey11.Text, txtKey12.Text, txtKey13.Text, txtKey14.Text, cusName) Then
                        lblIDNo.Text = cusName
                        ' Server data in responseTable takes precedence over the INI. The server
                        ' value is lowercased before comparison, while the INI value must match
                        ' private or company exactly.
                        If Not responseTable Is Nothing AndAlso Not responseTable("customer_type") Is Nothing Then
                            tmpCusType = responseTable("customer_type").ToString.ToLower

                            If tmpCusType = "private" Then
                                lblUserName.Text = responseTable("last_name").ToString & " " & responseTable("first_name").ToString
                                btnSupport2.Enabled = True
                                eRegistedUserInfo = enmRegistedUserInfo.YES
                            ElseIf tmpCusType = "company" Then
                                lblUserName.Text = responseTable("company_name").ToString
                                btnSupport2.Enabled = True
                                eRegistedUserInfo = enmRegistedUserInfo.YES
                            Else
                                ' Any other customer type still shows the person's name, but it
                                ' leaves btnSupport2 disabled and the flag unchanged.
                                lblUserName.Text = responseTable("last_name").ToString & " " & responseTable("first_name").ToString
                            End If

                        Else
                            customer_type = ReadStringFromIni(_iniFile, "UserInfomation", "customer_type", "")

                            If customer_type = "private" Then
                                lblUserName.Text = ReadStringFromIni(_iniFile, "UserInfomation", "last_name", "") & " " & ReadStringFromIni(_iniFile, "UserInfomation", "first_name", "")
                                btnSupport2.Enabled = True
                                eRegistedUserInfo = enmRegistedUserInfo.YES
                            ElseIf customer_type = "company" Then
                                lblUserName.Text = ReadStringFromIni(_iniFile, "UserInfomation", "company_name", "")
                                btnSupport2.Enabled = True
                                eRegistedUserInfo = enmRegistedUserInfo.YES
                            Else
                                lblUserName.Text = ReadStringFromIni(_iniFile, "UserInfomation", "last_name", "") & " " & ReadStringFromIni(_iniFile, "UserInfomation", "first_name", "")
                            End If

                        End If
                    End If

            End Select

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "*** Finger Print ***"

    ''' <summary>
    ''' Computes the fingerprint once and caches it, so later calls return True without calling the
    ''' native routine. A missing or unparsable install date returns False with no message. An empty
    ''' result from the native routine shows a warning and returns False.
    ''' </summary>
    Public Function MakeFingerPrint() As Boolean

        Dim buf() As Byte
        Dim res As String
        Dim installDate As String

        Try
            If Not _fingerPrint = "" Then
                Return True
            End If

            res = ""
            installDate = ""
            GetInstallDate(installDate)

            If Not IsDate(installDate) Then
                Return False
            End If

            ' ReDim with 32 gives 33 bytes, indexes 0 to 32. Trailing NULs are trimmed from the
            ' ASCII result.
            ReDim buf(32)
            If GetFingerPrint(buf(0)) Then
                _fingerPrint = Encoding.ASCII.GetString(buf).TrimEnd(Chr(0))
            Else
                _fingerPrint = ""
            End If

            If _fingerPrint.Trim = "" Then
                MessageBox.Show(Me, "指紋作成に失敗しました。:" & res, "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Formats the date parts without zero padding, so month 3 and day 7 appear as 3 and 7 before
    ''' MakeFingerPrint tests the text with IsDate. When the native call fails, installday is left
    ''' untouched, and the caller's empty string then fails IsDate.
    ''' </summary>
    Private Function GetInstallDate(ByRef installday As String) As Boolean

        Dim year As Integer
        Dim month As Integer
        Dim day As Integer
        Dim message As String

        Try
            message = Nothing

            GetInstallDate = GetInstallDateFromRegistry(year, month, day)
            If GetInstallDate Then
                installday = year.ToString & "/" & month.ToString & "/" & day.ToString
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetInstallDate = False
        End Try

    End Function

#End Region

#Region "*** Out of Limit ***"

    ''' <summary>
    ''' Shows the edition-specific out-of-limit dialog, then the support form. Unless the support
    ''' form returns Cancel, the licence state and key are read again into _eRegistedLicence and
    ''' _Lkey.
    ''' </summary>
    Public Sub DispOutofLimit()
        Dim ret As DialogResult
        Try

            If _eAirBack = clsActivation.enmAirBack.Personal Then
                _frmOutofLimitPersonal = New dlgOutofLimitPersonal(_eAirBack, _kindVersion)
                _frmOutofLimitPersonal.ShowDialog(Me)
                _frmOutofLimitPersonal.Dispose()
            Else
                _frmOutofLimitNormal = New dlgOutofLimitNormal(_eAirBack, _kindVersion)
                _frmOutofLimitNormal.ShowDialog(Me)
                _frmOutofLimitNormal.Dispose()
            End If

            _frmSupport = New frmSupport(_isDebug, _iniFile, _version, _eAirBack, _supportLimit, "", "")

            ret = _frmSupport.ShowDialog(Me)
            _frmSupport.Dispose()

            If ret <> Windows.Forms.DialogResult.Cancel Then
                Dim isValid As Boolean
                Dim supportLimit As String

                isValid = False
                supportLimit = ""
                _Activation.CheckOnlyActivation(_eAirBack, _eRegistedLicence, isValid, _Lkey, supportLimit)
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " *** Kickエージェント *** "
    ''' <summary>
    ''' Only the PC and Personal editions may start the agent. Licence and trial state are read
    ''' again into the fields. When the trial has ended, the method returns False at once, or, if
    ''' isDispOtherForm is True, shows the out-of-limit dialog and continues to the decision below.
    ''' </summary>
    Public Function IsCanKickAgent(ByVal eAirBack As clsActivation.enmAirBack, Optional ByVal isCheckUpdate As Boolean = False, Optional ByVal isDispOtherForm As Boolean = False) As Boolean

        Try
            Dim isValid As Boolean
            Dim supportLimit As String
            Dim isCanKick As Boolean

            ' And evaluates both comparisons; any edition other than PC or Personal returns False
            ' before any helper call.
            If eAirBack <> clsActivation.enmAirBack.ForPC And eAirBack <> clsActivation.enmAirBack.Personal Then
                Return False
            End If

            isValid = False
            supportLimit = ""
            _Activation.CheckOnlyActivation(eAirBack, _eRegistedLicence, isValid, _Lkey, supportLimit)
            _Activation.GetOnlyTrialLimit(isValid, _eTimeLimit)

            If _eTimeLimit = enmTimeLimit.AFTER Then

                If Not isDispOtherForm Then
                    Return False
                End If

                If _eTimeLimit = enmTimeLimit.AFTER Then
                    If eAirBack = clsActivation.enmAirBack.Personal Then
                        _frmOutofLimitPersonal = New dlgOutofLimitPersonal(_eAirBack, _kindVersion)
                        _frmOutofLimitPersonal.ShowDialog(Me)
                        _frmOutofLimitPersonal.Dispose()
                    Else
                        _frmOutofLimitNormal = New dlgOutofLimitNormal(_eAirBack, _kindVersion)
                        _frmOutofLimitNormal.ShowDialog(Me)
                        _frmOutofLimitNormal.Dispose()
                    End If

                End If
            End If

            ' Example outcomes: unlicensed with trial BEFORE gives True. Unlicensed with AFTER
            ' gives False, and that case is only reached after the dialog was shown. Licensed
            ' gives True even after the trial has ended.
            isCanKick = False
            Select Case _eRegistedLicence
                Case enmRegistedLicence.NO
                    Select Case _eTimeLimit
                        Case enmTimeLimit.BEFORE 'Check period ok
                            isCanKick = True

                        Case enmTimeLimit.AFTER 'Check over period
                            isCanKick = False

                    End Select

                Case enmRegistedLicence.YES
                    isCanKick = True

            End Select

            ' Makes sure the fingerprint is computed; its result does not affect the return value.
            MakeFingerPrint()

            IsCanKickAgent = isCanKick

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            IsCanKickAgent = False
        End Try

    End Function
#End Region

#Region "*** 共通ボタンクリックイベント ***"

    ''' <summary>
    ''' One handler serves all seven buttons. The control is disabled and shows the wait cursor
    ''' while the action runs, so a second click cannot start another action. It is enabled again on
    ''' both the success path and the error path, and the cursor is restored in Finally.
    ''' </summary>
    Private Sub btnCommon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupport1.Click, btnSupport2.Click, btnSupport3.Click, btnSupport4.Click, btnMenu.Click, btnEntryMente.Click, btnActivation.Click
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Select Case True
                Case sender Is btnActivation
                    'アクティベーション
                    DoAttestation()

                Case sender Is btnSupport1
                    'お客様情報登録
                    EntryUserInfo()

                Case sender Is btnSupport2
                    'サポートデータ作成
                    MakeSupportData()

                Case sender Is btnSupport3
                    'アール・アイに問い合わせる
                    DispInquiryToRI()

                Case sender Is btnEntryMente
                    '保守更新
                    EntryMente()

                Case sender Is btnSupport4
                    'オンラインマニュアル再生
                    DispOnLineManual()

                ' The host is told the licence state from the cached field, without a fresh check.
                Case sender Is btnMenu
                    If _eRegistedLicence = enmRegistedLicence.YES Then
                        RaiseEvent ReturnMenu(True)
                    Else
                        RaiseEvent ReturnMenu(False)
                    End If

            End Select

            Me.Enabled = True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Enabled = True
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region "*** 保守更新登録 ***"

    ''' <summary>
    ''' Opens the maintenance registration page in the default browser, with the licence key and the
    ''' stored activation key as the query parameters l and a. When offline, it shows the base URL
    ''' for manual access instead. The function returns False on every path.
    ''' </summary>
    Private Function EntryMente() As Boolean
        Dim isDebug As Boolean = True

        Try
            Dim url As String = ""
            Dim bufActivationKey() As Byte
            Dim ret As Boolean
            Dim p As Diagnostics.Process

            If _modeDebug = False Then
                url = "https://www.vendor.example/register/airback2/"
            Else
                If isDebug Then
                    url = "http://devsrv.vendor.example/"
                End If
            End If

            If Not IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False) Then
                MessageBox.Show(Me, "インターネットに接続できません。" & vbCrLf & _
                                "インターネットに接続できる環境から下記URLにアクセスしてください。" & vbCrLf & url, _
                                "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If _modeDebug = False Then
                url = "https://www.vendor.example/register/airback2/index.html?l="
            Else
                If isDebug Then
                    url = "http://devsrv.vendor.example/register/airback2/dev.html?l="
                End If
            End If

            ' A 14-byte zeroed buffer. If the read fails the bytes stay zero, so the a parameter
            ' ends up empty after the NULs are trimmed.
            ReDim bufActivationKey(13)
            ret = GetActivationKeyFromRegistry(bufActivationKey(0), bufActivationKey.Length)

            ' The key is rebuilt from the helper when none is cached, the same way
            ' SendCompressData and MakeCompressData do.
            If _Lkey Is Nothing Then

                ReDim _Lkey(3)
                _Activation.GetLicensekey(_eAirBack, _Lkey(0), _Lkey(1), _Lkey(2), _Lkey(3))
            End If

            ' Example: parts AAAA, BBBB, CCCC and DDDD with activation key K give the query
            ' l=AAAABBBBCCCCDDDD&a=K.
            url = url & _Lkey(0) & _Lkey(1) & _Lkey(2) & _Lkey(3) & "&a=" & Encoding.ASCII.GetString(bufActivationKey).TrimEnd(Chr(0))
            p = Process.Start(url)

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try

    End Function

#End Region

#Region "*** お客様情報登録 ***"
    ''' <summary>
    ''' Requires a working connection, then opens frmUserEntry, prefilled with _responseTable when
    ''' that holds a customer_type. While the dialog runs, its SendHashTable handler stores any
    ''' table it sends in _responseTable and the INI. On OK the layout is rebuilt as licensed with
    ''' registered user info and True is returned.
    ''' </summary>
    Private Function EntryUserInfo() As Boolean

        Dim isDebug As Boolean = True
        Try
            Dim url As String
            Dim ret As Boolean = False

            url = ""

            If _modeDebug = False Then
                url = "https://www.vendor.example/register/airback2/"
            Else
                If isDebug Then
                    url = "http://devsrv.vendor.example/"
                End If
            End If

            If Not IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False) Then
                MessageBox.Show(Me, "インターネットに接続できません。" & vbCrLf & _
                                "インターネットに接続できる環境から下記URLにアクセスしてください。" & vbCrLf & url, _
                                "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ret = False
            _frmUserEntry = New frmUserEntry(_eAirBack, _Activation, _iniFile, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting)
            If Not _responseTable Is Nothing AndAlso Not _responseTable("customer_type") Is Nothing Then
                _frmUserEntry.SetParam = _responseTable
            End If

            If _frmUserEntry.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ret = True
                ' Integer 1 converts to enmRegistedLicence.YES and enmTimeLimit.AFTER. The key
                ' comes from the Lkey property, which returns _Lkey.
                SetControlsAtNormal(1, 1, enmRegistedUserInfo.YES, _responseTable, Lkey)
            End If

            _frmUserEntry.Dispose()

            Return ret

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return False
        End Try

    End Function

#End Region

#Region "*** アクティベーション実施 ***"

    ''' <summary>
    ''' Validates the four key boxes and rejects an evaluation-to-Pro key, then tries online
    ''' activation. With no connection, or when the helper fails and sets isFinished, it falls back
    ''' to dlgLocalEntryReg. On online success it refreshes the licence, notifies the host, marks
    ''' the licence registered and opens customer registration.
    ''' </summary>
    Private Sub DoAttestation()
        Try
            Dim isFinished As Boolean
            Dim eProVersion As CommonVB.CommonFunc.enmProVersion
            Dim Lkey() As String
            Dim isValid As Boolean
            Dim supportLimit As String

            ' Or evaluates all four tests, and any blank part, after trimming, stops activation
            ' with a message.
            If txtKey11.Text.Trim = "" Or txtKey12.Text.Trim = "" Or txtKey13.Text.Trim = "" Or txtKey14.Text.Trim = "" Then
                MessageBox.Show(Me, "ライセンスキーを入力してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ReDim Lkey(3)
            Lkey(0) = txtKey11.Text
            Lkey(1) = txtKey12.Text
            Lkey(2) = txtKey13.Text
            Lkey(3) = txtKey14.Text

            eProVersion = CommonVB.CommonFunc.IdentifyProVersion(Lkey(0), Lkey(1), Lkey(2), Lkey(3))

            If eProVersion = CommonVB.CommonFunc.enmProVersion.EVAL_TO_PRO Then
                MessageBox.Show(Me, "評価版からPro版にすることはできません。" & vbCrLf & "インストールし直してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' With no connection, control jumps straight to local activation; the online attempt
            ' starts at the label below.
            If Not IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False) Then
                GoTo localApplyActivation
            End If

activation:

            isFinished = False

            ' A False return without isFinished falls through to the Exit Sub after this block,
            ' with no message from this method.
            If Not _Activation.ApplyActivateion(_version, txtKey11.Text, txtKey12.Text, txtKey13.Text, txtKey14.Text, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting, isFinished) Then

                If isFinished = True Then
                    GoTo localApplyActivation
                End If

            Else
                isValid = False
                supportLimit = ""
                ' Refreshes _eRegistedLicence and _Lkey from the helper before the host is sent
                ' the new key.
                _Activation.CheckOnlyActivation(_eAirBack, _eRegistedLicence, isValid, _Lkey, supportLimit)

                btnSupport1.Enabled = True
                btnSupport2.Enabled = True

                RaiseEvent SetLKey(_Lkey)
                RaiseEvent KickAgent(True)

                ' An OK-only message box returns OK when closed, so customer registration follows
                ' every successful activation.
                If MessageBox.Show(Me, "アクティベーションに成功しました。" & vbCrLf & "引き続きお客様情報の登録を行います。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then

                    _eRegistedLicence = enmRegistedLicence.YES

                    _frmUserEntry = New frmUserEntry(_eAirBack, _Activation, _iniFile, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting)
                    ' Unlike EntryUserInfo, _responseTable is passed here without checking it for
                    ' Nothing or for customer_type.
                    _frmUserEntry.SetParam = _responseTable

                    If _frmUserEntry.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        _eRegistedUserInfo = enmRegistedUserInfo.YES
                        If _Lkey Is Nothing Then
                            ReDim _Lkey(3)
                            _Activation.GetLicensekey(_eAirBack, _Lkey(0), _Lkey(1), _Lkey(2), _Lkey(3))
                        End If
                    End If

                    _frmUserEntry.Dispose()

                    ' The layout is rebuilt from the fields, so a cancelled registration still
                    ' shows the licensed panel with the user-info state unchanged.
                    SetControlsAtNormal(_eRegistedLicence, _eTimeLimit, _eRegistedUserInfo, _responseTable, _Lkey)

                    Exit Sub

                End If

            End If

            Exit Sub

' Reached when offline or when online activation reports isFinished. The dialog receives the
' helper, the debug flag and the typed key parts.
localApplyActivation:

            'When application cannot connect network try to do local activation
            _dlgLocalEntryReg = New dlgLocalEntryReg()
            _dlgLocalEntryReg.Activation = _Activation
            _dlgLocalEntryReg.DebugMode = _modeDebug
            _dlgLocalEntryReg.LicenseKey = Lkey

            If _dlgLocalEntryReg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' On OK, 1 maps to licensed and AFTER, and user info is marked unregistered.
                ' SetLKey and KickAgent below are raised whatever the dialog returned.
                SetControlsAtNormal(1, 1, enmRegistedUserInfo.NO, _responseTable, Lkey)
            End If

            RaiseEvent SetLKey(_Lkey)
            RaiseEvent KickAgent(True)

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Exit Sub

        End Try

    End Sub

#End Region

#Region "*** お問い合わせ画面表示 ***"

    ''' <summary>
    ''' Picks the edition's default inquiry page and requires a connection, then lets the INI
    ''' Download/inquiry value override the page before opening it in the browser. The offline
    ''' message shows the default page, not an INI one.
    ''' </summary>
    Public Sub DispInquiryToRI()
        Try
            Dim url As String
            Dim p As Diagnostics.Process

            url = ""

            Select Case _eAirBack
                Case clsActivation.enmAirBack.Personal
                    url = INQUIRY_Personal

                Case Else
                    url = INQUIRY_Other

            End Select


            If Not IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False) Then
                MessageBox.Show(Me, "インターネットに接続できません。" & vbCrLf & _
                       "インターネットに接続できる環境から下記URLにアクセスしてください。" & vbCrLf & url, _
                       "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            ' The edition page is the default value, so the override matters only when the INI has
            ' an inquiry entry.
            url = ReadStringFromIni(_iniFile, "Download", "inquiry", url)
            If url = "" Then
                MessageBox.Show(Me, "INIファイル内に問い合わせ先URLの記述がありません。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                p = Process.Start(url)
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try
    End Sub

#End Region

#Region "*** サポートデータ作成 ***"

    ''' <summary>
    ''' Collects and zips the support files and reports the result. Non-Personal editions then ask
    ''' permission and upload the zip. Personal stops after an informational dialog. After a
    ''' failure, an empty outPath means a cancelled dialog or an error already reported, so no
    ''' further message appears.
    ''' </summary>
    Private Sub MakeSupportData()

        Try
            Dim outPath As String = ""
            Dim ret As Boolean = False

            ret = MakeCompressData(_iniFile, outPath)

            If Not ret Then
                If Not outPath = "" Then
                    MessageBox.Show(Me, "サポートデータの作成に失敗しました。" & vbCrLf & outPath, "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit Sub
            Else
                MessageBox.Show(Me, "サポートデータの作成に成功しました。" & vbCrLf & outPath, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            If _eAirBack = clsActivation.enmAirBack.Personal Then
                Dim personal As New dlgAfterMakeSupportData
                personal.ShowDialog(Me)
                Exit Sub
            End If

            Dim netConnected As Boolean = IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False)
            If netConnected = False Then
                MessageBox.Show(Me, "インターネットに接続できません。" & vbCrLf & _
                                "インターネット接続出来る環境から下記URLにアクセスして、" & vbCrLf & _
                                "サポートファイルをアップロードしてください。" & vbCrLf & _
                                "https://www.vendor.example/support/airback/support_form.php", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Consent dialog. Its SendContentAndKind event sets the inquiry text and kind on the
            ' helper before the upload starts.
            _dlgPermitSendFile = New dlgPermitSendFile()
            If _dlgPermitSendFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                _dlgPermitSendFile.Dispose()
                Return
            End If
            _dlgPermitSendFile.Dispose()

            ' DoEvents lets the closed dialog disappear from the screen before the blocking upload
            ' begins.
            Application.DoEvents()

            Dim suppNo As String = ""
            Dim errMsg As String = ""
            ret = SendCompressData(outPath, suppNo, errMsg)

            If Not ret Then
                ' This exact error text from the helper means only the file upload was cancelled;
                ' the message tells the user that just the inquiry details were registered.
                If errMsg = "Upload File Canceled" Then
                    MessageBox.Show(Me, "サポートファイルのアップロードはキャンセルされました。" & vbCrLf & _
                                    "お問い合わせ情報の登録のみ行いました。" & vbCrLf & _
                                    outPath, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(Me, "サポートデータの送信に失敗しました。" & vbCrLf & errMsg & vbCrLf & outPath, _
                                        "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Else
                MessageBox.Show(Me, "サポートデータの送信に成功しました。" & vbCrLf & _
                                            "送信ファイル：" & outPath & vbCrLf & _
                                            "サポートNo.：" & suppNo, _
                                        "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try
    End Sub

#End Region

#Region "*** サポートデータ送信 ***"

    ''' <summary>
    ''' Uploads the zip with the concatenated key and the cached customer table; the support number
    ''' and any error text come back from the helper. On an exception it logs and returns the
    ''' default False.
    ''' </summary>
    Private Function SendCompressData(ByVal outPath As String, ByRef supportNo As String, Optional ByRef errMsg As String = "") As Boolean
        Try
            Dim ret As Boolean
            errMsg = ""

            If _Lkey Is Nothing Then
                ReDim _Lkey(3)
                _Activation.GetLicensekey(_eAirBack, _Lkey(0), _Lkey(1), _Lkey(2), _Lkey(3))
            End If

            ret = _Activation.SendCompressData(_Lkey(0) & _Lkey(1) & _Lkey(2) & _Lkey(3), outPath, _responseTable, supportNo, errMsg)
            Return ret

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try
    End Function


#End Region

#Region "*** サポートデータ作成、圧縮 ***"

    ''' <summary>
    ''' Steps run in order: reset the temp folder, ask for the zip path, ask for the log date range,
    ''' copy files through the collector, add licence.txt, zip, delete the temp folder. outPath is
    ''' cleared when a dialog is cancelled, but it keeps the chosen path on later failures, so
    ''' MakeSupportData can show it.
    ''' </summary>
    Private Function MakeCompressData(ByVal iniPath As String, ByRef outPath As String) As Boolean
        Dim msg As String = ""
        Try
            outPath = ""
            Dim tmpDir As String = System.IO.Path.GetTempPath()
            ' The folder sits under the user's temp path, in a subfolder named after the product,
            ' ending in SupportData, and that last name becomes the top folder inside the zip.
            tmpDir = System.IO.Path.Combine(tmpDir, "RI\" & _Activation.GetProductName(_eAirBack) & "\SupportData")

            ' The folder is deleted recursively and recreated, so no files left from an earlier
            ' run end up in the new zip.
            If System.IO.Directory.Exists(tmpDir) Then System.IO.Directory.Delete(tmpDir, True)
            System.IO.Directory.CreateDirectory(tmpDir)

            Dim saveDlg As New SaveFileDialog
            saveDlg.Filter = "圧縮ファイル(*.zip)|*.zip"

            If saveDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                saveDlg.Dispose()
                outPath = ""
                Return False
            End If
            outPath = saveDlg.FileName
            saveDlg.Dispose()

            _dlgTerm = New dlgTerm
            ' dlgTerm raises SendTermDays, which sets _dtFrom and _dtTo for the copy step.
            If Not _dlgTerm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _dlgTerm.Dispose()
                outPath = ""
                Return False
            End If
            _dlgTerm.Dispose()

            If _SupportFileCollector Is Nothing Then Return False

            ' The collector receives the INI path and the date range. A False result aborts
            ' without a message here.
            If Not _SupportFileCollector.CopySupportFiles(tmpDir, iniPath, _dtFrom, _dtTo) Then Return False

            If _Lkey Is Nothing Then
                ReDim _Lkey(3)
                _Activation.GetLicensekey(_eAirBack, _Lkey(0), _Lkey(1), _Lkey(2), _Lkey(3))
            End If

            ' With fewer than four key parts, no licence.txt is written and zipping still goes
            ' ahead.
            MakeInfoLicence(tmpDir, _Lkey)

            If Not MakeZipFile(tmpDir, outPath, msg) Then

                MessageBox.Show(Me, "MakeZipFile失敗" & vbCrLf & msg, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If

            ' The temp folder is removed only after a successful zip. On failure it stays until
            ' the next run deletes it at the start.
            System.IO.Directory.Delete(tmpDir, True)
            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Receives the date range chosen in dlgTerm and keeps it for CopySupportFiles.
    ''' </summary>
    Private Sub _dlgTerm_SendTermDays(ByVal dtFrom As Date, ByVal dtTo As Date) Handles _dlgTerm.SendTermDays
        _dtFrom = dtFrom
        _dtTo = dtTo
    End Sub

#End Region

#Region "*** Make licence.txt into tmpDir ***"
    ''' <summary>
    ''' Writes the key as one ASCII line joined by dashes, such as AAAA-BBBB-CCCC-DDDD, replacing
    ''' any existing licence.txt. Returns False without writing when the key has fewer than four
    ''' parts.
    ''' </summary>
    Private Function MakeInfoLicence(ByVal tempdir As String, ByVal LKey() As String) As Boolean
        Dim licenceTxtPath As String
        Dim sw As StreamWriter
        Try
            If LKey Is Nothing OrElse LKey.Length < 4 Then Return False

            licenceTxtPath = IO.Path.Combine(tempdir, "licence.txt")
            sw = New StreamWriter(licenceTxtPath, False, System.Text.Encoding.ASCII)
            sw.WriteLine(LKey(0) & "-" & LKey(1) & "-" & LKey(2) & "-" & LKey(3))
            sw.Close()

            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                                    "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region "*** Zipファイルの作成 ***"
    '①Zipファイル化
    Private Function MakeZipFile(ByVal tempZipFolder As String, ByVal sMakeFileName As String, Optional ByRef msg As String = "") As Boolean
        Dim zipCommand As String

        Try
            ' The working directory becomes the temp folder's parent, so zip.exe, given only the
            ' bare folder name, stores entry paths that begin with that folder name.
            System.IO.Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(tempZipFolder))

            ' Example command: the quoted path to zip.exe, then -r, then the quoted target zip,
            ' then the quoted bare folder name such as SupportData.
            zipCommand = """" & Application.StartupPath & "\zip.exe"" -r """ & sMakeFileName & """ """ & IO.Path.GetFileName(tempZipFolder) & """"

            If IO.File.Exists(IO.Path.Combine(Application.StartupPath, "zip.exe")) Then
                ' With Wait set to True, Shell blocks until zip.exe exits and runs it with a
                ' hidden window.
                Shell(zipCommand, AppWinStyle.Hide, True)
            Else
                ' zip.exe の無い環境（Mono）では、同じ構成（フォルダ名から始まる）の zip を .NET で作る
                If IO.File.Exists(sMakeFileName) Then IO.File.Delete(sMakeFileName)
                ' includeBaseDirectory True gives the same leading folder name that zip.exe
                ' produces. The target is deleted first because CreateFromDirectory throws when
                ' the file already exists.
                IO.Compression.ZipFile.CreateFromDirectory(tempZipFolder, sMakeFileName, IO.Compression.CompressionLevel.Optimal, True)
            End If

            ' The working directory moves to the desktop when that folder exists; otherwise it
            ' stays at the temp parent.
            Dim desktop As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            If IO.Directory.Exists(desktop) Then System.IO.Directory.SetCurrentDirectory(desktop)
            Return True

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            msg = "ファイルの作成に失敗しました。"
            Return False
        End Try

    End Function
#End Region

#Region "*** オンラインマニュアル表示 ***"
    Public Sub DispOnLineManual()
        Dim strUrl As String = ""
        Dim path As String

        Dim fileName As String
        Try
            strUrl = ""
            Select Case _eAirBack
                Case clsActivation.enmAirBack.ForPC
                    strUrl = ReadStringFromIni(_iniFile, "Download", "manual", MANUAL_PC)

                Case clsActivation.enmAirBack.ForFS
                    strUrl = ReadStringFromIni(_iniFile, "Download", "manual", MANUAL_FS)

                Case clsActivation.enmAirBack.ForSQL
                    strUrl = ReadStringFromIni(_iniFile, "Download", "manual", MANUAL_MSSQL)

                Case clsActivation.enmAirBack.Personal
                    strUrl = ReadStringFromIni(_iniFile, "Download", "manual", MANUAL_PERSONAL)

            End Select

            ' Example: a URL ending in x_manual.pdf maps to manual\x_manual.pdf in the program
            ' folder when offline.
            fileName = IO.Path.GetFileName(strUrl)

            If Not IsInternetConnected(_proxyUser, _proxyPass, _proxyHost, _isUseIESetting, False) Then
                path = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "manual\" & fileName)

                If Not IO.File.Exists(path) Then
                    MessageBox.Show(Me, "オフラインマニュアルが存在しません。[" & path & "]", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                Dim p As Diagnostics.Process
                p = Process.Start(path)

                Exit Sub
            End If

            If strUrl = "" Then
                MessageBox.Show(Me, "INIファイル内にオンラインマニュアルURLの記述がありません。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                Dim p As Diagnostics.Process
                p = Process.Start(strUrl)
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try
    End Sub
#End Region

#Region "*** パスコ***"
    Private Sub txtkey_KeyPress(ByVal sender As Object, _
   ByVal e As System.Windows.Forms.KeyPressEventArgs) _
   Handles txtKey14.KeyPress, txtKey13.KeyPress, txtKey12.KeyPress, txtKey11.KeyPress

        ' A character is rejected only when it lies outside all three ranges (digits, uppercase,
        ' lowercase) and is not Backspace. Letters are accepted in either case.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And _
           (e.KeyChar < "A"c Or e.KeyChar > "Z"c) And _
           (e.KeyChar < "a"c Or e.KeyChar > "z"c) And _
        e.KeyChar <> vbBack Then

            e.Handled = True

        End If

        ' Runs after the filter, which lets o through, so o or O typed in a key box is entered as
        ' the digit zero.
        If e.KeyChar = "o"c Or e.KeyChar = "O"c Then
            e.KeyChar = "0"c
        End If

    End Sub
#End Region

#Region "*** Get OneDayPassword ***"

    ''' <summary>
    ''' Returns an empty string before Init creates the helper, or when the helper throws.
    ''' </summary>
    Public Function GetOneDayPassword() As String
        Try
            If Not _Activation Is Nothing Then
                Return _Activation.GetOneDayPassword()
            Else
                Return ""
            End If

        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            Return ""
        End Try
    End Function

#End Region

#Region "*** お客様保守SEND HASH ***"

    ''' <summary>
    ''' Stores the table sent by frmUserEntry and mirrors it into the INI if the file exists. Empty
    ''' fields leave the existing INI values in place.
    ''' </summary>
    Private Sub _frmUserEntry_SendHashTable(ByVal hashTable As System.Collections.Hashtable) Handles _frmUserEntry.SendHashTable
        Try
            _responseTable = hashTable
            If File.Exists(_iniFile) Then
                WriteUserInfoToIni(_iniFile, _responseTable)
            End If
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try
    End Sub

#End Region

#Region "*** SEND CONTENT AND KIND ***"

    ''' <summary>
    ''' Sets the inquiry text and a kind string made of the edition label, then /V, then _version;
    ''' version 2.1.3, for example, ends the kind with /V2.1.3. Nothing is set before Init creates
    ''' the helper.
    ''' </summary>
    Private Sub _dlgPermitSendFile_SendContentAndKind(ByVal report As String) Handles _dlgPermitSendFile.SendContentAndKind

        Try
            If Not _Activation Is Nothing Then
                _Activation.inquiryContent = report
                Select Case _eAirBack
                    Case clsActivation.enmAirBack.ForPC
                        _Activation.inquiryKind = "Air Back for PC/V" & _version
                    Case clsActivation.enmAirBack.ForFS
                        _Activation.inquiryKind = "Air Back for FS/V" & _version
                    Case clsActivation.enmAirBack.ForSQL
                        _Activation.inquiryKind = "Air Back for MSSQL/V" & _version
                    Case clsActivation.enmAirBack.Personal
                        _Activation.inquiryKind = "Air Back Personal/V" & _version
                End Select

            End If
        Catch ex As Exception
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try

    End Sub

#End Region

#Region "*** ライセンス認証ダウンロードモジュール関連 ***"
    ''' <summary>
    ''' Forwards the helper's update request, with the same installer file path, to the host.
    ''' </summary>
    Private Sub _Activation_KickUpdateProcess(ByVal fileMsi As String) Handles _Activation.KickUpdateProcess
        RaiseEvent KickUpdateProcess(fileMsi)
    End Sub

#End Region

#Region "*** ライセンスキー入力 ***"

    ''' <summary>
    ''' Moves focus forward when a key box reaches its MaxLength: box 1 to 2 to 3 to 4, then to the
    ''' activation button. SetControlsAtNormal filling the boxes also fires this handler.
    ''' </summary>
    Private Sub txtKey_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKey13.TextChanged, txtKey14.TextChanged, txtKey11.TextChanged, txtKey12.TextChanged
        Dim ctrl As TextBox = Nothing

        Select Case True
            Case sender Is txtKey11
                ctrl = txtKey11
            Case sender Is txtKey12
                ctrl = txtKey12
            Case sender Is txtKey13
                ctrl = txtKey13
            Case sender Is txtKey14
                ctrl = txtKey14
        End Select

        ' Example: with MaxLength 4, entering the fourth character in the first box moves focus to
        ' the second box.
        If ctrl.TextLength = ctrl.MaxLength Then
            Select Case True
                Case ctrl Is txtKey11
                    txtKey12.Focus()
                Case ctrl Is txtKey12
                    txtKey13.Focus()
                Case ctrl Is txtKey13
                    txtKey14.Focus()
                Case ctrl Is txtKey14
                    btnActivation.Focus()
            End Select

        End If
    End Sub

#End Region

End Class
