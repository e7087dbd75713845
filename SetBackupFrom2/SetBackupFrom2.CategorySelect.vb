' Handles selection in the category tree and loads the chosen item's stored backup settings into
' the editing controls. BeforeSelect refills the backup-method combo for the node about to be
' selected, choosing the list by the parent node's text and, for any other parent, by _eModeAct.
' AfterSelect then shows or hides the settings panel and calls SearchSetting. SearchSetting maps
' the node to a kind and keyword through GetBackupKind, looks up the stored setting, and either
' passes it to SetSettings or applies fixed defaults. Because BeforeSelect runs first, every
' SelectedIndex set later indexes the list built for the new node. _isNoAction is raised while
' controls are filled in code and cleared afterward.
Option Explicit On
Option Strict On
Option Infer On
Imports CommonVB.CommonFunc
Imports ReadWriteXML.ReadWriteConfigXML

Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

#Region " Const/Private Variables "

    '項目コントロール

#End Region

#Region " キーワード選択時イベント "
    Private Sub TreeViewCategory_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewCategory.BeforeSelect
        Try
            ' A root node has no parent, so it must exit before e.Node.Parent is read below. Index
            ' -1 leaves all three combos with nothing selected.
            If e.Node.Level = 0 Then
                cmbBackupMethod.SelectedIndex = -1
                cmbDelMethod.SelectedIndex = -1
                cmbGeneration.SelectedIndex = -1
                Exit Sub
            End If
            ' Each branch clears Items and AutoCompleteCustomSource before refilling, so entries
            ' from the previously selected node never remain. Item arrays are cast to Object() for
            ' AddRange, while the autocomplete source takes its own string array.
            Select Case e.Node.Parent.Text
                Case "メール"
                    cmbBackupMethod.Items.Clear()
                    cmbBackupMethod.Items.AddRange(CType(BackUpMail, Object()))
                    cmbBackupMethod.AutoCompleteCustomSource.Clear()
                    cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemMail)
                Case "インターネット"
                    cmbBackupMethod.Items.Clear()
                    cmbBackupMethod.Items.AddRange(CType(BackUpInternet, Object()))
                    cmbBackupMethod.AutoCompleteCustomSource.Clear()
                    cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemInternet)
                Case "その他"
                    cmbBackupMethod.Items.Clear()
                    cmbBackupMethod.Items.AddRange(CType(BackUpSecretFolder, Object()))
                    cmbBackupMethod.AutoCompleteCustomSource.Clear()
                    cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemSecretFolder)
                ' Any parent not named above, including the library category, gets the folder list
                ' for the current mode. If _eModeAct is none of the four listed modes, the combo
                ' is left empty.
                Case Else
                    cmbBackupMethod.Items.Clear()
                    cmbBackupMethod.AutoCompleteCustomSource.Clear()
                    Select Case _eModeAct
                        Case enmActMode.PC, enmActMode.PCPro
                            cmbBackupMethod.Items.AddRange(CType(BackUpFolderPC, Object()))
                            cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemFolderPC)
                        Case enmActMode.FS, enmActMode.FSPro
                            cmbBackupMethod.Items.AddRange(CType(BackUpFolderFS, Object()))
                            cmbBackupMethod.AutoCompleteCustomSource.AddRange(BackUpItemFolderFS)
                    End Select
            End Select
        Catch ex As Exception
            ' The caption names the failing class and method through reflection, so the same
            ' handler text can be reused in every method.
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " キーワード選択 "
    Private Sub TreeViewCategory_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewCategory.AfterSelect
        Try
            ' A root node only shows the prompt label. A child node has its inputs enabled before
            ' SearchSetting runs, so whatever SetSettings sets afterward wins on the same
            ' controls.
            If e.Node.Level = 0 Then
                PanelSetting.Visible = False
                lblMsg.Visible = True
            Else
                SetInputControlEnabled(True, e.Node)
                PanelSetting.Visible = True
                lblMsg.Visible = False
            End If
            ' Root nodes stop here, so SearchSetting and GetBackupKind only ever receive nodes
            ' that have a parent.
            If e.Node.Parent Is Nothing Then Exit Sub
            SearchSetting(e.Node)

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " 設定検索 "
    ''' <summary>
    ''' 設定検索
    ''' </summary>
    ''' <param name="node"></param>
    ''' <remarks></remarks>
    Private Sub SearchSetting(ByVal node As TreeNode)
        Try
            Dim enumBackupKind As enmBackupKind
            Dim keywordno As Integer
            Dim keyword As String = ""
            Call GetBackupKind(node, enumBackupKind, keyword)
            '親は除外
            If enumBackupKind = enmBackupKind.NULL Or keyword = "" Then
                Exit Sub
            End If
            Dim IsDefault As Boolean = False

            Dim tReadSetting As clsSetting
            ' Only folder sources (LD) are looked up by keyword, which is the node's Name.
            ' Category kinds such as OE are identified by the kind alone, so "" is passed.
            tReadSetting = SearchSettingByBackupKind(enumBackupKind, keywordno, If(enumBackupKind = enmBackupKind.LD, keyword, ""))
            If tReadSetting IsNot Nothing Then
                '設定情報をTextに設定
                SetSettings(tReadSetting)
            Else
                ' 設定無しの挙動
                _isNoAction = True
                ' With no stored setting, method index 0, generation index 1 and delete index 1
                ' are applied, and the save/delete group is disabled. Setting these indices inside
                ' the _isNoAction bracket keeps the change handlers' side of it suppressed.
                cmbBackupMethod.SelectedIndex = 0
                cmbGeneration.SelectedIndex = 1
                cmbDelMethod.SelectedIndex = 1
                grpBoxSaveDel.Enabled = False
                chbLeaveGen.Checked = True
                chbVSS.Checked = False

                _isNoAction = False
            End If

        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " 設定項目共通設定処理 "
    ''' <summary>
    ''' 設定項目共通設定処理
    ''' </summary>
    ''' <param name="tSet"></param>
    ''' <remarks></remarks>
    Private Sub SetSettings(ByVal tSet As clsSetting)
        Try
            ' The flag is set for the whole load and is reset both after the With block and in the
            ' Catch, so an exception cannot leave it raised.
            _isNoAction = True
            With tSet

                ' Cleared first so that only the JustTime branches below write a schedule state.
                ' Every other mode shows an empty label.
                lblSchdule.Text = ""

                Select Case .BackupKind

                    ' Mail, browser and secret-folder kinds use the combo order NotBackUp 0,
                    ' JustTime 1, Interval 2, ContinueBackUp 3.
                    Case enmBackupKind.OE, enmBackupKind.OL, enmBackupKind.TB, enmBackupKind.WM, enmBackupKind.WL, enmBackupKind.BK,
                         enmBackupKind.EG, enmBackupKind.IE, enmBackupKind.GC, enmBackupKind.FF, enmBackupKind.SF

                        ' The interval is reset to 3 for every mode, and only the Interval branch
                        ' replaces it with the stored value. For example, a JustTime setting with
                        ' BackupInterval 10 still shows 3.
                        numUpDownInterval.Value = 3
                        chbVSS.Checked = tSet.IsVSS
                        Select Case .BackupMode
                            Case enmBackupMode.NotBackUp
                                cmbBackupMethod.SelectedIndex = 0
                                chbVSS.Enabled = False
                                chbVSS.Visible = False
                                chbCompress.Enabled = False
                                chbEncryption.Enabled = False
                            Case enmBackupMode.JustTime
                                cmbBackupMethod.SelectedIndex = 1

                                btnSchedule.Enabled = True
                                lblSchdule.Enabled = True
                                ' VSS visibility is only decided in the Pro modes and only when
                                ' BackupObject is not "SF". For Edge it appears only in PCPro, so
                                ' Edge under FSPro has the checkbox hidden.
                                If ((_eModeAct = enmActMode.PCPro) Or (_eModeAct = enmActMode.FSPro)) And tSet.BackupObject <> "SF" Then
                                    Select Case tSet.BackupKind
                                        Case enmBackupKind.EG
                                            chbVSS.Enabled = (_eModeAct = enmActMode.PCPro)
                                            chbVSS.Visible = (_eModeAct = enmActMode.PCPro)
                                        Case enmBackupKind.TB, enmBackupKind.BK,
                                             enmBackupKind.IE, enmBackupKind.GC, enmBackupKind.FF
                                            chbVSS.Enabled = False
                                            chbVSS.Visible = False
                                        Case Else
                                            chbVSS.Enabled = True
                                            chbVSS.Visible = True
                                    End Select
                                End If
                                chbCompress.Enabled = True
                                chbEncryption.Enabled = True
                                If .SchduleMode = 0 Then
                                    lblSchdule.Text = "設定無"
                                Else
                                    lblSchdule.Text = "設定有"
                                End If
                            Case enmBackupMode.Interval
                                cmbBackupMethod.SelectedIndex = 2
                                numUpDownInterval.Enabled = True
                                ' NumericUpDown.Value throws if the stored interval is outside the
                                ' control's Minimum–Maximum range. The Catch then reports it and
                                ' the remaining fields stay unloaded.
                                numUpDownInterval.Value = tSet.BackupInterval
                                lblInterval.Enabled = True
                                If ((_eModeAct = enmActMode.PCPro) Or (_eModeAct = enmActMode.FSPro)) And tSet.BackupObject <> "SF" Then
                                    Select Case tSet.BackupKind
                                        Case enmBackupKind.EG
                                            chbVSS.Enabled = (_eModeAct = enmActMode.PCPro)
                                            chbVSS.Visible = (_eModeAct = enmActMode.PCPro)
                                        Case enmBackupKind.TB, enmBackupKind.BK,
                                             enmBackupKind.IE, enmBackupKind.GC, enmBackupKind.FF
                                            chbVSS.Enabled = False
                                            chbVSS.Visible = False
                                        Case Else
                                            chbVSS.Enabled = True
                                            chbVSS.Visible = True
                                    End Select
                                End If
                                chbCompress.Enabled = True
                                chbEncryption.Enabled = True
                            Case enmBackupMode.ContinueBackUp
                                cmbBackupMethod.SelectedIndex = 3
                                ' Unlike JustTime and Interval, continuous backup hides VSS for
                                ' Edge too. Only kinds outside the listed group show it.
                                If ((_eModeAct = enmActMode.PCPro) Or (_eModeAct = enmActMode.FSPro)) And tSet.BackupObject <> "SF" Then
                                    Select Case tSet.BackupKind
                                        Case enmBackupKind.TB, enmBackupKind.BK, enmBackupKind.EG,
                                             enmBackupKind.IE, enmBackupKind.GC, enmBackupKind.FF
                                            chbVSS.Enabled = False
                                            chbVSS.Visible = False
                                        Case Else
                                            chbVSS.Enabled = True
                                            chbVSS.Visible = True
                                    End Select
                                End If
                                chbCompress.Enabled = True
                                chbEncryption.Enabled = True
                        End Select
                        ' IsDoAct False overrides the mode branch: the combo is forced back to
                        ' index 0 and the scheduling, compression and encryption inputs are
                        ' disabled. For example, a stored Interval setting that is inactive
                        ' displays as index 0. VSS is hidden here only in the Pro modes.
                        If tSet.IsDoAct = False Then
                            cmbBackupMethod.SelectedIndex = 0
                            btnSchedule.Enabled = False
                            numUpDownInterval.Enabled = False
                            lblInterval.Enabled = False
                            If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                chbVSS.Enabled = False
                                chbVSS.Visible = False
                            End If
                            chbCompress.Enabled = False
                            chbEncryption.Enabled = False
                            grpBoxSaveDel.Enabled = False
                        End If

                    ' Library kinds and folder sources (LD). Here the map is NotBackUp 0,
                    ' AllBackUp 1, JustTime 2, ContinueBackUp 3, except for the case below.
                    Case Else

                        ' Library and folder kinds disable the schedule button and script group up
                        ' front. Only the JustTime case re-enables them.
                        numUpDownInterval.Value = 3
                        chbVSS.Checked = tSet.IsVSS
                        btnSchedule.Enabled = False
                        lblSchdule.Enabled = False

                        grpBoxShell.Enabled = False
                        Select Case .BackupMode
                            Case enmBackupMode.NotBackUp
                                cmbBackupMethod.SelectedIndex = 0
                                If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                    chbVSS.Enabled = False
                                    chbVSS.Visible = False
                                End If
                                chbCompress.Enabled = True
                                chbEncryption.Enabled = True
                            Case enmBackupMode.AllBackUp
                                cmbBackupMethod.SelectedIndex = 1
                                If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                    chbVSS.Enabled = False
                                    chbVSS.Visible = False
                                End If
                                ' In PC modes this branch leaves compression and encryption
                                ' Enabled as they were before SetSettings ran.
                                If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                                    chbCompress.Enabled = True
                                    chbEncryption.Enabled = True
                                End If
                            Case enmBackupMode.JustTime
                                btnSchedule.Enabled = True
                                lblSchdule.Enabled = True

                                ' On the folder tab, a level-1 node under "<その他>" maps JustTime to
                                ' index 1 instead of 2. The level test runs first, so Parent is
                                ' only read for a node known to have one.
                                If TabControlBackupFrom.SelectedTab.Text = KeywordFolder Then
                                    If TreeViewFolder.SelectedNode.Level = 1 AndAlso TreeViewFolder.SelectedNode.Parent.Text = "<その他>" Then
                                        cmbBackupMethod.SelectedIndex = 1
                                    Else
                                        cmbBackupMethod.SelectedIndex = 2
                                    End If
                                Else
                                    cmbBackupMethod.SelectedIndex = 2
                                End If


                                If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                    chbVSS.Enabled = True
                                    chbVSS.Visible = True
                                End If
                                If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                                    chbCompress.Enabled = True
                                    chbEncryption.Enabled = True
                                End If
                                If .SchduleMode = 0 Then
                                    lblSchdule.Text = "設定無"
                                Else
                                    lblSchdule.Text = "設定有"
                                End If

                                grpBoxShell.Enabled = True

                            Case enmBackupMode.ContinueBackUp
                                cmbBackupMethod.SelectedIndex = 3
                                If _eModeAct = enmActMode.PCPro Or _eModeAct = enmActMode.FSPro Then
                                    chbVSS.Enabled = False
                                    chbVSS.Visible = False
                                End If
                                If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                                    chbCompress.Enabled = True
                                    chbEncryption.Enabled = True
                                End If
                        End Select
                        ' Unlike the category branch, an inactive folder or library setting also
                        ' unchecks and hides VSS in every mode, not only in the Pro modes.
                        If tSet.IsDoAct = False Then
                            cmbBackupMethod.SelectedIndex = 0
                            grpBoxSaveDel.Enabled = False
                            chbVSS.Checked = False
                            chbVSS.Visible = False
                            chbCompress.Enabled = False
                            chbEncryption.Enabled = False
                        End If

                End Select

                ' Compression, encryption and script fields are only loaded in FS modes. In PC
                ' modes these controls keep whatever the previously shown node left in them.
                If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
                    chbCompress.Checked = .IsCompress
                    chbEncryption.Checked = .IsEncryption

                    ' A parameter is appended only when a path exists, separated by one space. For
                    ' example, path "run.bat" with parameter "-q" shows "run.bat -q", and a blank
                    ' path clears the box even if a parameter is stored.
                    If (.scriptPrePath.Trim() <> "") Then
                        txtShellBefore.Text = .scriptPrePath
                        If (.scriptPreParam.Trim() <> "") Then
                            txtShellBefore.Text &= " " & .scriptPreParam
                        End If
                    Else
                        txtShellBefore.Text = ""
                    End If
                    If (.scriptPostPath.Trim() <> "") Then
                        txtShellAfter.Text = .scriptPostPath
                        If (.scriptPostParam.Trim() <> "") Then
                            txtShellAfter.Text &= " " & .scriptPostParam
                        End If
                    Else
                        txtShellAfter.Text = ""
                    End If

                    txtDomain.Text = .scriptDomain
                    txtAccount.Text = .scriptUser
                    txtPasswd.Text = .scriptPassword
                End If

                ' Zero selects generation index 0 and disables the count, parking it at 3. Any
                ' other value, e.g. 5, selects index 1 and shows 5. Values outside the control's
                ' range throw, as with the interval.
                If .SaveGeneration = 0 Then
                    cmbGeneration.SelectedIndex = 0
                    numUpDwGeneration.Value = 3
                    numUpDwGeneration.Enabled = False
                Else
                    cmbGeneration.SelectedIndex = 1
                    numUpDwGeneration.Value = .SaveGeneration
                    numUpDwGeneration.Enabled = True
                End If
                ' Only the value 1 unchecks the box; 0 or any other value leaves it checked.
                If .IgnoreSyncGenDelete = 1 Then
                    chbLeaveGen.Checked = False
                Else
                    chbLeaveGen.Checked = True
                End If

                ' The DeleteMode enum value is used directly as the combo index, so the enum order
                ' must match the item order in cmbDelMethod.
                cmbDelMethod.SelectedIndex = CInt(.DeleteMode)

                ' Only whether the exclusion list has entries is shown, not the files themselves.
                If .RejectFile.Count > 0 Then
                    lblRejectFile.Text = "除外有"
                Else
                    lblRejectFile.Text = "除外無"
                End If


                ' A stored passphrase equal to the encryption of an empty string counts as no
                ' password. When encryption is off, lblPasswd is not touched and keeps its earlier
                ' text.
                If .IsEncryption Then
                    If .PassPhrase = DoEncryptPassphrase("") Then
                        lblPasswd.Text = "無"
                    Else
                        lblPasswd.Text = "有"
                    End If
                End If

            End With
            _isNoAction = False
        Catch ex As Exception
            _isNoAction = False
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " Backup種別の取得 "
    ''' <summary>
    ''' Backup種別を取得する
    ''' </summary>
    ''' <param name="node">選択Node</param>
    ''' <param name="eBackupKind">種別</param>
    ''' <param name="backupKind">バックアップ項目文字列</param>
    ''' <remarks></remarks>
    Private Sub GetBackupKind(ByVal node As System.Windows.Forms.TreeNode, ByRef eBackupKind As enmBackupKind, ByRef backupKind As String)
        ' Results come back through the two ByRef parameters. If the selected tab is neither
        ' KeywordCategory nor KeywordFolder, neither is assigned and the caller's initial values
        ' remain.
        Try
            With node
                '親が無い場合は項目配下は対象外
                If .Parent Is Nothing Then
                    eBackupKind = enmBackupKind.NULL
                    backupKind = ""
                    Exit Sub
                End If

                ' The classification follows the selected tab's caption, not the tree that raised
                ' the event, so the same node is read differently depending on the active tab.
                Dim parentTitle As String = TabControlBackupFrom.SelectedTab.Text
                If parentTitle = KeywordCategory Then
                    Dim parentNodeText As String = node.Parent.Text
                    ' Parent and node texts are matched exactly, including case and spacing. A
                    ' renamed tree label falls to the NULL branch and its setting is not loaded.
                    Select Case parentNodeText
                        Case "ライブラリ"
                            '項目の設定(Go)
                            Select Case node.Text
                                Case "デスクトップ"
                                    eBackupKind = enmBackupKind.DT
                                    backupKind = "DT"
                                Case "ドキュメント"
                                    eBackupKind = enmBackupKind.MD
                                    backupKind = "MD"
                                Case "ミュージック"
                                    eBackupKind = enmBackupKind.MM
                                    backupKind = "MM"
                                Case "ピクチャ"
                                    eBackupKind = enmBackupKind.MP
                                    backupKind = "MP"
                                Case "ビデオ"
                                    eBackupKind = enmBackupKind.MV
                                    backupKind = "MV"
                                Case Else
                                    eBackupKind = enmBackupKind.NULL
                                    backupKind = ""
                            End Select
                        Case "メール"
                            Select Case node.Text
                                Case "Outlook Express"
                                    eBackupKind = enmBackupKind.OE
                                    backupKind = "OE"
                                Case "Outlook"
                                    eBackupKind = enmBackupKind.OL
                                    backupKind = "OL"
                                Case "Thunderbird"
                                    eBackupKind = enmBackupKind.TB
                                    backupKind = "TB"
                                Case "Windows Mail"
                                    eBackupKind = enmBackupKind.WM
                                    backupKind = "WM"
                                Case "Windows Live Mail"
                                    eBackupKind = enmBackupKind.WL
                                    backupKind = "WL"
                                Case "Becky!"
                                    eBackupKind = enmBackupKind.BK
                                    backupKind = "BK"
                                Case Else
                                    eBackupKind = enmBackupKind.NULL
                                    backupKind = ""
                            End Select
                        Case "インターネット"
                            Select Case node.Text
                                Case "Internet Explorer"
                                    eBackupKind = enmBackupKind.IE
                                    backupKind = "IE"
                                Case "Firefox"
                                    eBackupKind = enmBackupKind.FF
                                    backupKind = "FF"
                                Case "Chrome"
                                    eBackupKind = enmBackupKind.GC
                                    backupKind = "GC"
                                Case "Microsoft Edge"
                                    eBackupKind = enmBackupKind.EG
                                    backupKind = "EG"
                                Case Else
                                    eBackupKind = enmBackupKind.NULL
                                    backupKind = ""
                            End Select
                        ' Any other parent, including "その他", recognises only the secret folder.
                        ' Other children yield NULL.
                        Case Else
                            Select Case node.Text
                                Case "シークレットフォルダー"
                                    eBackupKind = enmBackupKind.SF
                                    backupKind = "SF"
                                Case Else
                                    eBackupKind = enmBackupKind.NULL
                                    backupKind = ""
                            End Select
                    End Select
                ElseIf parentTitle = KeywordFolder Then
                    ' On the folder tab, every node with a parent is a folder source (LD),
                    ' identified by its Name rather than its visible Text.
                    eBackupKind = enmBackupKind.LD
                    backupKind = node.Name
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
