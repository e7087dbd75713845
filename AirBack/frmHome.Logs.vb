' Loads stored settings into the settings panel controls, checks backup schedules for missing
' weekdays, and fills the backup, restore and operation log viewers. SetCommon1Data and
' SetCommon2Data copy values from _SettingMain, the proxy settings and an ini file into controls,
' and the change handlers near the end then mark the matching option group in _isOptionChanged.
' PrepareLogBackupOrRestore and PrepareLogOperation scan _LogPath for dated files, fill the date
' combo boxes, and for backup and restore rebuild one UserStatusMonitor tab per destination
' folder. DispLogBackupOrRestore and DispLogOperation then show the records for one chosen date.
' Each method with a Try block logs a failure to _AccessLog and rethrows it as an
' ApplicationException with the method name appended.
Imports System.IO
Imports System.Reflection
Imports ReadWriteXML.ReadWriteConfigXML
Imports CommonVB
Imports CommonVB.CommonFunc
Imports GrapeCity.Win.Buttons

Partial Public Class frmHome
    Inherits System.Windows.Forms.Form


#Region "定義名：SetCommon1Data"
    '	機能：共通計算１用の値をセットする
    '	引数：なし
    '	戻値：なし
    '	備考：
    Private Sub SetCommon1Data()
        ' Any control whose value actually changes here raises an event handled by
        ' OptionZeroChanged, so the Common1 flag ends up set after loading unless the caller
        ' resets it.
        Try
            With modAirBack._SettingMain
                'パネル「設定」のコントロールに値をセットする

                '除外(Hidden)ファイルを検索対象としない
                chkBoxRejectHide.Checked = .IsRejectHideFile
                ' The two generation buttons always get opposite values, so exactly one of them is
                ' checked.
                Me.rdbGeneration1.Checked = .IsOneGeneration
                Me.rdbGeneration2.Checked = .IsOneGeneration = False
                'バックアップ比較オプションの設定
                If .CompareOption = 1 Then
                    ' Only CompareOption 1 checks the box; 0 or any other value clears it.
                    Me.chkBoxTimeStampFAT.Checked = True
                Else
                    Me.chkBoxTimeStampFAT.Checked = False
                End If

                '除外する拡張子の設定
                RichTxtRejectExt.Text = ""
                ' Builds one extension per line and skips entries that are blank after trimming.
                ' The kept entries themselves are not trimmed.
                Dim w_sData As String = ""
                For Each w_ExtName As String In .RejectExtName
                    If w_ExtName.Trim <> "" Then
                        w_sData &= w_ExtName & vbCrLf
                    End If
                Next
                If w_sData <> "" Then
                    Dim w_chars() As Char = vbCrLf.ToCharArray
                    ' TrimEnd with the CR and LF characters removes every trailing line break, so
                    ' {"tmp", " ", "bak"} becomes "tmp" & vbCrLf & "bak" with nothing after it.
                    ' When every entry is blank the box stays empty.
                    w_sData = w_sData.TrimEnd(w_chars)
                    RichTxtRejectExt.Text = w_sData
                End If
            End With

            ' The proxy fields are cleared first, so no stale values remain when the stored URL
            ' does not parse below.
            txtUser.Text = ""
            txtPass.Text = ""
            txtIP1.Text = ""
            txtIP2.Text = ""
            txtIP3.Text = ""
            txtIP4.Text = ""
            txtPort.Text = ""

            'レジストリから設定値を取得
            Dim w_UserID As String = ""
            Dim w_Password As String = ""
            Dim w_ProxyURL As String = ""
            Dim w_bolProxy As Boolean = False
            ' The user, password, URL and proxy flag are expected back through these four
            ' arguments. The defaults above remain if nothing is returned.
            modCommon.GetSettingProxy(w_UserID, w_Password, w_ProxyURL, w_bolProxy)

            If w_bolProxy = False And w_ProxyURL = "" Then
                rdbProxy1.Checked = True
            Else
                rdbProxy2.Checked = w_bolProxy
                rdbProxy3.Checked = Not (w_bolProxy)
            End If

            Dim wArrSplited() As String = Nothing
            wArrSplited = w_ProxyURL.Split(":"c)
            If wArrSplited IsNot Nothing AndAlso wArrSplited.Length = 2 Then
                txtPort.Text = wArrSplited(1)
                wArrSplited = wArrSplited(0).Split("."c)
                If wArrSplited IsNot Nothing AndAlso wArrSplited.Length = 4 Then
                    txtIP1.Text = wArrSplited(0)
                    txtIP2.Text = wArrSplited(1)
                    txtIP3.Text = wArrSplited(2)
                    txtIP4.Text = wArrSplited(3)
                End If
            End If

            ' The credentials are set whether or not the URL parsed.
            txtUser.Text = w_UserID
            txtPass.Text = w_Password

        Catch ex As Exception
            ' Only the message text is passed on. The rethrown exception's message ends with this
            ' method's name, so callers can tell which loader failed.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                       AccessLog.AccessLog.enmMessageLevel.ERR, _
                                       MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                       System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                       "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        End Try
    End Sub
#End Region

#Region "定義名：SetCommon2Data"
    '	機能：共通計算２用の値をセットする
    '	引数：なし
    '	戻値：なし
    '	備考：
    Private Sub SetCommon2Data()
        ' Every control set here is handled by OptionThreeChanged, so a real change in value marks
        ' Common2 as changed.
        Try
            Dim w_File As String
            Dim WorkArray() As String

            'パネル「設定」のコントロールに値をセットする

            txtSaveLogPath.Text = _LogPath
            ' NumericUpDown.Value and TrackBar.Value throw ArgumentOutOfRangeException when the
            ' stored number is outside the control's Minimum to Maximum range. The Catch below
            ' then logs and rethrows the error.
            nudSaveInterval.Value = _SettingMain.SaveLogInterval

            TrackBarLv.Value = _SettingMain.LogLevel
            'SplashScreenを表示するかを設定する

            'iniファイルの名称を取得
            Dim strCompanyNm As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\RI\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "\" & System.Environment.UserName
            ' The ini file sits in the common application data folder, under a fixed subfolder,
            ' then a folder named after the executable, then the current Windows user name, and is
            ' named after the executable with ".ini". A missing Splash/Set value reads as 0 and
            ' leaves the box unchecked. Only the value 1 checks it.
            w_File = IO.Path.Combine(strCompanyNm, System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".ini")
            If ReadIntegerFromIni(w_File, "Splash", "Set", 0) = 1 Then
                chbDispSplash.Checked = True
            Else
                chbDispSplash.Checked = False
            End If

            ' The check is on _SettingsSeparate, but the values come from _SettingMain. The Else
            ' branch supplies fixed defaults instead.
            If modAirBack._SettingsSeparate IsNot Nothing Then
                '速度コントロールバーの設定
                If _SettingMain.BackupSpeed > 0 Then TrackBarSpeed.Value = _SettingMain.BackupSpeed
                TrackBarAutoCompleter.Value = _SettingMain.BackupSpeedAC
                'パネル「設定」ー設定画面２「定期削除の設定」
                chbRegularlyDelete.Checked = _SettingMain.periodicDelete
                ' The stored weekday must be a valid item index, or the assignment throws.
                cmbKickDelWeekday.SelectedIndex = _SettingMain.periodicDeleteWeekday
                ' Expects "HH:mm". "03:30" gives "03" and "30". Any value without exactly one
                ' colon falls back to "00" and "00".
                WorkArray = Split(_SettingMain.periodicDeleteTime, ":")
                If WorkArray IsNot Nothing AndAlso WorkArray.Length = 2 Then
                    cmbKickDelHour.Text = WorkArray(0)
                    cmbKickDelMinute.Text = WorkArray(1)
                Else
                    cmbKickDelHour.Text = "00"
                    cmbKickDelMinute.Text = "00"
                End If
            Else
                '個別設定のデータがない場合
                TrackBarSpeed.Value = 3
                TrackBarAutoCompleter.Value = 2
                chbRegularlyDelete.Checked = True
                ' By default the last entry in the weekday list is selected.
                cmbKickDelWeekday.SelectedIndex = cmbKickDelWeekday.Items.Count - 1
                cmbKickDelHour.Text = "00"
                cmbKickDelMinute.Text = "00"
            End If

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        End Try
    End Sub
#End Region

#Region "定義名：CheckSchedule"
    '	機能：曜日指定がある場合、少なくとも1つの曜日が指定されているかをチェック
    '	引数：index			チェック対象のindex
    '	戻値：True			OK, False		曜日指定がない
    '	備考：(1)全てのスケジュールのBackupMode Index==enmBackupMode.Dayでの曜日指定のDataをチェック
    Private Function CheckSchedule(ByVal index As Integer) As Boolean
        ' Returns False at the first qualifying entry that has no weekday. It returns True when
        ' none fail, including when the list is empty.
        Dim w_SeparateSettings As clsSeparateSettings

        Try
            ' index selects which backup source's per-setting list is checked.
            w_SeparateSettings = _SetBackupFrom2(index).GetSeparateSettings
            For w_Index As Integer = 0 To w_SeparateSettings.tSetting.Count - 1
                Select Case w_SeparateSettings.tSetting(w_Index).BackupKind
                    ' This empty Case lets full, partial and difference backups fall through to
                    ' the weekday test. Every other kind is skipped.
                    Case enmBackupKind.ProcFullBackup, enmBackupKind.ProcPartialBackup, enmBackupKind.ProcDifferenceBackup

                    Case Else
                        Continue For

                End Select
                ' Only entries in day mode need a weekday. Other modes pass.
                If w_SeparateSettings.tSetting(w_Index).BackupMode = enmBackupMode.Day Then
                    If CheckDayOfWeek(w_SeparateSettings.tSetting(w_Index).DayOfWeek) = False Then Return False
                End If
            Next
            Return True

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        End Try
    End Function
#End Region

#Region "定義名：CheckDayOfWeek"
    '	機能：曜日指定がある場合、少なくとも1つの曜日が指定されているかをチェック
    '	引数：DayOfWeek		対象曜日のList
    '	戻値：False			曜日指定がない場合
    '	備考：
    Private Function CheckDayOfWeek(ByVal DayOfWeek() As List(Of String)) As Boolean
        ' Adds the item counts of every list in the array. Counts of 0, 2 and 0 total 2 and return
        ' True. An empty array totals 0 and returns False. A Nothing element throws and is
        ' rethrown through the Catch.
        Dim w_WeekItemCount As Integer
        Try
            '対象曜日のアイテム数は？
            w_WeekItemCount = 0
            For Index As Integer = 0 To DayOfWeek.Length - 1
                w_WeekItemCount += DayOfWeek(Index).Count
            Next
            If w_WeekItemCount = 0 Then Return False
            Return True

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        End Try
    End Function
#End Region

#Region "定義名：GetEnmRx77SourceType"
    '	機能：RX77/kの引数として正しいソースタイプを返す
    '	引数：index		連番
    '	戻値：RX77/kの引数として正しいソースタイプ
    '	備考：
    Private Function GetEnmRx77SourceType(ByVal index As Integer) As enmRX77SourceType
        ' Maps positions 0 to 7 to enumeration members in a fixed order, so the order here must
        ' match the list the index comes from. Any other index falls out of the Select and returns
        ' the enumeration's default value.
        Select Case index
            Case 0
                Return enmRX77SourceType.HGA_Corp
            Case 1
                Return enmRX77SourceType.Twinhead
            Case 2
                Return enmRX77SourceType.ASUS
            Case 3
                Return enmRX77SourceType.CASIO
            Case 4
                Return enmRX77SourceType.NECPC8
            Case 5
                Return enmRX77SourceType.NECPC9
            Case 6
                Return enmRX77SourceType.HITACHI
            Case 7
                Return enmRX77SourceType.HP
        End Select
    End Function
#End Region


#Region "定義名：ProcCommPrev"
    '	機能：月遷移、<<ボタンのクリックのイベント
    '	引数：cmbTmp			月の選択リスト
    '	戻値：なし
    '	備考：
    Private Sub ProcCommPrev(ByVal btnPrev As GcButton, ByVal btnNext As GcButton, ByVal cmbTmp As ComboBox)
        ' Steps back one item and stops at index 0. Prev is disabled on the first item and Next is
        ' always re-enabled. With an empty list SelectedIndex stays -1, so both buttons end up
        ' enabled. Changing SelectedIndex raises the combo's SelectedIndexChanged event.
        Try
            'インデックスを一つ減らす
            If cmbTmp.SelectedIndex > 0 Then cmbTmp.SelectedIndex -= 1
            'ボタンの制御
            If cmbTmp.SelectedIndex = 0 Then
                btnPrev.Enabled = False
            Else
                btnPrev.Enabled = True
            End If
            btnNext.Enabled = True

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of ProcCommPrev. It steps forward one item, stops at the last index, disables Next
    ''' there and always re-enables Prev. With an empty list, -1 equals Count - 1, so Next is
    ''' disabled and Prev enabled.
    ''' </summary>
    Private Sub ProcCommNext(ByVal btnNext As GcButton, ByVal btnPrev As GcButton, ByVal cmbTmp As ComboBox)
        Try
            'インデックスを一つ増やす
            If cmbTmp.SelectedIndex < (cmbTmp.Items.Count - 1) Then cmbTmp.SelectedIndex += 1
            'ボタンの制御
            If cmbTmp.SelectedIndex = (cmbTmp.Items.Count - 1) Then
                btnNext.Enabled = False
            Else
                btnNext.Enabled = True
            End If
            btnPrev.Enabled = True

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        End Try
    End Sub
#End Region

#Region "定義名：PrepareLogBackupOrRestore"
    '	機能：バックアップまたはリストアのログファイルのリストをセットする
    '	引数：eLogMode			ログモード
    '	戻値：なし
    '	備考：(1)バックアップ、リストアで使用。スレッドランからも呼ばれる
    Private Sub PrepareLogBackupOrRestore(ByVal eLogMode As enmLogMode)
        ' The order matters. It clears old dates and monitor data, collects dated files, disposes
        ' the old tabs, builds one monitor per entry in _SettingMain.tSeparateFile, and finally
        ' selects the newest date. Selecting the date comes last so that any handler for the
        ' selection change finds the new monitors in place.
        Dim Di As DirectoryInfo
        Dim tDateList As List(Of String) = New List(Of String)
        Try
            Dim File As FileInfo

            'ステータスデータのクリア
            Select Case eLogMode
                Case enmLogMode.Backup
                    Me.cmbPanel7SelectDay.Items.Clear()
                    If _StatusMonitorBk IsNot Nothing Then
                        For Index As Integer = 0 To _StatusMonitorBk.Length - 1
                            _StatusMonitorBk(Index).ClearData()
                        Next
                    End If
                Case enmLogMode.Restore
                    Me.cmbPanel8SelectDay.Items.Clear()
                    If _StatusMonitorRt IsNot Nothing Then
                        For Index As Integer = 0 To _StatusMonitorRt.Length - 1
                            _StatusMonitorRt(Index).ClearData()
                        Next
                    End If
            End Select

            ' GetFiles lists only the top level of the log folder, not its subfolders.
            Di = New DirectoryInfo(_LogPath.AddFolderSlash)
            For Each File In Di.GetFiles
                '拡張子が「.status」のファイルが対象
                If Path.GetExtension(File.Name).ToLower = ".status" Then
                    Select Case eLogMode
                        Case enmLogMode.Backup
                            ' The extension test compares in lower case, but the "bk_" or "rt_"
                            ' prefix must match case exactly. A name with a ".status" extension
                            ' has at least seven characters, so Substring(0, 3) always has enough
                            ' to read. The stem left after removing the prefix is expected to
                            ' start with yyyyMMdd.
                            If File.Name.Substring(0, 3) = "bk_" Then tDateList.Add(Path.GetFileNameWithoutExtension(File.Name).Replace("bk_", ""))
                        Case enmLogMode.Restore
                            If File.Name.Substring(0, 3) = "rt_" Then tDateList.Add(Path.GetFileNameWithoutExtension(File.Name).Replace("rt_", ""))
                    End Select
                End If
            Next

            'ファイルリストをソート
            tDateList.Sort()
            '日付コントロールにログの実施日付の値をセットする
            For Each item As String In tDateList
                'ログファイルの数分ループ
                Select Case eLogMode
                    Case enmLogMode.Backup
                        ' Turns a stem such as "yyyyMMdd" into "yyyy/MM/dd". A stem shorter than
                        ' eight characters makes Substring throw, which aborts the whole refresh
                        ' through the Catch. Sorting fixed-width digit strings beforehand puts the
                        ' dates in chronological order.
                        Me.cmbPanel7SelectDay.Items.Add(item.Substring(0, 4) & "/" & item.Substring(4, 2) & "/" & item.Substring(6, 2))
                    Case enmLogMode.Restore
                        Me.cmbPanel8SelectDay.Items.Add(item.Substring(0, 4) & "/" & item.Substring(4, 2) & "/" & item.Substring(6, 2))
                End Select
            Next

            '①パネル「５－１バックアップ」-Tab「終了した処理」を初期化
            '②パネル「５－１バックアップ」-Tab「現在の処理」の各Tabの選択ボックスの内容を初期化
            '         （「現在の処理」自体はここで行ってはいけない）
            '③パネル「６－１リストア」-Tab「終了した処理」を初期化
            '④パネル「６－１リストア」-Tab「現在の処理」の各Tabの選択ボックスの内容を初期化
            '         （「現在の処理」自体はここで行ってはいけない）
            Select Case eLogMode
                Case enmLogMode.Backup
                    ' Pages are removed from last to first so the remaining indexes stay valid.
                    ' Disposing each page also disposes the monitor control placed on it.
                    For i As Integer = Me.TabControlLogBk.TabPages.Count - 1 To 0 Step -1
                        Dim w_OldPage As Control = Me.TabControlLogBk.TabPages(i)
                        Me.TabControlLogBk.TabPages.RemoveAt(i)
                        w_OldPage.Dispose()
                    Next
                Case enmLogMode.Restore
                    For i As Integer = Me.TabControlLogRt.TabPages.Count - 1 To 0 Step -1
                        Dim w_OldPage As Control = Me.TabControlLogRt.TabPages(i)
                        Me.TabControlLogRt.TabPages.RemoveAt(i)
                        w_OldPage.Dispose()
                    Next
            End Select

            Select Case eLogMode
                Case enmLogMode.Backup
                    ' The new array holds one slot per destination folder. With zero folders,
                    ' ReDim to -1 gives an empty array.
                    ReDim _StatusMonitorBk(_SettingMain.tSeparateFile.Count - 1)
                Case enmLogMode.Restore
                    ReDim _StatusMonitorRt(_SettingMain.tSeparateFile.Count - 1)
            End Select

            Dim w_StatusMonitor As UserStatusMonitor

            For i As Integer = 0 To _SettingMain.tSeparateFile.Count - 1
                ' Each monitor pairs the destination folder at i with _SettingsSeparate(i), so
                ' _SettingsSeparate must have at least as many entries as tSeparateFile.
                w_StatusMonitor = New UserStatusMonitor(eLogMode, _
                                                        _SettingMain.tSeparateFile(i).BackupToFolder, _
                                                        _SettingsSeparate(i).tSetting, _
                                                        _TimeOut)
                Select Case eLogMode
                    Case enmLogMode.Backup
                        Me.TabControlLogBk.TabPages.Add(New GrapeCity.Win.Containers.GcTabPage(_SettingMain.tSeparateFile(i).BackupToFolder))
                        ' TabPages(i) is the page just added, because all pages were removed
                        ' above. The tab text is the destination folder.
                        Me.TabControlLogBk.TabPages(i).Controls.Add(w_StatusMonitor)
                        w_StatusMonitor.Parent = Me.TabControlLogBk.TabPages(i)
                    Case enmLogMode.Restore
                        Me.TabControlLogRt.TabPages.Add(New GrapeCity.Win.Containers.GcTabPage(_SettingMain.tSeparateFile(i).BackupToFolder))
                        Me.TabControlLogRt.TabPages(i).Controls.Add(w_StatusMonitor)
                        w_StatusMonitor.Parent = Me.TabControlLogRt.TabPages(i)
                End Select
                ' Anchoring to all four sides makes the monitor resize with its tab page.
                w_StatusMonitor.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                w_StatusMonitor.DispRowHeader()
                Select Case eLogMode
                    Case enmLogMode.Backup
                        _StatusMonitorBk(i) = w_StatusMonitor
                    Case enmLogMode.Restore
                        _StatusMonitorRt(i) = w_StatusMonitor
                End Select
            Next

            '最新のステータスデータを表示
            Select Case eLogMode
                Case enmLogMode.Backup
                    If Me.cmbPanel7SelectDay.Items.Count > 0 Then
                        ' Selects the last item, which is the newest date after sorting. With no
                        ' dates, both navigation buttons are disabled so the user cannot step
                        ' through an empty list.
                        Me.cmbPanel7SelectDay.SelectedIndex = Me.cmbPanel7SelectDay.Items.Count - 1
                    Else
                        Me.btnPanel7Prev.Enabled = False
                        Me.btnPanel7Next.Enabled = False
                    End If
                Case enmLogMode.Restore
                    If Me.cmbPanel8SelectDay.Items.Count > 0 Then
                        Me.cmbPanel8SelectDay.SelectedIndex = Me.cmbPanel8SelectDay.Items.Count - 1
                    Else
                        Me.btnPanel8Prev.Enabled = False
                        Me.btnPanel8Next.Enabled = False
                    End If
            End Select
            tDateList = Nothing

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Finally
            tDateList = Nothing
            Di = Nothing
        End Try
    End Sub
#End Region


#Region "定義名：PrepareLogOperation"
    '	機能：全ての処理のログファイルのリストをセットする
    '	引数：なし
    '	戻値：なし
    '	備考：(1)下記のthreadから呼ばれる
    '            ・スレッドSaveLog
    Private Sub PrepareLogOperation()
        ' Collects files whose extension is ".log" and whose name contains "op_" anywhere, not
        ' only as a prefix. Every "op_" is then removed to leave the date stem, formatted below as
        ' yyyy/MM/dd. Stems shorter than eight characters throw, as in PrepareLogBackupOrRestore.
        Dim Di As DirectoryInfo
        Dim tDateList As List(Of String) = New List(Of String)
        Try
            Dim File As FileInfo

            cmbPanel9SelectDay.Items.Clear()
            Di = New DirectoryInfo(_LogPath.AddFolderSlash)
            For Each File In Di.GetFiles
                '拡張子が「.log」で、名前に「op_」を含むファイルが対象
                If Path.GetExtension(File.Name).ToLower = ".log" AndAlso File.Name.IndexOf("op_") >= 0 Then
                    tDateList.Add(Path.GetFileNameWithoutExtension(File.Name).Replace("op_", ""))
                End If
            Next
            'ファイルリストをソート
            tDateList.Sort()
            '日付コントロールにログの実施日付の値をセットする
            For Each item As String In tDateList
                'ログファイルの数分ループ
                cmbPanel9SelectDay.Items.Add(item.Substring(0, 4) & "/" & item.Substring(4, 2) & "/" & item.Substring(6, 2))
            Next

            '最新のステータスデータを表示
            If Me.cmbPanel9SelectDay.Items.Count > 0 Then
                ' Selecting the newest date raises SelectedIndexChanged. With no files, both
                ' navigation buttons are disabled.
                Me.cmbPanel9SelectDay.SelectedIndex = Me.cmbPanel9SelectDay.Items.Count - 1
            Else
                Me.btnPanel9Prev.Enabled = False
                Me.btnPanel9Next.Enabled = False
            End If

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Finally
            tDateList = Nothing
            Di = Nothing
        End Try
    End Sub
#End Region


#Region "定義名：DispLogBackupOrRestore"
    '	機能：バックアップまたはリストアの指定された実施日付のログデータを表示する
    '	引数：eLogMode			ログモード
    '         dtDisp               表示日付
    '	戻値：なし
    '	備考：
    Private Sub DispLogBackupOrRestore(ByVal eLogMode As enmLogMode, ByVal dtDisp As Date)
        ' Relies on PrepareLogBackupOrRestore having already built _StatusMonitorBk or
        ' _StatusMonitorRt with one monitor per entry of tSeparateFile. Monitor i is refreshed for
        ' folder i on the given date.
        Try
            Select Case eLogMode
                Case enmLogMode.Backup
                    For i As Integer = 0 To _SettingMain.tSeparateFile.Count - 1
                        _StatusMonitorBk(i).SetData(eLogMode, dtDisp, _SettingMain.tSeparateFile(i).BackupToFolder)
                    Next
                Case enmLogMode.Restore
                    For i As Integer = 0 To _SettingMain.tSeparateFile.Count - 1
                        _StatusMonitorRt(i).SetData(eLogMode, dtDisp, _SettingMain.tSeparateFile(i).BackupToFolder)
                    Next
            End Select

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        End Try
    End Sub
#End Region


#Region "定義名：DispLogOperation"
    '	機能：全ての処理の指定された実施日付のログデータを表示する
    '	引数：dtDisp             表示日付
    '         ListViewTmp          操作パネルのListView
    '	戻値：なし
    '	備考：
    Private Sub DispLogOperation(ByVal dtDisp As Date, ByVal ListViewTmp As ListView)
        Try
            Dim pointer As Integer
            Dim wRunTimeMessage As String
            Dim w_LogBuff() As AccessLog.AccessLog.typLogRecordVar = Nothing

            ' Reads every operation log record for the date key yyyyMMdd into w_LogBuff. A day
            ' with no log leaves the buffer Nothing or empty, and the list is just cleared.
            _AccessLog.ReadLogVar(AccessLog.AccessLog.enmLogKind.OPERATION, 0, w_LogBuff, 0, -1, dtDisp.ToString("yyyyMMdd"), "")
            ' Layout is suspended while rows are added and resumed on both the normal path and the
            ' error path.
            Me.SuspendLayout()
            'バッファの全クリア
            ListViewTmp.Items.Clear()
            If w_LogBuff Is Nothing OrElse w_LogBuff.Length = 0 Then
                'ログがない場合は表示しない
            Else
                pointer = 0
                wRunTimeMessage = ""
                ' Walks the buffer from its end, so the last record read appears as the first row.
                ' Because the list was cleared, pointer always equals the index of the row just
                ' added.
                For i As Integer = w_LogBuff.Length - 1 To 0 Step -1
                    '最終行から表示
                    With ListViewTmp
                        .Items.Add(ChgMsgLevelToString(w_LogBuff(i).MessageLevel, ""))
                        ' The image index is the message level itself, so the ListView's image
                        ' list must be ordered by level value.
                        .Items(pointer).ImageIndex = w_LogBuff(i).MessageLevel
                        .Items(pointer).SubItems.Add(w_LogBuff(i).DateEvent)
                        wRunTimeMessage = ""
                        ' A nonzero runtime error code adds the system's text for that code after
                        ' the source file name. A zero code leaves only the file name.
                        If CInt(w_LogBuff(i).RunTimeErrCode) <> 0 Then
                            wRunTimeMessage = _AccessLog.GetCodeToMsgFromOS(w_LogBuff(i).RunTimeErrCode)
                        End If
                        .Items(pointer).SubItems.Add(w_LogBuff(i).SrcFileName & " " & wRunTimeMessage)
                    End With
                    pointer += 1
                Next
            End If
            Me.ResumeLayout()

        Catch ex As Exception
            Me.ResumeLayout()
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, DateAndTime.Now, _
                                        AccessLog.AccessLog.enmMessageLevel.ERR, _
                                        MethodInfo.GetCurrentMethod.DeclaringType.Name, _
                                        System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, 0, _
                                        "", ex.Message, "", "")
            Throw New System.ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod.Name)

        End Try
    End Sub
#End Region


#Region "定義名：OptionZeroChanged, OptionThreeChanged, txtPassword_KeyPress, txtPassword_PreviewKeyDown"
    '	機能：コントロールの操作にかかわるイベント
    '	引数：なし
    '	戻値：なし
    '	備考：
    Private Sub OptionZeroChanged(sender As Object, e As EventArgs) Handles chkBoxRejectHide.CheckedChanged, rdbGeneration1.CheckedChanged, rdbGeneration2.CheckedChanged, chkBoxTimeStampFAT.CheckedChanged, RichTxtRejectExt.TextChanged, _
                rdbProxy1.CheckedChanged, rdbProxy2.CheckedChanged, rdbProxy3.CheckedChanged, txtIP1.TextChanged, txtIP2.TextChanged, txtIP3.TextChanged, txtIP4.TextChanged, txtPort.TextChanged, txtUser.TextChanged, txtPass.TextChanged
        ' Every control in the first settings group sets the Common1 flag on any change, including
        ' changes made when SetCommon1Data loads the controls.
        _isOptionChanged(eIsOption.Common1) = True
    End Sub
    Private Sub OptionThreeChanged(sender As Object, e As EventArgs) Handles txtSaveLogPath.TextChanged, nudSaveInterval.ValueChanged, TrackBarLv.ValueChanged, chbDispSplash.CheckedChanged, TrackBarSpeed.ValueChanged, _
                TrackBarAutoCompleter.ValueChanged, chbRegularlyDelete.CheckedChanged, cmbKickDelWeekday.SelectedIndexChanged, cmbKickDelHour.TextChanged, cmbKickDelMinute.TextChanged
        ' Same for the second settings group and the Common2 flag, set by every change made in
        ' SetCommon2Data.
        _isOptionChanged(eIsOption.Common2) = True
    End Sub
    Private Sub txtPassword_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        'パスワードコントロールの反応
        Dim w_SenderStr As String = CType(sender, TextBox).Text
        ' Text made up only of character code 1 is cleared before the key is processed, so the
        ' typed character starts a new value instead of being added to the filler. Empty text also
        ' matches, and clearing it has no effect.
        If New String(ChrW(1), w_SenderStr.Length) = w_SenderStr Then
            CType(sender, TextBox).Text = ""
        End If
    End Sub
    'Deleteキー押下時
    Private Sub txtPassword_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs)
        Dim w_SenderStr As String = CType(sender, TextBox).Text
        ' Pressing Delete on such a filler value clears all of it at once instead of removing one
        ' character.
        If e.KeyCode = Keys.Delete AndAlso New String(ChrW(1), w_SenderStr.Length) = w_SenderStr Then
            CType(sender, TextBox).Text = ""
        End If
    End Sub
#End Region

End Class
