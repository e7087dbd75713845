Imports System.ComponentModel
Imports System.Drawing
Imports System.Threading
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

''' <summary>
''' Runs a dlgProgress on its own STA thread so the caller's thread can keep working. Once the form
''' exists, setters marshal to that thread with Invoke. Each instance can be shown only once.
''' </summary>
Public Class ProgressDialog
    Implements IDisposable

    ''' <summary>
    ''' DownLoad shows the single message label, while UpLoad shows the panel with the total and
    ''' per-file size labels.
    ''' </summary>
    Public Enum enmMode
        DownLoad = 0
        UpLoad = 1
    End Enum

    Private _canceled As Boolean = False
    Private _modeLoop As Boolean = False
    Private ReadOnly canceledSyncObject As New Object()

    Private form As dlgProgress = Nothing
    Private startEvent As ManualResetEvent
    Private showed As Boolean = False
    Private closing As Boolean = False
    Private ownerForm As Form

    Private thread As Thread

    Private _title As String = "進行状況"
    Private _minimum As Integer = 0
    Private _maximum As Integer = 100
    Private _value As Integer = 0
    Private _total As Integer = 0
    Private _topmost As Boolean = True
    Private _message As String = ""
    Private _messageAll As String = ""
    Private _messagePart As String = ""
    Private _eMode As enmMode = enmMode.DownLoad

    Public Sub New(ByVal eMode As enmMode)
        _eMode = eMode
    End Sub

    ''' <summary>
    ''' Cancel flag accessed under a lock.
    ''' </summary>
    Private Property GetCanceled() As Boolean
        Get
            SyncLock canceledSyncObject
                Return _canceled
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock canceledSyncObject
                _canceled = value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' ループモード指定
    ''' </summary>
    Public WriteOnly Property SetLoop() As Boolean
        Set(Value As Boolean)

            ' Loop mode sets the maximum to 1000 and makes Run pick the Marquee style, so it must
            ' be set before Show. Setting it back to False leaves the maximum at 1000.
            _modeLoop = Value
            If _modeLoop = True Then

                '最大値の設定
                _maximum = 1000

            End If

        End Set
    End Property
    ''' <summary>
    ''' キャンセルボタンの無効化
    ''' </summary>
    Public WriteOnly Property DisablCancel() As Boolean
        Set(value As Boolean)

            ' Needs the form to exist, so call it only after Show.
            If value = True Then
                form.Invoke(New MethodInvoker(AddressOf SetBtnCancelMode))
            End If

        End Set
    End Property
    ''' <summary>
    ''' 画面の位置を返します
    ''' </summary>
    Public ReadOnly Property Location() As Point
        Get
            ' Valid only after Show, since the form is created by Run.
            Return form.Location
        End Get
    End Property

    ''' <summary>
    ''' ProgressDialogが最前面に設定されているかどうかを示す値を取得または設定します。
    ''' </summary>
    Public WriteOnly Property TopMost() As Boolean
        Set(value As Boolean)
            _topmost = value
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetTopMost))
            End If
        End Set
    End Property


    ''' <summary>
    ''' ProgressDialogのキャプションを設定します。
    ''' </summary>
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
            ' Before Show only the field is stored, and Run copies the title, minimum, maximum and
            ' value into the new form.
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetTitle))
            End If
        End Set
    End Property

    ''' <summary>
    ''' プログレスバーの最小値を設定します。
    ''' </summary>
    Public Property Minimum() As Integer
        Get
            Return _minimum
        End Get
        Set(ByVal value As Integer)
            _minimum = value
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetProgressMinimum))
            End If
        End Set
    End Property

    ''' <summary>
    ''' プログレスバーの最大値を設定します。
    ''' </summary>
    Public Property Maximum() As Integer
        Get
            Return _maximum
        End Get
        Set(ByVal value As Integer)
            _maximum = value
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetProgressMaximun))
            End If
        End Set
    End Property

    ''' <summary>
    ''' プログレスバーの進捗率(0～100)を設定します。
    ''' </summary>
    Public Property Value() As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            ' _total keeps the raw value. In loop mode the displayed value wraps to 0 once it
            ' passes the maximum: with a maximum of 1000, setting 1005 shows 0 while Total reports
            ' 1005.
            _value = value
            _total = value
            If form IsNot Nothing Then

                If _modeLoop = True AndAlso value > _maximum Then
                    _value = 0
                End If

                form.Invoke(New MethodInvoker(AddressOf SetProgressValue))
            End If
        End Set
    End Property


    ''' <summary>
    ''' プログレスバーの総進捗率(0～)を返します。
    ''' </summary>
    Public ReadOnly Property Total() As Integer
        Get
            Return _total
        End Get
    End Property
    ''' <summary>
    ''' プログレスバーをカウントアップします。
    ''' </summary>
    Public Sub CountUp()
        ' In loop mode the counters advance but the bar is not touched, because the marquee
        ' animates by itself.
        _value += 1
        _total += 1

        If _modeLoop = True Then
        Else

            If form IsNot Nothing Then

                If _modeLoop = True AndAlso Value > _maximum Then
                    _value = 0
                End If

                form.Invoke(New MethodInvoker(AddressOf SetProgressValue))
            End If
        End If
    End Sub


    ''' <summary>
    ''' ProgressDialog内に表示するメッセージを設定します。
    ''' </summary>
    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetMessage))
            End If
        End Set
    End Property


    ''' <summary>
    ''' フォルダの容量
    ''' </summary>
    Public Property MessageAll() As String
        Get
            Return _messageAll
        End Get
        Set(ByVal value As String)
            _messageAll = value
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetMessage))
            End If
        End Set
    End Property

    ''' <summary>
    ''' ファイルの容量
    ''' </summary>
    Public Property MessagePart() As String
        Get
            Return _messagePart
        End Get
        Set(ByVal value As String)
            _messagePart = value
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetMessage))
            End If
        End Set
    End Property


    ''' <summary>
    ''' ProgressDialogがキャンセルされたかどうかを取得します。
    ''' </summary>
    Public ReadOnly Property Canceled() As Boolean
        Get
            Return _canceled
        End Get
    End Property


    ''' <summary>
    ''' ProgressDialogを表示します。
    ''' </summary>
    Public Overloads Sub Show(ByVal owner As Form)
        ' A second call throws because the instance is single-use.
        If showed Then
            Throw New Exception("ダイアログは一度表示されています。")
        End If

        showed = True
        _canceled = False
        ' Show blocks until the form's Shown event sets this event. This guarantees that
        ' form is assigned and has a handle before any setter calls Invoke.
        startEvent = New ManualResetEvent(False)

        ownerForm = owner

        ' 別スレッドで実行
        thread = New Thread(New ThreadStart(AddressOf Run))
        ' A background thread does not keep the process alive.
        thread.IsBackground = True
        ' Windows Forms requires an STA thread.
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        startEvent.WaitOne()
        startEvent.Close()
    End Sub

    ''' <summary>
    ''' ProgressDialogを表示します。
    ''' </summary>
    Public Overloads Sub Show()
        Show(Nothing)
    End Sub

    Private Sub Run()
        ' 別スレッドでフォームを作成する
        form = New dlgProgress()


        Select Case (_eMode)

            Case enmMode.DownLoad
                form.PanelUpload.Visible = False
                form.PanelUpload.Enabled = False
                form.lblMsg.Visible = True
                form.lblMsg.Enabled = True
            Case enmMode.UpLoad
                ' The upload layout grows the form by 24 pixels and moves the bar and button down
                ' to make room for the panel.
                form.Height += 24
                form.ProgressBar1.Top += 24
                form.btnCancel.Top += 24

                form.lblMsg.Visible = False
                form.lblMsg.Enabled = False
                form.PanelUpload.Top = 0
                form.PanelUpload.Left = 0
                form.PanelUpload.Visible = True
                form.PanelUpload.Enabled = True

        End Select

        form.Text = _title
        AddHandler form.btnCancel.Click, AddressOf btnCancel_Click
        AddHandler form.Closing, AddressOf form_Closing
        AddHandler form.Shown, AddressOf form_Shown

        ' プログレスバーの初期値を設定
        form.ProgressBar1.Minimum = _minimum
        form.ProgressBar1.Maximum = _maximum
        form.ProgressBar1.Value = _value

        If _modeLoop = True Then

            form.ProgressBar1.Style = ProgressBarStyle.Marquee

        Else

            form.ProgressBar1.Style = ProgressBarStyle.Blocks

        End If

        ' 表示位置を指定
        If Not ownerForm Is Nothing Then
            form.StartPosition = FormStartPosition.Manual
            ' Centres the dialog on the owner using integer division. For example, an owner at
            ' Left 100 and Width 800 with a dialog Width of 400 gives Left 300.
            form.Left = ownerForm.Left + (ownerForm.Width - form.Width) \ 2
            form.Top = ownerForm.Top + (ownerForm.Height - form.Height) \ 2
        Else
            form.StartPosition = FormStartPosition.CenterScreen
        End If

        ' フォームを表示
        form.ShowDialog()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' ProgressDialogを閉じます。closing を立ててから閉じるので、form_Closing はキャンセルにしません。
    ''' </summary>
    Public Sub Close()
        closing = True
        form.Invoke(New MethodInvoker(AddressOf form.Close))
    End Sub

    ''' <summary>
    ''' ProgressDialogを閉じます。
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes the form on its own thread, once, and only if Show made one.
        If form Is Nothing OrElse form.IsDisposed Then
            Return
        End If
        form.Invoke(New MethodInvoker(AddressOf form.Dispose))
    End Sub

    Private Sub SetProgressValue()
        If (Not form Is Nothing) And Not form.IsDisposed Then

            ' Values above the bar's maximum are skipped, so the bar keeps its last position
            ' instead of raising ArgumentOutOfRangeException.
            If _value <= form.ProgressBar1.Maximum Then

                form.ProgressBar1.Value = _value
                form.ProgressBar1.Refresh()

            End If
        End If

    End Sub

    Private Sub SetMessage()
        If (Not form Is Nothing) And Not form.IsDisposed Then

            ' Message only appears in DownLoad mode, and MessageAll and MessagePart only in UpLoad
            ' mode.
            Select Case (_eMode)
                Case enmMode.DownLoad

                    form.lblMsg.Text = _message

                Case enmMode.UpLoad
                    form.lblSizeAll.Text = _messageAll
                    form.lblSizePart.Text = _messagePart

            End Select

        End If
    End Sub

    Private Sub SetBtnCancelMode()
        If (Not form Is Nothing) And Not form.IsDisposed Then

            form.btnCancel.Enabled = False
            form.btnCancel.Visible = False

        End If
    End Sub
    Private Sub SetTopMost()
        If (Not form Is Nothing) And Not form.IsDisposed Then

            form.TopMost = _topmost

        End If
    End Sub

    Private Sub SetTitle()
        If (Not form Is Nothing) And Not form.IsDisposed Then
            form.Text = _title
        End If
    End Sub

    Private Sub SetProgressMaximun()
        If (Not form Is Nothing) And Not form.IsDisposed Then

            form.ProgressBar1.Maximum = _maximum

        End If
    End Sub

    Private Sub SetProgressMinimum()
        If (Not form Is Nothing) And Not form.IsDisposed Then

            form.ProgressBar1.Minimum = _minimum

        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' This only sets the flag. The caller must poll Canceled and stop its work, and the dialog
        ' stays open meanwhile.
        _canceled = True
    End Sub

    ''' <summary>
    ''' A user close is refused and turned into a cancel request, so the dialog goes away only
    ''' through Close or Dispose.
    ''' </summary>
    Private Sub form_Closing(ByVal sender As Object, ByVal e As CancelEventArgs)
        If Not closing Then
            ' ユーザーが閉じる場合はキャンセルに
            e.Cancel = True
            _canceled = True
        End If
    End Sub

    Private Sub form_Shown(ByVal sender As Object, ByVal e As EventArgs)
        ' Removing the handler after the form is first shown means startEvent is signalled only once.
        RemoveHandler form.Shown, AddressOf form_Shown
        startEvent.Set()
    End Sub
End Class
