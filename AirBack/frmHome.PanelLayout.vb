' Drives the main form's left-side navigation and its log and backup tab panels. Date combo boxes
' and the prev/next buttons pass the selected item to the log display routines. Column clicks sort
' a log list once. ChangeButtonLayout puts every navigation button back to its off image and its
' DPI-scaled saved position, then highlights the chosen button and opens its sub-button container,
' pushing the buttons below it down. The backup source and destination tab pages are built from
' per-file records, with one user control hosted per tab. Errors are written to _AccessLog; event
' handlers then show a message box, while helpers rethrow an ApplicationException to their caller.
Imports CommonVB
Imports CommonVB.CommonFunc
Imports ReadWriteXML
Imports ReadWriteXML.ReadWriteConfigXML
Imports System.IO
Imports GrapeCity.Win.Containers

Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region "フィールド宣言"

#End Region

#Region " ログ関連処理"

    ''' <summary> 日付が選択されたときの処理 </summary>
    Private Sub cmbPanel8SelectDay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPanel8SelectDay.SelectedIndexChanged

        ' The selected item itself is passed as the day, together with the restore log mode.
        DispLogBackupOrRestore(CommonVB.CommonFunc.enmLogMode.Restore, cmbPanel8SelectDay.Items(cmbPanel8SelectDay.SelectedIndex))

    End Sub

    ''' <summary>リストアログパネルでの前へ、次へボタンが押されたときの処理</summary>
    Private Sub btnPanel9PrevNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPanel9Prev.Click, btnPanel9Next.Click

        ' The handler is shared by both buttons, so sender identity picks the direction. The
        ' pressed button is passed first, and the opposite button and the day combo box follow it.
        Try

            '前へが押されたとき
            If True = (sender Is btnPanel9Prev) Then
                ProcCommPrev(btnPanel9Prev, btnPanel9Next, cmbPanel9SelectDay)

                '次へが押されたとき
            ElseIf True = (sender Is btnPanel9Next) Then
                ProcCommNext(btnPanel9Next, btnPanel9Prev, cmbPanel9SelectDay)

            End If

        Catch ex As Exception
            ' The exception is logged and shown here and not rethrown, so a failure never escapes
            ' the click event.
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary> ListView のコラムクリック時の処理 </summary>
    Private Sub ListViewPanelLog_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)

        ' The method has no Handles clause, so it runs only for ListViews it is attached to at run
        ' time. Every attached list shares the one _ListViewSortOrder field.
        Dim eEnmSort As CommonVB.ListViewItemComparer.enmSortItem

        Try

            ' Toggles the shared direction. The first click from None gives Descending. After
            ' that, clicks alternate: None → Descending → Ascending → Descending. The direction is
            ' not reset when a different column is clicked.
            Select Case _ListViewSortOrder
                Case SortOrder.None
                    _ListViewSortOrder = SortOrder.Descending

                Case SortOrder.Ascending
                    _ListViewSortOrder = SortOrder.Descending

                Case SortOrder.Descending
                    _ListViewSortOrder = SortOrder.Ascending
            End Select

            ' Column index 1 is compared as a date. Every other column, including 0, is compared
            ' as text.
            Select Case e.Column
                Case 1
                    eEnmSort = CommonVB.ListViewItemComparer.enmSortItem.Date

                Case Else
                    eEnmSort = CommonVB.ListViewItemComparer.enmSortItem.txt

            End Select

            'ListViewItemSorterプロパティに、  
            '並び替えに使用するIComparerインターフェイスを実装したオブジェクトを指定する  
            CType(sender, ListView).ListViewItemSorter = New CommonVB.ListViewItemComparer(e.Column, _ListViewSortOrder, eEnmSort)

            ' ListViewItemSorter プロパティ値をNothing(何も指定しない値)に戻します。
            CType(sender, ListView).ListViewItemSorter = Nothing

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message, "", "")
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod.Name & vbNewLine & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary> 日付が選択されたときの処理 </summary>
    Private Sub cmbPanel9SelectDay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPanel9SelectDay.SelectedIndexChanged

        ' The selected combo item is passed as the day, with ListViewPanel9 as the list to fill.
        ' There is no Try block here, so any exception from the display routine leaves this
        ' handler unhandled.
        DispLogOperation(cmbPanel9SelectDay.Items(cmbPanel9SelectDay.SelectedIndex), ListViewPanel9)

    End Sub

#End Region

#Region " パネル表示"

    ''' <summary>
    ''' ボタンのレイアウト変更返信
    ''' </summary>
    ''' <param name="btnTmp">左ボタン</param>
    Private Sub ChangeButtonLayout(ByVal btnTmp As Panel)

        ' Declared and set to Nothing but not read anywhere in this method.
        Dim btnTmpPanel() As Panel

        Try

            btnTmpPanel = Nothing

            ' Step 1 resets every navigation button to its off image and clears every marker bar.
            ' Only the selected entry is switched back on in the Select Case below, so exactly one
            ' button appears active.
            btnPnlHome.BackgroundImage = My.Resources.ホームoff
            btnPnlBackup.BackgroundImage = My.Resources.バックアップoff
            btnPnlRestore.BackgroundImage = My.Resources.リストアoff
            btnPnlOption.BackgroundImage = My.Resources.オプションoff
            btnPnlLog.BackgroundImage = My.Resources.ステータス_ログoff
            btnPnlSupport.BackgroundImage = My.Resources.サポートoff
            btnPnlImageBackup.BackgroundImage = My.Resources.リカバリーoff

            picBarVertical1.BackColor = Color.Transparent
            picBarVertical2.BackColor = Color.Transparent
            picBarVertical3.BackColor = Color.Transparent
            picBarVertical4.BackColor = Color.Transparent
            picBarVertical5.BackColor = Color.Transparent
            picBarVertical6.BackColor = Color.Transparent
            picBarVertical7.BackColor = Color.Transparent

            ' A temporary Graphics object is created only to read the screen DPI, and it is
            ' disposed at once. 96 DPI is the unscaled base, so 144 DPI gives a factor of 1.5.
            Dim oTmp As Graphics = CreateGraphics()
            Dim fScalingRateX As Double = (oTmp.DpiX / 96)   'スケール変更用の倍率
            Dim fScalingRateY As Double = (oTmp.DpiY / 96)   'スケール変更用の倍率
            oTmp.Dispose()

            ' Positions always start from the saved settings and not from the current location.
            ' This undoes the downward shifts applied when a sub-container was last opened.
            ' Example: X = 5 at factor 1.5 gives 7.5, which rounds away from zero to 8.
            btnPnlHome.Location = New Point(CInt(Math.Round(My.Settings.LocationBtnHome.X * fScalingRateX, MidpointRounding.AwayFromZero)), CInt(Math.Round(My.Settings.LocationBtnHome.Y * fScalingRateY, MidpointRounding.AwayFromZero)))
            btnPnlBackup.Location = New Point(CInt(Math.Round(My.Settings.LocationBtnBackup.X * fScalingRateX, MidpointRounding.AwayFromZero)), CInt(Math.Round(My.Settings.LocationBtnBackup.Y * fScalingRateY, MidpointRounding.AwayFromZero)))
            btnPnlRestore.Location = New Point(CInt(Math.Round(My.Settings.LocationBtnRestore.X * fScalingRateX, MidpointRounding.AwayFromZero)), CInt(Math.Round(My.Settings.LocationBtnRestore.Y * fScalingRateY, MidpointRounding.AwayFromZero)))
            btnPnlOption.Location = New Point(CInt(Math.Round(My.Settings.LocationBtnOption.X * fScalingRateX, MidpointRounding.AwayFromZero)), CInt(Math.Round(My.Settings.LocationBtnOption.Y * fScalingRateY, MidpointRounding.AwayFromZero)))
            btnPnlLog.Location = New Point(CInt(Math.Round(My.Settings.LocationBtnLog.X * fScalingRateX, MidpointRounding.AwayFromZero)), CInt(Math.Round(My.Settings.LocationBtnLog.Y * fScalingRateY, MidpointRounding.AwayFromZero)))
            btnPnlSupport.Location = New Point(CInt(Math.Round(My.Settings.LocationBtnSupport.X * fScalingRateX, MidpointRounding.AwayFromZero)), CInt(Math.Round(My.Settings.LocationBtnSupport.Y * fScalingRateY, MidpointRounding.AwayFromZero)))
            btnPnlImageBackup.Location = New Point(CInt(Math.Round(My.Settings.LocationBtnImageBackup.X * fScalingRateX, MidpointRounding.AwayFromZero)), CInt(Math.Round(My.Settings.LocationBtnImageBackup.Y * fScalingRateY, MidpointRounding.AwayFromZero)))

            ' The sub-buttons inside each container are also reset to their off images, so
            ' reopening a section never shows a stale highlight.
            btnSetBackup1.BackgroundImage = My.Resources.子_バックアップ元off
            btnSetBackup2.BackgroundImage = My.Resources.子_バックアップ先off

            btnSetCommon1.BackgroundImage = My.Resources.子_共通設定off
            btnSetCommon2.BackgroundImage = My.Resources.子_パフォーマンス設定off
            btnSetCommon3.BackgroundImage = My.Resources.子_レポートメールoff

            btnLogKind1.BackgroundImage = My.Resources.子_バックアップoff
            btnLogKind2.BackgroundImage = My.Resources.子_バックアップoff
            btnLogKind3.BackgroundImage = My.Resources.子_バックアップoff

            ' All three sub-containers and the dummy bar are hidden before the selected one is
            ' reopened. This prevents two sections from showing at once.
            ChgEnabledAndVisible(SplitContainerBackup, False)
            ChgEnabledAndVisible(SplitContainerCommon, False)
            ChgEnabledAndVisible(SplitContainerLog, False)
            picBarVerticalDummyL.Visible = False

            ' Select Case True runs the first branch whose reference comparison matches btnTmp. A
            ' panel that matches no branch leaves every button off.
            Select Case True

                Case btnTmp Is btnPnlHome
                    btnPnlHome.BackgroundImage = My.Resources.ホームon
                    picBarVertical1.BackColor = _ColorBar


                Case btnTmp Is btnPnlBackup
                    btnPnlBackup.BackgroundImage = My.Resources.バックアップon
                    picBarVertical2.BackColor = _ColorBar

                    ChgEnabledAndVisible(SplitContainerBackup, True)

                    ' The buttons below are stacked under the opened container. Example: Backup
                    ' Top 100 and Height 40 put the container at 140. A container Height of 200
                    ' then puts Restore at 140 + 200 + 10 = 350, and each following button sits
                    ' directly under the previous one.
                    SplitContainerBackup.Top = btnPnlBackup.Top + btnPnlBackup.Height
                    btnPnlRestore.Top = SplitContainerBackup.Top + SplitContainerBackup.Height + 10  'スプリットコンテナの選択が異なると差異があるため少し余分にとっておく
                    btnPnlOption.Top = btnPnlRestore.Top + btnPnlRestore.Height
                    btnPnlLog.Top = btnPnlOption.Top + btnPnlOption.Height
                    btnPnlSupport.Top = btnPnlLog.Top + btnPnlLog.Height
                    btnPnlImageBackup.Top = btnPnlSupport.Top + btnPnlSupport.Height

                    ' The dummy bar is sized and placed over the container's left edge, so the
                    ' marker runs down the full height of the open section.
                    picBarVerticalDummyL.Height = SplitContainerBackup.Height
                    picBarVerticalDummyL.Top = SplitContainerBackup.Top
                    picBarVerticalDummyL.Left = SplitContainerBackup.Left
                    picBarVerticalDummyL.Visible = True

                Case btnTmp Is btnPnlRestore

                Case btnTmp Is btnPnlOption
                    btnPnlOption.BackgroundImage = My.Resources.オプションon
                    picBarVertical4.BackColor = _ColorBar

                    ChgEnabledAndVisible(SplitContainerCommon, True)
                    ' Same stacking as the backup case, but only Log, Support and ImageBackup sit
                    ' below Option, so only those three move.
                    SplitContainerCommon.Top = btnPnlOption.Top + btnPnlOption.Height
                    btnPnlLog.Top = SplitContainerCommon.Top + SplitContainerCommon.Height + 10
                    btnPnlSupport.Top = btnPnlLog.Top + btnPnlLog.Height
                    btnPnlImageBackup.Top = btnPnlSupport.Top + btnPnlSupport.Height
                    picBarVerticalDummyL.Height = SplitContainerCommon.Height
                    picBarVerticalDummyL.Top = SplitContainerCommon.Top
                    picBarVerticalDummyL.Left = SplitContainerCommon.Left
                    picBarVerticalDummyL.Visible = True

                Case btnTmp Is btnPnlLog
                    btnPnlLog.BackgroundImage = My.Resources.ステータス_ログon
                    picBarVertical5.BackColor = _ColorBar

                    ChgEnabledAndVisible(SplitContainerLog, True)
                    ' For the Log section, only Support and ImageBackup lie below, so only they
                    ' are shifted.
                    SplitContainerLog.Top = btnPnlLog.Top + btnPnlLog.Height
                    btnPnlSupport.Top = SplitContainerLog.Top + SplitContainerLog.Height + 10
                    btnPnlImageBackup.Top = btnPnlSupport.Top + btnPnlSupport.Height
                    picBarVerticalDummyL.Height = SplitContainerLog.Height
                    picBarVerticalDummyL.Top = SplitContainerLog.Top
                    picBarVerticalDummyL.Left = SplitContainerLog.Left
                    picBarVerticalDummyL.Visible = True

                Case btnTmp Is btnPnlSupport
                    btnPnlSupport.BackgroundImage = My.Resources.サポートon
                    picBarVertical6.BackColor = _ColorBar

                Case btnTmp Is btnPnlImageBackup
                    btnPnlImageBackup.BackgroundImage = My.Resources.リカバリーon
                    picBarVertical7.BackColor = _ColorBar

            End Select

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message, "", "")
            ' Helpers rethrow instead of showing a dialog. The caller receives the original
            ' message with this method's name appended on a new line.
            Throw New ApplicationException(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

    ''' <summary>
    ''' ボタンスプリットコンテナの表示変更処理
    ''' </summary>
    ''' <param name="ControlTmp">対象コントロール</param>
    ''' <param name="IsTrue">表示、非表示の２値</param>
    Private Sub ChgEnabledAndVisible(ByVal ControlTmp As Control, ByVal IsTrue As Boolean)

        ' Enabled and Visible are always set together, so a hidden container also cannot take
        ' input.
        ControlTmp.Enabled = IsTrue
        ControlTmp.Visible = IsTrue

    End Sub

#End Region

#Region "バックアップ先設定パネル"

    ''' <summary> バックアップ元・先の共通設定ボタン </summary>
    Private Sub SetButtonSet3(ByVal eSet As SetBackupTo.SetBackupTo.enmPage)
        Try
            ' Stores the page in eButtonSet2, where other code can read which button set is
            ' showing. The enum's integer value selects a row of ButtonSet2, and columns 0 to 2
            ' give the three button captions.
            eButtonSet2 = eSet
            Dim iSet As Integer = eButtonSet2
            btnComm31.Text = ButtonSet2(iSet, 0)
            btnComm32.Text = ButtonSet2(iSet, 1)
            btnComm33.Text = ButtonSet2(iSet, 2)
            ' An empty caption both hides and disables its button. A page that defines only two
            ' captions therefore shows only two buttons.
            btnComm31.Enabled = btnComm31.Text <> ""
            btnComm31.Visible = btnComm31.Text <> ""
            btnComm32.Enabled = btnComm32.Text <> ""
            btnComm32.Visible = btnComm32.Text <> ""
            btnComm33.Enabled = btnComm33.Text <> ""
            btnComm33.Visible = btnComm33.Text <> ""

        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message, "", "")
            Throw New ApplicationException(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

    ''' <summary>
    ''' バックアップ先タブページのセット(起動時に一度のみ)
    ''' </summary>
    ''' <param name="SetBackupTo">セットするバックアップ先オブジェクト</param>
    ''' <param name="SeparateFile">分岐やコメント行を残す際に使われるXMLファイル情報(XMLに記入された項目をそのまま残したい場合にはこの情報を使う)</param>
    Private Sub SetPanelBackupTo(ByRef SetBackupTo As List(Of SetBackupTo.SetBackupTo), ByVal SeparateFile As List(Of clsSeparateFile))

        Try
            ' A Nothing list exits before any layout suspension or tab change. An empty list runs
            ' the loop zero times and shows no warning.
            If IsNothing(SeparateFile) Then Exit Sub

            Me.SuspendLayout()

            ' iNG acts as a flag, not a count: it is set to 1 on the first unreachable root. Any
            ' number of unreachable roots therefore produces a single warning after the loop.
            Dim iNG As Integer = 0
            Dim isReachable As Boolean = False

            For Each records In SeparateFile

                isReachable = True

                ' Only the drive root of the destination folder is probed, within _TimeOut. A root
                ' that fails the probe still gets a tab, but its control receives no record data.
                If directoryExistsWithTimeout(System.IO.Path.GetPathRoot(records.BackupToFolder), _TimeOut) = False Then
                    isReachable = False
                    iNG = 1

                End If

                ' The tab caption is the destination folder path.
                Dim tmpPage As New GrapeCity.Win.Containers.GcTabPage(records.BackupToFolder)

                _TabPageManagerTo.AddTabPage(tmpPage)

                Dim DispAddBackupTo As New SetBackupTo.SetBackupTo

                ' The control is kept hidden while it is built and reparented, then shown once at
                ' the end of the iteration.
                DispAddBackupTo.Visible = False

                If isReachable Then
                    DispAddBackupTo.PutAddData = records
                End If

                SetBackupTo.Add(DispAddBackupTo)

                ' The control is first added to the form's controls. Setting Parent below then
                ' moves it into the tab page.
                Me.Controls.Add(SetBackupTo(SetBackupTo.Count - 1))

                Dim MySingletonDrives As CommonVB.SingletonDrives = CommonVB.SingletonDrives.GetInstance

                Dim SetBackupToTmp As SetBackupTo.SetBackupTo
                SetBackupToTmp = SetBackupTo(SetBackupTo.Count - 1)
                SetBackupToTmp.InitControl(MySingletonDrives, _TimeOut, False, False)
                ' The last tab page is the one added earlier in this iteration. Tabs and controls
                ' stay paired by position because both are appended once per record.
                SetBackupToTmp.Parent = _TabPageManagerTo(_TabPageManagerTo.Length - 1)
                ' Controls created at startup open on the BackupSet page. Newly added tabs open on
                ' the Drive page instead.
                SetBackupToTmp.SelectedPage(Global.SetBackupTo.SetBackupTo.enmPage.BackupSet, False)
                SetBackupToTmp.Left = 20
                SetBackupToTmp.Top = 20
                SetBackupToTmp = Nothing

                DispAddBackupTo.Visible = True

            Next

            Me.ResumeLayout()

            If iNG > 0 Then
                ' The cursor is reset to the default so the warning is not shown under a wait
                ' cursor set by the caller.
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MessageBox.Show(Me, "バックアップ先が見つかりません。バックアップメディアを接続してください。", "AirBack 注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' Layout is resumed here too, so an exception mid-loop does not leave the form with
            ' layout suspended.
            Me.ResumeLayout()
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message, "", "")
            Throw New ApplicationException(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

    ''' <summary>バックアップ元タブページのセット(起動時に一度のみ)</summary>
    ''' <param name="SeparateFile">分岐やコメント行を残す際に使われるXMLファイル情報(XMLに記入された項目をそのまま残したい場合にはこの情報を使う)</param>
    Private Sub SetPanelBackupFrom(ByRef SetBackupFrom2 As List(Of SetBackupFrom2.SetBackupFrom2), ByVal SeparateFile As List(Of clsSeparateFile), ByVal SeparateSetting() As clsSeparateSettings)

        Try
            ' The method needs both lists and a non-empty file list; otherwise it returns without
            ' touching the existing tabs.
            If IsNothing(SeparateFile) OrElse IsNothing(SeparateSetting) Then Exit Sub
            If SeparateFile.Count = 0 Then Exit Sub

            Me.SuspendLayout()

            ' All existing source tabs are removed before the rebuild. The tab index is later
            ' taken from the control list's count, so that list must also start empty for tabs and
            ' controls to line up.
            TabBackupFrom.TabPages.Clear()

            ' iIndex pairs each file record with the setting at the same position. SeparateSetting
            ' needs at least as many entries as SeparateFile; otherwise an index error is rethrown
            ' from the Catch.
            Dim iIndex As Integer = -1
            For Each records In SeparateFile
                iIndex = iIndex + 1
                TabBackupFrom.TabPages.Add(New GrapeCity.Win.Containers.GcTabPage(records.BackupToFolder))

                Dim DispAddBackupFrom As New SetBackupFrom2.SetBackupFrom2

                DispAddBackupFrom.Visible = False

                ' Version 0 selects PC and 1 selects PCPro. Any other value leaves Act at the
                ' control's default.
                Select Case _enmProVersion
                    Case 0
                        DispAddBackupFrom.Act = Global.SetBackupFrom2.SetBackupFrom2.enmActMode.PC
                    Case 1
                        DispAddBackupFrom.Act = Global.SetBackupFrom2.SetBackupFrom2.enmActMode.PCPro
                End Select

                SetBackupFrom2.Add(DispAddBackupFrom)

                Me.Controls.Add(SetBackupFrom2(SetBackupFrom2.Count - 1))

                ' Each control receives the shared main settings, its own per-file setting, its
                ' file record and the timeout.
                SetBackupFrom2(SetBackupFrom2.Count - 1).InitControl(_SettingMain, SeparateSetting(iIndex), records, _TimeOut)

                With SetBackupFrom2(SetBackupFrom2.Count - 1)
                    .Parent = TabBackupFrom.TabPages(SetBackupFrom2.Count - 1)
                    .Left = 6
                    .Top = 6
                End With

                ' Fill docking sets the final bounds inside the tab page, overriding the Left and
                ' Top values set above.
                DispAddBackupFrom.Dock = DockStyle.Fill

                DispAddBackupFrom.Visible = True
            Next

            Me.ResumeLayout()

        Catch ex As Exception
            Me.ResumeLayout()
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message, "", "")
            Throw New ApplicationException(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    ''' <summary> 新しくタブ追加・バックアップ先 </summary>
    Private Sub AddTabForBackupTo()

        ' Every added tab gets the same fixed caption.
        Dim NewPage As New GrapeCity.Win.Containers.GcTabPage("新規追加")

        Try
            NewPage.BackColor = Color.Transparent
            ' The new page is appended to the destination tab manager, so the last index below is
            ' this page.
            _TabPageManagerTo.AddTabPage(NewPage)

            Dim DispAddBackupTo As New SetBackupTo.SetBackupTo
            Dim MySingletonDrives As CommonVB.SingletonDrives = CommonVB.SingletonDrives.GetInstance
            ' Unlike the startup build, this uses the form's _SetBackupTo list, and the control is
            ' not hidden while it is set up. No reachability check is made because no destination
            ' exists yet.
            _SetBackupTo.Add(DispAddBackupTo)
            Me.Controls.Add(_SetBackupTo(_SetBackupTo.Count - 1))

            ' The third argument is True here but False at startup, which distinguishes a newly
            ' added destination from a loaded one.
            _SetBackupTo(_SetBackupTo.Count - 1).InitControl(MySingletonDrives, _TimeOut, True, False)
            _SetBackupTo(_SetBackupTo.Count - 1).Parent = _TabPageManagerTo(_TabPageManagerTo.Length - 1)
            _SetBackupTo(_SetBackupTo.Count - 1).SelectedPage(SetBackupTo.SetBackupTo.enmPage.Drive, False)
            _SetBackupTo(_SetBackupTo.Count - 1).Left = 20
            _SetBackupTo(_SetBackupTo.Count - 1).Top = 20
            ' Selecting the last tab brings the new page to the front so it can be filled in
            ' straight away.
            _TabPageManagerTo.SelectedIndex = _TabPageManagerTo.Length - 1
        Catch ex As Exception
            _AccessLog.WriteLog(AccessLog.AccessLog.enmLogKind.OPERATION, Now(), AccessLog.AccessLog.enmMessageLevel.ERR, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, 0, 0, 0, "", ex.Message, "", "")
            Throw New ApplicationException(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub


#End Region

End Class
