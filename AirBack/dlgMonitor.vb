' Shows a small status window that reports which backup task is copying a file, by reading shared
' memory that the backup tasks publish. InitInfoSharedMemory opens a parent map to learn the task
' count, then tries one child map per task and keeps only those that open. Three timers then share
' the resulting _tChildMemory array. tmrGetSharedMemory copies each child's latest log entry into
' it, tmrDispLog shows the source file name of the entry at _idxUseLog, and tmrChangeLog advances
' _idxUseLog round-robin. The connection must succeed before the timers are enabled, and
' ResetDlgMonitor or form closing releases the maps.
Option Strict On

Imports AirBack.clsSharedMemoryForMonitor.typABTaskMemmapInfo
Imports AirBack.clsSharedMemoryForMonitor.typMonitorLogInfo

Public Class dlgMonitor

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Used when the startup form owns this dialog. Only this constructor sets _frmOwner, whose
    ''' tray icon Tag tmrDispLog reads to decide whether a backup is running.
    ''' </summary>
    Public Sub New(ByVal frmOwner As frmStartup)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frmOwner = frmOwner

    End Sub

    ''' <summary>
    ''' 画面を初期状態にリセット
    ''' </summary>
    ''' <returns>
    ''' True:成功、False:失敗
    ''' </returns>
    ''' <remarks></remarks>
    Public Function ResetDlgMonitor() As Boolean
        ' Timers are stopped first so no tick reads a child map while it is being closed.
        ' InitInfoSharedMemory then reconnects, but the timers stay off until the Activated
        ' handler turns them back on.
        Try
            Me.picAct.Visible = False
            If Me.tmrGetSharedMemory.Enabled = True Then
                Me.tmrGetSharedMemory.Enabled = False
            End If
            If Me.tmrDispLog.Enabled = True Then
                Me.tmrDispLog.Enabled = False
            End If
            If Me.tmrChangeLog.Enabled = True Then
                Me.tmrChangeLog.Enabled = False
            End If
            If Not Me._tChildMemory Is Nothing Then
                For i As Integer = 0 To Me._tChildMemory.Length - 1
                    ' Slots whose map never opened keep a zero handle, so only maps that were
                    ' opened are closed here.
                    If Not Me._tChildMemory(i).sm Is Nothing AndAlso Me._tChildMemory(i).hFileMap <> IntPtr.Zero Then
                        Me._tChildMemory(i).sm.CloseFileMap(Me._tChildMemory(i).hFileMap, Me._tChildMemory(i).lpFileMap, "")
                    End If
                Next
            End If
            If Not Me._smParent Is Nothing AndAlso Me._hFileMap <> IntPtr.Zero Then
                Me._smParent.CloseFileMap(Me._hFileMap, Me._lpFileMap, "")
                ' Zeroing the parent handles makes the guard above skip this close on a later
                ' reset unless a new map has been opened.
                Me._hFileMap = IntPtr.Zero
                Me._lpFileMap = IntPtr.Zero
            End If
            ' Clearing the array and the index makes every timer handler exit early until
            ' reconnection rebuilds them.
            _tChildMemory = Nothing
            _numMax = 0
            _idxUseLog = 0
            '-- 共有メモリへの接続
            Return Me.InitInfoSharedMemory()

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 起動時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dlgMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblMsg1.Text = ""
        Me.picAct.Visible = False
        ' Places the window in the bottom-right corner. With a 1920-pixel-wide primary screen and
        ' a 300-pixel form, Left becomes 1620, and Top uses the working area height so the form
        ' sits above the taskbar.
        Me.Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width
        Me.Top = System.Windows.Forms.SystemInformation.WorkingArea.Height - Me.Height
        '-- 共有メモリへの接続
        If InitInfoSharedMemory() = True Then
            ' Reached only when the connection succeeded, which includes the case where no child
            ' map exists.
            Me.tmrGetSharedMemory.Enabled = True
            Me.tmrDispLog.Enabled = True
            Me.tmrChangeLog.Enabled = True
        End If

    End Sub
    'アクティブ化
    Private Sub dlgMonitor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Stops reactivation from starting timers when there is no connected array, for example
        ' after ResetDlgMonitor has failed.
        If _tChildMemory Is Nothing OrElse Me._idxUseLog >= Me._tChildMemory.Length Then
            Return
        End If

        If Me.tmrGetSharedMemory.Enabled = False Then
            Me.tmrGetSharedMemory.Enabled = True
        End If

        If Me.tmrDispLog.Enabled = False Then
            Me.tmrDispLog.Enabled = True
        End If

        If Me.tmrChangeLog.Enabled = False Then
            Me.tmrChangeLog.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' バックアップタスクの情報が格納されている共有メモリへの接続、情報の読み込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Function InitInfoSharedMemory() As Boolean
        Dim errMsg As String = ""

        Try
            '-- バックアップタスク総数やシーケンスNo一覧等の情報が格納されている親共有メモリへの接続と情報の読み込み
            errMsg = ""
            Me._smParent = New clsSharedMemoryForMonitor
            ' The parent map is always opened under the fixed name built from the constants below.
            If _smParent Is Nothing Then
                Me.lblMsg1.Text = "親共有メモリクラス生成に失敗"
                Return False
            End If
            '- バックアップモニタの場合、ABHeadMonitor.memoryで固定
            If Me._smParent.MakeFileMap(MONITORMAP_NAME_PARENT & MONITORMAP_NAME_EXT, Me._hFileMap, _
                                        Me._lpFileMap, errMsg) = False Then
                Me.lblMsg1.Text = "共有メモリの取得に失敗"
                Return False
            End If
            ' A read result of zero or less counts as failure. On success the structure supplies
            ' maxTaskNumber.
            If Me._smParent.GetFileMapDataParent(Me._tABTaskMemmapInfo, Me._lpFileMap, errMsg) <= 0 Then
                Me.lblMsg1.Text = "共有メモリの読み込みに失敗"
                Return False
            End If
            Me._numMax = Me._tABTaskMemmapInfo.maxTaskNumber
            If Me._numMax <= 0 Then
                Me.lblMsg1.Text = "共有メモリにタスク総数無"
                Return False
            End If

            '-- 子共有メモリへの接続
            Dim smChild As clsSharedMemoryForMonitor = Nothing
            Dim hFileMap As IntPtr = IntPtr.Zero
            Dim lpFileMap As IntPtr = IntPtr.Zero
            Dim cntEnable As Integer = 0
            ' Makes one slot per possible task, so maxTaskNumber 3 gives slots 0 to 2.
            ReDim _tChildMemory(Me._numMax - 1)
            For i As Integer = 0 To Me._tChildMemory.Length - 1
                _tChildMemory(i).Initialize()
                smChild = New clsSharedMemoryForMonitor
                If smChild Is Nothing Then
                    Me.lblMsg1.Text = "子共有メモリクラス生成に失敗"
                    Return False
                End If
                ' Child maps are numbered from 1, so i = 0 opens "ABMonitor1.memory". A failed
                ' open means that task has no map yet, and it is skipped.
                If smChild.MakeFileMap(MONITORMAP_NAME_BASE & (i + 1).ToString("0") & _
                                       MONITORMAP_NAME_EXT, hFileMap, lpFileMap, errMsg) = False Then
                    'セットされていない可能性あり
                Else
                    ' Opened maps are packed to the front. If maps 1 and 3 open but 2 does not,
                    ' slot 0 gets seqNo "00001", slot 1 gets "00003", and cntEnable ends at 2.
                    ' cntEnable never passes i, so no slot still to be visited is overwritten.
                    Me._tChildMemory(cntEnable).sm = smChild
                    Me._tChildMemory(cntEnable).hFileMap = hFileMap
                    Me._tChildMemory(cntEnable).lpFileMap = lpFileMap
                    Me._tChildMemory(cntEnable).seqNo = (i + 1).ToString("00000") 'seqNoSub 5桁
                    cntEnable += 1
                End If
            Next
            If cntEnable = 0 Then
                'セットされていない可能性あり
                Me.lblMsg1.Text = "子共有メモリが一件も存在しない。"
                ' With no child, the array keeps all maxTaskNumber initialized slots with an empty
                ' seqNo, and _numMax is unchanged. tmrGetSharedMemory stops at the first empty
                ' seqNo.
                Return True
            End If
            ' Trims the array to the opened maps so that polling and rotation visit only live
            ' entries.
            ReDim Preserve _tChildMemory(cntEnable - 1)
            Me._numMax = cntEnable

            Return True

        Catch ex As Exception
            ' After an exception the function falls through and returns the default value, False.
            Me.lblMsg1.Text = "エラー：" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' アプリケーション終了時処理
    ''' </summary>
    Private Sub dlgMonitor_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim msg As String

        Try
            msg = ""
            ' Closes each child and then the parent. Any exception is swallowed, so it never
            ' blocks the form from closing.
            For i As Integer = 0 To Me._numMax - 1
                If Not Me._tChildMemory(i).sm Is Nothing Then
                    '共有メモリをクローズ
                    Me._tChildMemory(i).sm.CloseFileMap(Me._tChildMemory(i).hFileMap, _
                                                    Me._tChildMemory(i).lpFileMap, msg)
                End If
            Next
            '親をクローズ
            Me._smParent.CloseFileMap(Me._hFileMap, Me._lpFileMap, "")

            Me._tChildMemory = Nothing
        Catch ex As Exception
            'エラー無し
        End Try

    End Sub

    '閉じるボタン部分
    Private Sub panelClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles panelClose.Click
        '子モニタリングの非表示、解放
        Me.tmrGetSharedMemory.Enabled = False
        ' Timers stop before Close so that no tick touches the maps that FormClosing releases.
        Me.tmrDispLog.Enabled = False
        Me.tmrChangeLog.Enabled = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' ログが切り替わる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tmrChangeLog_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrChangeLog.Tick
        Try
            If Me._tChildMemory Is Nothing Then Exit Sub
            Me.lblMsg1.Text = ""
            ' Wraps around, so with 3 entries the index goes 0, 1, 2, 0.
            Me._idxUseLog += 1
            If Me._idxUseLog >= Me._tChildMemory.Length Then
                Me._idxUseLog = 0
            End If
        Catch ex As Exception
            lblMsg1.Text = "エラー：" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' 描画処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tmrDispLog_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrDispLog.Tick
        Try
            If Me._tChildMemory Is Nothing OrElse Me._idxUseLog >= Me._tChildMemory.Length Then Exit Sub
            ' A missing or empty tray icon Tag means no backup is running, so a waiting message is
            ' shown instead of a file name.
            If Me._frmOwner.NotifyIconAirBack.Tag Is Nothing OrElse Me._frmOwner.NotifyIconAirBack.Tag.ToString() = "" Then
                Me.lblMsg1.Text = "待機中"
                Me.picAct.Visible = False
                Exit Sub
            End If

            '--ファイル名0で27　初期化
            If Me._tChildMemory(Me._idxUseLog).srcFile = "" And Me._tChildMemory(Me._idxUseLog).dstFile = "" Then

                ' An entry with neither a source nor a destination file has nothing to show and is
                ' skipped at once. Turning tmrChangeLog off and on restarts its interval, so the
                ' next entry gets a full display period.
                Me.lblMsg1.Text = ""
                Me.picAct.Visible = False
                Me.tmrChangeLog.Enabled = False

                Me._idxUseLog += 1
                If Me._idxUseLog >= Me._tChildMemory.Length Then
                    Me._idxUseLog = 0
                End If
                Me.tmrChangeLog.Enabled = True

                Exit Sub
            End If
            '--文字の描画処理（変更）
            Me.lblMsg1.Text = System.IO.Path.GetFileName(Me._tChildMemory(Me._idxUseLog).srcFile)

            Me.picAct.Visible = True
        Catch ex As Exception
            lblMsg1.Text = "エラー：" & ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' 共有メモリから値を取得する処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tmrGetSharedMemory_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrGetSharedMemory.Tick
        Dim msg As String
        Dim ud As clsSharedMemoryForMonitor.typMonitorLogInfo

        Try
            If Me._tChildMemory Is Nothing Then Exit Sub
            msg = ""
            ud = Nothing
            ' Polls the kept entries in order. Resetting ud each pass keeps one task's data from
            ' carrying into the next.
            For i As Integer = 0 To Me._numMax - 1
                ud.Initialize()
                ' An empty seqNo marks a slot that no successful open filled, as in the no-child
                ' case, and it ends the scan.
                If Me._tChildMemory(i).seqNo = "" Then Exit For
                ' A read count of zero or less, or a negative idx, means there is no usable log
                ' yet, so the entry keeps its previous values.
                If Me._tChildMemory(i).sm.GetFileMapDataChild(ud, Me._tChildMemory(i).lpFileMap, _
                                                              msg) <= 0 Then GoTo label_next
                If ud.idx < 0 Then
                    GoTo label_next
                Else
                    ' Only the first element of the Message and logCount arrays is copied into the
                    ' slot.
                    Me._tChildMemory(i).message = ud.Message(0).message
                    Me._tChildMemory(i).srcFile = ud.Message(0).sourceFile
                    Me._tChildMemory(i).dstFile = ud.Message(0).destFile
                    Me._tChildMemory(i).realtime = ud.Message(0).isRealtime
                    Me._tChildMemory(i).count = ud.logCount(0).totalCnt
                End If
label_next:
            Next
        Catch ex As Exception
            lblMsg1.Text = "エラー：" & ex.Message
        End Try
    End Sub

#Region "メンバ"
    '共通メモリ名称(親)
    Private Const MONITORMAP_NAME_PARENT As String = "ABHeadMonitor"
    '共通メモリ名称(子)
    Private Const MONITORMAP_NAME_BASE As String = "ABMonitor"
    '共通メモリ名称(共通拡張子)
    Private Const MONITORMAP_NAME_EXT As String = ".memory"
    '子共有メモリの最大数
    Private Const MAX_CHILD As Integer = 500


    'タスク単位の情報、子共有メモリの設定がある
    Private Structure typChildMemory
        Public sm As clsSharedMemoryForMonitor
        Public seqNo As String
        Public hFileMap As IntPtr
        Public lpFileMap As IntPtr
        Public message As String
        Public srcFile As String
        Public dstFile As String
        Public count As Integer
        Public realtime As Boolean
        ''' <summary>
        ''' Resets every field except realtime, and gives the slot a fresh shared memory object even
        ''' if its map never opens.
        ''' </summary>
        Public Sub Initialize()
            Me.sm = New clsSharedMemoryForMonitor
            Me.seqNo = ""
            Me.hFileMap = IntPtr.Zero
            Me.lpFileMap = IntPtr.Zero
            Me.message = ""
            Me.srcFile = ""
            Me.dstFile = ""
            Me.count = 0
        End Sub
    End Structure

    '親共通メモリ
    Private _smParent As clsSharedMemoryForMonitor = Nothing
    ''' <summary>
    ''' Handles for the parent map, filled by MakeFileMap and released in ResetDlgMonitor and
    ''' FormClosing.
    ''' </summary>
    Private _hFileMap As IntPtr = IntPtr.Zero
    Private _lpFileMap As IntPtr = IntPtr.Zero
    Private _tABTaskMemmapInfo As clsSharedMemoryForMonitor.typABTaskMemmapInfo = New clsSharedMemoryForMonitor.typABTaskMemmapInfo
    '子共有メモリ情報
    Private _tChildMemory() As typChildMemory
    ''' <summary>
    ''' After a successful connection this is the number of opened child maps, or the parent's task
    ''' count when none opened.
    ''' </summary>
    Private _numMax As Integer  '最大タスク数
    ''' <summary>
    ''' Shared by both display timers and kept in range by wrapping to 0 at each increment.
    ''' </summary>
    Private _idxUseLog As Integer '表示中のログデータ（_tChildMemoryのインデックス）
    'オーナーフォーム
    Private _frmOwner As frmStartup

#End Region

End Class
