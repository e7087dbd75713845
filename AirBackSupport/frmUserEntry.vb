''' <summary>
''' お客様情報登録。入力内容を Web API（api/updateCustomer/）へ登録し、登録できたら SendHashTable で
''' 呼び出し側（ini の [UserInfomation] へ保存）に渡して OK で閉じる。
''' </summary>
Public Class frmUserEntry

    ''' <summary>
    ''' Raised only after the server accepts the registration. The handler receives the same table
    ''' that was posted: every _fields key plus VALUE_QUESTION_SEND_INFORMATION and
    ''' VALUE_CUSTOMER_TYPE, all as trimmed strings.
    ''' </summary>
    Public Event SendHashTable(ByVal hashTable As Hashtable)

#Region "変数"
    Private _eAirBack As clsActivation.enmAirBack
    Private _activation As clsActivation
    Private _iniFile As String
    ''' <summary>
    ''' The three proxy values and _isUseIESetting are only passed through to PostData unchanged.
    ''' </summary>
    Private _proxyUser As String
    Private _proxyPass As String
    Private _proxyHost As String
    Private _isUseIESetting As Boolean
    ''' <summary>
    ''' Load reads this only once, so SetParam must be assigned before the form is shown for saved
    ''' values to appear.
    ''' </summary>
    Private _param As Hashtable = Nothing

    ''' <summary>
    ''' 項目名（VALUE_*）と入力コントロール
    ''' </summary>
    Private _fields As Dictionary(Of String, Control)
#End Region

    Public Sub New(ByVal eAirBack As clsActivation.enmAirBack, ByVal activation As clsActivation, ByVal iniFile As String, _
                   ByVal proxyUser As String, ByVal proxyPass As String, ByVal proxyHost As String, ByVal isUseIESetting As Boolean)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        _eAirBack = eAirBack
        _activation = activation
        _iniFile = iniFile
        _proxyUser = proxyUser
        _proxyPass = proxyPass
        _proxyHost = proxyHost
        _isUseIESetting = isUseIESetting

        ' One table drives both directions: Load copies server values into these controls, and OK
        ' copies them back out under the same keys. Adding a field therefore needs only one pair
        ' here. cmbSex is read and written through Text like the text boxes.
        _fields = New Dictionary(Of String, Control) From {
            {VALUE_COMPANY_NAME, txtCompanyName}, {VALUE_COMPANY_NAMEREAD, txtCompanyNameRead},
            {VALUE_COMPANY_BRANCH, txtCompanyBranch}, {VALUE_COMPANY_DIVISION, txtCompanyDivision},
            {VALUE_COMPANY_CHARGE_LNAME, txtChargeLastName}, {VALUE_COMPANY_CHARGE_FNAME, txtChargeFirstName},
            {VALUE_COMPANY_CHARGE_LREAD, txtChargeLastNameRead}, {VALUE_COMPANY_CHARGE_FREAD, txtChargeFirstNameRead},
            {VALUE_COMPANY_CATEGORY, txtCompanyCategory}, {VALUE_COMPANY_EMPLOYEES, txtCompanyEmployees}, {VALUE_COMPANY_TEL, txtCompanyTel},
            {VALUE_LAST_NAME, txtLastName}, {VALUE_FIRST_NAME, txtFirstName}, {VALUE_LAST_NAMEREAD, txtLastNameRead},
            {VALUE_FIRST_NAMEREAD, txtFirstNameRead}, {VALUE_BIRTHDAY, txtBirthday}, {VALUE_SEX, cmbSex}, {VALUE_JOB, txtJob},
            {VALUE_PCSKILL, txtPcSkill}, {VALUE_EMAIL, txtEmail}, {VALUE_ZIP, txtZip}, {VALUE_PREF, txtPref}, {VALUE_CITY, txtCity},
            {VALUE_STREET, txtStreet}, {VALUE_BUILDING, txtBuilding},
            {VALUE_QUESTION_PRODUCT, txtQuestionProduct}, {VALUE_QUESTION_PRODUCT_DETAIL, txtQuestionProductDetail}}
    End Sub

    ''' <summary>
    ''' 登録済みの内容（サーバから取得したもの）。Nothing なら空欄で開く。
    ''' </summary>
    Public WriteOnly Property SetParam() As Hashtable
        Set(ByVal value As Hashtable)
            _param = value
        End Set
    End Property

    Private Sub frmUserEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Private is selected first, so a form opened without saved data has only the private
            ' group enabled. Setting Checked also raises rdbCustomerType_CheckedChanged.
            rdbPrivate.Checked = True
            If _param Is Nothing Then Return

            For Each key As String In _fields.Keys
                ' Keys absent from the saved table leave the control at its designer value.
                If Not _param(key) Is Nothing Then _fields(key).Text = CStr(_param(key))
            Next
            ' Only the exact string "1" ticks the box. A missing key gives CStr(Nothing) = "",
            ' which leaves it unticked.
            chkSendInformation.Checked = (CStr(_param(VALUE_QUESTION_SEND_INFORMATION)) = "1")
            ' Any value other than "company" leaves rdbPrivate checked from the line above.
            rdbCompany.Checked = (CStr(_param(VALUE_CUSTOMER_TYPE)) = "company")

        Catch ex As Exception
            ' Errors are only logged, so the form still opens with whatever was filled before the
            ' failure.
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
        End Try
    End Sub

    Private Sub rdbCustomerType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbPrivate.CheckedChanged, rdbCompany.CheckedChanged
        ' Both radio buttons share this handler, so either change updates both groups. Disabled
        ' controls still keep their text and are still sent by btnOK_Click.
        grpCompany.Enabled = rdbCompany.Checked
        grpPrivate.Enabled = rdbPrivate.Checked
    End Sub

    ''' <summary>
    ''' 郵便番号から住所を検索して都道府県・市区町村・番地に入れる
    ''' </summary>
    Private Sub btnZip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZip.Click
        Dim prefName As String = ""
        Dim cityName As String = ""
        Dim houseNumber As String = ""
        Dim errMsg As String = ""

        ' Hyphens and outer spaces are removed first, so "123-4567" is looked up as "1234567". On
        ' failure the three address boxes keep their current text.
        If Not _activation.WebAPI.GetInfoAddressFromRicoLab(txtZip.Text.Replace("-", "").Trim, prefName, cityName, houseNumber, errMsg) Then
            MessageBox.Show(Me, "住所を検索できませんでした。" & vbCrLf & errMsg, "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        txtPref.Text = prefName
        txtCity.Text = cityName
        txtStreet.Text = houseNumber
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim customerType As String = If(rdbCompany.Checked, "company", "private")

            ' A company needs a company name and a contact last name, and a private customer needs
            ' last and first names. The e-mail is required in both cases. Whitespace-only input
            ' counts as empty, and the e-mail format is not checked here.
            If (rdbCompany.Checked AndAlso (txtCompanyName.Text.Trim = "" OrElse txtChargeLastName.Text.Trim = "")) _
               OrElse (rdbPrivate.Checked AndAlso (txtLastName.Text.Trim = "" OrElse txtFirstName.Text.Trim = "")) _
               OrElse txtEmail.Text.Trim = "" Then
                MessageBox.Show(Me, "お名前とメールアドレスを入力してください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            Dim table As New Hashtable
            ' All fields are copied, including those in the disabled group, so text left in the
            ' other customer type's boxes is also sent and returned to the caller.
            For Each key As String In _fields.Keys
                table(key) = _fields(key).Text.Trim
            Next
            table(VALUE_QUESTION_SEND_INFORMATION) = If(chkSendInformation.Checked, "1", "0")
            table(VALUE_CUSTOMER_TYPE) = customerType

            Dim key1 As String = "", key2 As String = "", key3 As String = "", key4 As String = ""
            _activation.GetLicensekey(_eAirBack, key1, key2, key3, key4)

            Dim sendTable As New Hashtable
            Dim resTable As New Hashtable
            Dim errMsg As String = ""
            ' The four key parts are joined without separators. Every value is posted under a name
            ' of the form group[field], with KEY_LICENSE or KEY_CUSTOMER as the group.
            sendTable(KEY_LICENSE & "[" & VALUE_KEY & "]") = key1 & key2 & key3 & key4
            For Each key As String In table.Keys
                sendTable(KEY_CUSTOMER & "[" & key & "]") = table(key)
            Next

            ' Success requires both a True return from PostData and VALUE_APIRESULT equal to
            ' RESULT_OK in the response. Otherwise the form stays open with the input intact so
            ' the user can retry. errMsg can be empty when the server answered with a non-OK
            ' result.
            If Not _activation.PostData(API_ENTRY_USERINFO, sendTable, resTable, _proxyUser, _proxyPass, _proxyHost, _isUseIESetting, errMsg) _
               OrElse resTable Is Nothing OrElse Not CStr(resTable(VALUE_APIRESULT)) = RESULT_OK Then
                MessageBox.Show(Me, "お客様情報の登録に失敗しました。" & vbCrLf & errMsg, "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' The event is raised before closing, so the caller saves the data while the dialog is
            ' still open. If the handler throws, the Catch below runs and the form stays open with
            ' no DialogResult set.
            RaiseEvent SendHashTable(table)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ' The error is logged and also shown to the user, and the form stays open.
            WriteLogForSupport(System.Reflection.MethodBase.GetCurrentMethod.Name & ":" & ex.Message)
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
