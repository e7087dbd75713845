' Adds and removes backup destinations through a page-by-page wizard and checks some settings
' before they are saved. The handlers btnComm32 (forward/add/delete) and btnComm31 (back) branch
' on eButtonSet2, the page currently shown. They treat the last entry of _SetBackupTo as the
' wizard in progress and call SetButtonSet3 after each page change. Adding or deleting a
' destination updates _SettingMain, _SettingsSeparate and the tab pages together so their indexes
' stay aligned, then writes the settings file through _RdWrSettingXML.Write.
' CheckChangedCompressAndEncrypt2 gathers existing dated backup folders for sources whose
' compression or encryption differs.
Option Explicit On 

Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Imports GrapeCity.Win.Containers


Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False and warns when encryption is switched on but no password was set; any
    ''' exception is shown to the user and also yields False.
    ''' </summary>
    Private Function CheckPassphrase(ByVal tCheckSet As ReadWriteXML.ReadWriteConfigXML.clsSeparateFile) As Boolean

        Try

            ' PassPhrase is compared in its encrypted form, so "no password" is detected by
            ' encrypting an empty passphrase the same way and comparing the two results.
            Dim tBlank As String = CommonVB.CommonFunc.DoEncryptPassphrase("")
            If tCheckSet.IsEncryption AndAlso tCheckSet.PassPhrase = tBlank Then

                MessageBox.Show(Me, "暗号化する場合は、パスワード設定をしてください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return False

            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fails on the first setting that is enabled, uses time-change backup mode and has no times on
    ''' any weekday. Disabled settings and other backup modes are never inspected. An empty tSetting
    ''' list passes.
    ''' </summary>
    Private Function CheckSchedule(ByVal tCheckSet As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings) As Boolean

        Try

            Dim i As Integer

            For i = 0 To tCheckSet.tSetting.Count - 1

                If tCheckSet.tSetting(i).IsDoAct AndAlso tCheckSet.tSetting(i).BackupMode = CommonVB.CommonFunc.enmBackupMode.eTimeChangeBackup Then

                    ' DayOfWeek holds seven lists, indexes 0 to 6, all evaluated because And does
                    ' not short-circuit. If only index 3 has one entry, the whole condition is
                    ' false and the setting passes.
                    If tCheckSet.tSetting(i).DayOfWeek(0).Count = 0 And tCheckSet.tSetting(i).DayOfWeek(1).Count = 0 And _
                       tCheckSet.tSetting(i).DayOfWeek(2).Count = 0 And tCheckSet.tSetting(i).DayOfWeek(3).Count = 0 And _
                       tCheckSet.tSetting(i).DayOfWeek(4).Count = 0 And tCheckSet.tSetting(i).DayOfWeek(5).Count = 0 And _
                       tCheckSet.tSetting(i).DayOfWeek(6).Count = 0 Then

                        MessageBox.Show(Me, "スケジュール設定を行ってください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False

                    End If

                End If

            Next

            Return True

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, _
                            "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try

    End Function


    '---タブページ 追加・削除ボタン
    Private Sub btnComm31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComm31.Click


        ' Back button: moves the wizard for the last destination one page back and does nothing
        ' past the first page.
        Try

            Select Case eButtonSet2

                ' With no page or a main page shown there is no previous wizard page, so reaching
                ' these branches means the button state and eButtonSet2 disagree.
                Case SetBackupTo.SetBackupTo.enmPage.eNoPage
                    MsgBox("Logical error occurred")

                Case SetBackupTo.SetBackupTo.enmPage.eBackupToMain, SetBackupTo.SetBackupTo.enmPage.eInformationMain
                    MsgBox("Logical error occurred")

                Case SetBackupTo.SetBackupTo.enmPage.eBackupToMedia

                    ' SelectedPage returns False when the page change is refused; the button state
                    ' is then left as it was. Returning to the first wizard page restarts
                    ' tmrWatch, which the forward handler stops when leaving that page.
                    If Not _SetBackupTo(_SetBackupTo.Count - 1).SelectedPage(SetBackupTo.SetBackupTo.enmPage.eInformationMain, False) Then Return
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eInformationMain)
                    tmrWatch.Enabled = True

                Case SetBackupTo.SetBackupTo.enmPage.eSettingDataMedia

                    If Not _SetBackupTo(_SetBackupTo.Count - 1).SelectedPage(SetBackupTo.SetBackupTo.enmPage.eBackupToMedia, False) Then Return
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eBackupToMedia)
                    ' A share path ("\\server\...") passes over the media page. Clicking again
                    ' steps straight back past it, matching the forward handler's re-click.
                    If _SetBackupTo(_SetBackupTo.Count - 1).GetPathTo.StartsWith("\\") Then Call btnComm31.PerformClick()

                Case SetBackupTo.SetBackupTo.enmPage.eModeSetTo

                    If Not _SetBackupTo(_SetBackupTo.Count - 1).SelectedPage(SetBackupTo.SetBackupTo.enmPage.eSettingDataMedia, False) Then Return
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eSettingDataMedia)
            End Select

        Catch ex As Exception
            ' Errors are written to the operation log before being shown, so they are recorded
            ' even if the dialog is dismissed.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, _
                                DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, _
                "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Forward button: starts a new destination, deletes the selected one, or advances the wizard.
    ''' On its last page it commits the new destination to the settings file.
    ''' </summary>
    Private Sub btnComm32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComm32.Click

        Try


            Select Case eButtonSet2

                ' Starting a new destination appends a tab and shows only that tab, so the user
                ' cannot switch tabs mid-wizard.
                Case SetBackupTo.SetBackupTo.enmPage.eNoPage
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eInformationMain)
                    Call AddTabForBackupTo()
                    _TabPageManagerTo.ChangeOneVisible(_TabPageManagerTo.Length - 1)
                    tmrWatch.Enabled = True

                Case SetBackupTo.SetBackupTo.enmPage.eBackupToMain

                    ' Deleting the selected destination requires confirmation; Cancel leaves
                    ' everything unchanged.
                    If MessageBox.Show(Me, "バックアップ先情報の削除を行います。", _
                                         "AirBack 確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then

                        Return

                    End If

                    Me.Cursor = Cursors.WaitCursor

                    ' Both values are read before RemoveAt and DelSeparateFile, because after
                    ' removal _IndexTabOfBackupTo points at a different entry.
                    Dim tDelOldData As Boolean = _SetBackupTo(_IndexTabOfBackupTo).GetDestroy
                    Dim tBackupToFolder As String = _SettingMain.tSeparateFile(_IndexTabOfBackupTo).BackupToFolder
                    _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, _
                                        DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, _
                                        System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                        System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, _
                                        _SettingMain.tSeparateFile(_IndexTabOfBackupTo).BackupToFolder, "バックアップ先情報削除", "", "")



                    '---以前のバックアップデータを削除するかどうか
                    If tDelOldData Then


                        Dim tBackupRoot As String = System.IO.Path.Combine(tBackupToFolder, "RI")
                        tBackupRoot = System.IO.Path.Combine(tBackupRoot, Environment.UserName)
                        If CommonVB.CommonFunc.directoryExistsWithTimeout(tBackupRoot, _TimeOut) Then

                            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, _
                                                DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, _
                                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", "初回ウィザード既存バックアップ削除実行", "", "")


                            ' If removing the old data fails, the delete stops here before any
                            ' setting, tab or file is changed.
                            If Not DeleteOldBackup(tBackupRoot, Me, False, False) Then

                                Me.Cursor = Cursors.Default
                                Return

                            End If

                        End If





                    End If

                    ' The wizard control and the tab page are removed at the same index so the two
                    ' collections stay aligned.
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eNoPage)
                    _SetBackupTo.RemoveAt(_IndexTabOfBackupTo)
                    _TabPageManagerTo.RemoveTabPage(_IndexTabOfBackupTo)
                    _TabPageManagerTo.ChangeAllVisible()


                    ' Rebuilds _SettingsSeparate without the deleted destination by keeping
                    ' entries whose folder differs, compared case-insensitively. The array grows
                    ' one element at a time and stays Nothing if no destination remains.
                    Dim tSepareteSetting() As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings = Nothing
                    Dim i As Integer
                    For i = 0 To _SettingsSeparate.Length - 1

                        If _SettingMain.tSeparateFile(i).BackupToFolder.ToLower <> tBackupToFolder.ToLower Then


                            If tSepareteSetting Is Nothing Then
                                ReDim tSepareteSetting(0)
                            Else
                                ReDim Preserve tSepareteSetting(tSepareteSetting.Length)
                            End If

                            tSepareteSetting(tSepareteSetting.Length - 1) = _SettingsSeparate(i).CloneCopy()
                        End If
                    Next


                    ' The filter above reads _SettingMain.tSeparateFile by the old indexes, so it
                    ' must run before DelSeparateFile shifts them.
                    _SettingsSeparate = tSepareteSetting
                    _SettingMain.DelSeparateFile(_IndexTabOfBackupTo)

                    ' Reject folders are rebuilt from scratch so each remaining destination's RI
                    ' folder is excluded from backup sources and the deleted one no longer is.
                    Call _SettingMain.InitOnlySepareteFileAndRejectFolder()
                    ' 拒否フォルダを再設定（２つ目以降のバックアップ先がバックアップ対象に含まれないよう設定する）
                    Dim i4 As Integer
                    For i4 = 0 To _SettingMain.tSeparateFile.Count - 1
                        _SettingMain.AddRejectFolder(System.IO.Path.Combine(_SettingMain.tSeparateFile(i4).BackupToFolder, "RI"))
                    Next


                    '---表示更新
                    Dim tErrReason As String = "" '---エラー情報
                    ' The main update counter and each remaining destination's counter are raised
                    ' before writing.
                    _SettingMain.TotalUpdate += 1

                    If Not _SettingsSeparate Is Nothing Then
                        For i = 0 To _SettingsSeparate.Length - 1
                            _SettingsSeparate(i).SeparateUpdate += 1
                        Next
                    End If


                    ' A failed write leaves the in-memory settings and tabs already changed while
                    ' the file still holds the old destination.
                    If Not _RdWrSettingXML.Write(_SetPath, _SettingMain, _SettingsSeparate, tErrReason, False, -1) Then

                        MessageBox.Show(Me, "設定ファイルの書込みに失敗しました。" & vbCrLf & tErrReason, _
                                        "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, _
                                           DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                           System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                           System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", tErrReason, "", "")
                        Me.Cursor = Cursors.Default
                        Return

                    End If

                    ' Only reached after a successful write.
                    My.Forms.frmStartup.SendWRF(False, False)
                    Me.Cursor = Cursors.Default
                Case SetBackupTo.SetBackupTo.enmPage.eInformationMain

                    ' The timer stays off while the entered path is validated and the wizard moves
                    ' on; going back restarts it.
                    tmrWatch.Enabled = False

                    ' Share paths are checked here with a timeout, so an unreachable server cannot
                    ' hang the form. Local paths are compared for duplicates on the media page
                    ' instead.
                    Dim tPath As String = _SetBackupTo(_SetBackupTo.Count - 1).GetPathTo2

                    '---指定されたパスにアクセスできるか
                    If tPath <> "" AndAlso tPath.StartsWith("\\") Then

                        If Not CommonVB.CommonFunc.directoryExistsWithTimeout(tPath, _TimeOut) Then

                            MessageBox.Show(Me, "指定されたネットワークパスにアクセスできません。" & vbCrLf & _
                                            "別のネットワークパスを指定して下さい。", _
                                            "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return

                        End If


                        '---同一のバックアップ先が指定されていないか
                        Dim i As Integer
                        ' Duplicates are found case-insensitively, so "\\srv\Bk" and "\\SRV\bk"
                        ' count as the same destination.
                        For i = 0 To _SettingMain.tSeparateFile.Count - 1

                            If _SettingMain.tSeparateFile(i).BackupToFolder.ToLower = tPath.ToLower Then

                                MessageBox.Show(Me, "すでに同一のバックアップ先がバックアップ先として使用されています。" & vbCrLf & _
                                                    "別のフォルダか、ドライブを選択して下さい。", _
                                                    "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Return

                            End If

                        Next

                    End If

                    ' For share paths the immediate re-click advances past the media page, which
                    ' only matters for local drives.
                    If Not _SetBackupTo(_SetBackupTo.Count - 1).SelectedPage(SetBackupTo.SetBackupTo.enmPage.eBackupToMedia, False) Then Return

                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eBackupToMedia)
                    If tPath.StartsWith("\\") Then Call btnComm32.PerformClick()

                Case SetBackupTo.SetBackupTo.enmPage.eBackupToMedia

                    Dim i As Integer
                    ' Stops at Count - 2 so the wizard in progress, the last entry, is not
                    ' compared with itself. This relies on earlier _SetBackupTo entries matching
                    ' tSeparateFile by index. With three controls, only indexes 0 and 1 are
                    ' checked.
                    For i = 0 To _SetBackupTo.Count - 2

                        If _SettingMain.tSeparateFile(i).BackupToFolder.ToLower = _SetBackupTo(_SetBackupTo.Count - 1).GetPathTo.ToLower Then

                            System.Windows.Forms.MessageBox.Show(Me, "すでに同一のバックアップ先がバックアップ先として使用されています。" & vbCrLf & _
                                                                 "別のフォルダか、ドライブを選択して下さい。", _
                                                                 "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return
                        End If

                    Next

                    '---以降の選択
                    If Not _SetBackupTo(_SetBackupTo.Count - 1).SelectedPage(SetBackupTo.SetBackupTo.enmPage.eSettingDataMedia, False) Then Return
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eSettingDataMedia)

                Case SetBackupTo.SetBackupTo.enmPage.eSettingDataMedia

                    '---以降の選択
                    If Not _SetBackupTo(_SetBackupTo.Count - 1).SelectedPage(SetBackupTo.SetBackupTo.enmPage.eModeSetTo, False) Then Return
                    ' Moves to the mode page, the last wizard page before the add is confirmed.
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eModeSetTo)

                Case SetBackupTo.SetBackupTo.enmPage.eModeSetTo

                    ' Final page: the destination is added only after this confirmation.
                    If MessageBox.Show(Me, "バックアップ先の追加を行います。", _
                                        "AirBack 確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then

                        Return

                    End If


                    ' GetAddData returns the separate-file settings the wizard collected for the
                    ' new destination.
                    Dim tClsSeparate As ReadWriteXML.ReadWriteConfigXML.clsSeparateFile = _SetBackupTo(_SetBackupTo.Count - 1).GetAddData

                    ' A False result means data at the destination was made with a different
                    ' compression or encryption method. The user must accept deleting it or cancel
                    ' the whole add.
                    If Not CheckDeleteOldBackupFolder(tClsSeparate) Then

                        If MessageBox.Show(Me, "圧縮暗号方式が異なるバックアップデータが存在します。" & vbCrLf & _
                                               "以前のデータは削除されます。", _
                                               "AirBack 注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then

                            Return

                        End If

                        Call DeleteOldBackup(tClsSeparate.BackupToFolder, Me, True, False)

                    End If


                    ' The main settings are initialized only when no destination exists yet, so
                    ' adding the first destination starts from defaults.
                    If _SettingMain.tSeparateFile Is Nothing OrElse _SettingMain.tSeparateFile.Count = 0 Then

                        _SettingMain.Initialize()

                    End If

                    ' A local destination is checked again because removable media may have been
                    ' unplugged while the wizard was open.
                    If Not tClsSeparate.BackupToFolder.StartsWith("\\") Then
                        If Not Directory.Exists(CommonVB.CommonFunc.AddFolderSlash(tClsSeparate.BackupToFolder)) Then
                            MessageBox.Show(Me, "設定中にメディアが抜かれた可能性があります。", _
                                               "AirBack 確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return
                        End If
                    End If

                    ' AddSeparateFile appends the destination. _SettingsSeparate is then grown to
                    ' the same count, so index n in both refers to the same destination.
                    _SettingMain.AddSeparateFile(tClsSeparate)

                    ReDim Preserve _SettingsSeparate(_SettingMain.tSeparateFile.Count - 1)
                    _SettingsSeparate(_SettingsSeparate.Length - 1) = New ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings
                    _SettingsSeparate(_SettingMain.tSeparateFile.Count - 1).Initialize(ReadWriteXML.ReadWriteConfigXML.enmMode.ForPC)

                    ' The media type comes from the path. Paths starting with "\\" are shares;
                    ' otherwise the drive type of the path root decides. For example, "F:\Data" on
                    ' a USB stick gives Removable and maps to eUsb.
                    Dim tMediaType As CommonVB.CommonFunc.enmMediaType = CommonVB.CommonFunc.enmMediaType.eOther
                    If tClsSeparate.BackupToFolder.StartsWith("\\") Then
                        tMediaType = CommonVB.CommonFunc.enmMediaType.eShare
                    Else
                        Dim tDrive As New DriveInfo(IO.Path.GetPathRoot(tClsSeparate.BackupToFolder))
                        Select Case tDrive.DriveType
                            Case DriveType.Removable : tMediaType = CommonVB.CommonFunc.enmMediaType.eUsb
                            Case DriveType.Fixed : tMediaType = CommonVB.CommonFunc.enmMediaType.eHdd
                            Case DriveType.Network : tMediaType = CommonVB.CommonFunc.enmMediaType.eShare
                            Case Else : tMediaType = CommonVB.CommonFunc.enmMediaType.eOther
                        End Select
                    End If
                    _SettingsSeparate(_SettingMain.tSeparateFile.Count - 1).MediaType = tMediaType

                    '---設定ファイルの書込み処理

                    Dim tErrReason As String = "" '---エラー情報

                    ' On a failed write the new destination stays in memory but the tabs are not
                    ' finalized and the wizard remains on its last page.
                    If Not _RdWrSettingXML.Write(_SetPath, _SettingMain, _SettingsSeparate, tErrReason, False, -1) Then

                        MessageBox.Show(Me, "設定ファイルの書込みに失敗しました。" & vbCrLf & tErrReason, _
                                        "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, _
                                           DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                           System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                           System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", tErrReason, "", "")
                        Return

                    End If

                    ' The new tab is labelled with its folder and selected, so the SelectedIndex
                    ' used below refers to the new destination.
                    _TabPageManagerTo.ChangeAllVisible()
                    _TabPageManagerTo(_SetBackupTo.Count - 1).Text = tClsSeparate.BackupToFolder
                    _TabPageManagerTo.SelectedIndex = _TabPageManagerTo.Length - 1


                    _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, _
                                        DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.INFORMATION, _
                                        System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                        System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, _
                                        _SettingMain.tSeparateFile(_SetBackupTo.Count - 1).BackupToFolder, "バックアップ先情報追加", "", "")

                    ' After marking the new destination changed, the buttons return to the no-page
                    ' state and the new tab's control leaves the wizard.
                    _SetBackupTo(_SetBackupTo.Count - 1).SetChanged()
                    SetButtonSet3(SetBackupTo.SetBackupTo.enmPage.eNoPage)

                    _SetBackupTo(TabBackupTo.SelectedIndex).SelectedPage(SetBackupTo.SetBackupTo.enmPage.eNoPage, False)

                    ' Only after a destination is added successfully does the user get this prompt
                    ' to continue with the backup sources.
                    MessageBox.Show(Me, "引き続きバックアップ元の設定を行ってください。", "AirBack 情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End Select


        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, _
                                DateAndTime.Now, AccessLog.AccessLog.enmMessageLevel.ERR, _
                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, _
                "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    '---圧縮プロセスが異なる時それ以前のフォルダを削除するかチェックする
    Private Function CheckChangedCompressAndEncrypt2(ByRef listCheck As List(Of String)) As Boolean

        ' Walks every SetBackupFrom2 control in the source tabs and reads its list of entries
        ' whose compression or encryption changed. Each entry is split on "|", and field 1 selects
        ' the target base while field 2 is the source path. For each numbered generation folder
        ' that already holds that source, an entry is appended to listCheck. It returns True
        ' whenever it finishes.
        Try


            Dim tSourceType As CommonVB.CommonFunc.enmRX77SourceType = CommonVB.CommonFunc.enmRX77SourceType.eIF

            For Each c As GrapeCity.Win.Containers.GcTabPage In Me.TabBackupFrom.TabPages

                For Each c2 As Control In c.Controls

                    ' Controls are matched by their full type name; every other control in the tab
                    ' is skipped.
                    If c2.GetType.ToString <> "SetBackupFrom2.SetBackupFrom2" Then
                    Else

                        Dim tList As List(Of String) = DirectCast(c2, SetBackupFrom2.SetBackupFrom2).GetDiffListCompressAndEncrypt

                        If Not tList.Count > 0 Then
                        Else

                            For i As Integer = 0 To tList.Count - 1

                                Dim t() As String = tList(i).Split("|")

                                '---日付フォルダの確認

                                Dim s As String = t(2).Substring(0, 2)
                                ' A source path beginning with "\\" is a share; anything else is
                                ' treated as eIF, which changes the target base returned by
                                ' GetTargetBase.
                                If s = "\\" Then tSourceType = CommonVB.CommonFunc.enmRX77SourceType.eShare Else tSourceType = CommonVB.CommonFunc.enmRX77SourceType.eIF
                                Dim tTargetBase As String = GetTargetBase(tSourceType, t(1))
                                Dim tTargetNewest As String
                                ' Generation folders are named with two digits from "00" to "99",
                                ' so i2 = 7 checks "<base>\07\<mapped source>". Each of the 100
                                ' candidates is checked with the timeout.
                                For i2 As Integer = 0 To 99

                                    tTargetNewest = IO.Path.Combine(IO.Path.Combine(tTargetBase, i2.ToString("00")), _
                                                                    CommonVB.CommonFunc.ChangeShareToBackupPath(t(2)))
                                    If CommonVB.CommonFunc.directoryExistsWithTimeout(tTargetNewest, _TimeOut) Then

                                        ' Each hit joins the source type name, the folder restore
                                        ' type and the full folder path with "|", matching the "|"
                                        ' format split above.
                                        listCheck.Add(tSourceType.ToString & "|" & CommonVB.CommonFunc.enmRestoreType.Folder & "|" & tTargetNewest)

                                    End If

                                Next

                            Next

                        End If

                    End If

                Next

            Next

            Return True

        Catch ex As Exception
            ' Errors are rethrown as ApplicationException with this method's name appended, so the
            ' caller must catch them and no message box is shown here.
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function


End Class
