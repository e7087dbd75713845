''' <summary>
''' Shows a progress dialog on its own STA background thread so the calling thread can keep working
''' and push updates to it. Show starts the thread, and Run builds dlgProgress from the stored
''' fields and runs it modally, while Show waits until the dialog has been shown. Each setter stores
''' its value in a field and, once the dialog exists, uses Invoke to run a matching Set method on
''' the dialog thread, which copies the field onto the control. The cancel button or a user attempt
''' to close the window only sets _canceled, which the caller polls through Canceled. Close sets
''' closing first so that the dialog is allowed to close.
''' </summary>
Public Class ProgressDialog
    Implements System.IDisposable

    Private _canceled As Boolean
    ''' <summary>
    ''' When true, Run picks the Marquee style, and Value wraps _value back to 0 once it reaches
    ''' _maximum.
    ''' </summary>
    Private _modeLoop As Boolean = False
    Private ReadOnly canceledSyncObject As New Object()
    Private Property GetCanceled() As Boolean
        Get
            ' スレッドセーフにアクセス
            SyncLock canceledSyncObject
                GetCanceled = _canceled
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            ' スレッドセーフに変更
            SyncLock canceledSyncObject

                _canceled = value
            End SyncLock
        End Set
    End Property
    Private form As dlgProgress
    ''' <summary>
    ''' Created in Show, set by form_Shown on the dialog thread, and closed by Show once its wait
    ''' returns.
    ''' </summary>
    Private startEvent As System.Threading.ManualResetEvent
    ''' <summary>
    ''' Makes Show usable once per instance, even after the dialog has been closed.
    ''' </summary>
    Private showed As Boolean = False
    ''' <summary>
    ''' Lets form_Closing tell a Close call apart from the user closing the window.
    ''' </summary>
    Private closing As Boolean = False
    Private ownerForm As System.Windows.Forms.Form
    Private thread As System.Threading.Thread

    Public WriteOnly Property SetLoop() As Boolean
        Set(ByVal value As Boolean)
            _modeLoop = value
            ' Run reads _modeLoop only when it builds the form, so the Marquee style takes effect
            ' only if this is set before Show; the 1000 is copied to the bar at that point too.
            If _modeLoop Then
                _maximum = 1000
            End If
        End Set
    End Property
    Public WriteOnly Property DisablCancel() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                ' form is created only by Show, so this must be called after Show.
                form.Invoke(New MethodInvoker(AddressOf SetBtnCancelMode))
            End If
        End Set
    End Property

    Public ReadOnly Property Location() As System.Drawing.Point
        Get
            Return form.Location
        End Get
    End Property

    Private _title As String = "進行状況"
    Private _minimum As Integer = 0
    Private _maximum As Integer = 100
    Private _value As Integer = 0
    Private _total As Integer = 0
    Private _topmost As Boolean = True
    Private _message As String = ""

    Public WriteOnly Property TopMost() As Boolean
        Set(ByVal value As Boolean)
            _topmost = value


            ' Before Show only the field is stored.
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetTopMost))
            End If
        End Set
    End Property

    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value

            ' Before Show only the field changes, and Run copies it into form.Text when it builds
            ' the dialog.
            If form IsNot Nothing Then
                form.Invoke(New MethodInvoker(AddressOf SetTitle))
            End If
        End Set
    End Property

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
    ''' プログレスバーの現在の値
    ''' </summary>
    Public Property Value() As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            _value = value
            ' _total keeps the raw value while _value may wrap: in loop mode with maximum 1000,
            ' setting 1000 leaves Total at 1000 and puts the bar at 0.
            _total = value
            If form IsNot Nothing Then
                If _modeLoop = True AndAlso value >= _maximum Then
                    _value = 0
                End If
                form.Invoke(New MethodInvoker(AddressOf SetProgressValue))
            End If
        End Set
    End Property

    ''' <summary>
    ''' スレッド通信なし　ＮＷアクセスのように時間かかるプロシージャからの呼び出しは禁止
    ''' </summary>
    ReadOnly Property Total() As Integer
        Get
            Return _total
        End Get
    End Property
    ''' <summary>
    ''' プログレスバーを+1する
    ''' </summary>
    Public Sub CountUp()
        _value += 1
        _total += 1
        ' In loop mode only the counters grow and the bar is left to its marquee animation.
        If _modeLoop Then Return
        If form IsNot Nothing Then
            If _modeLoop = True AndAlso Value >= _maximum Then
                _value = 0
                Application.DoEvents()
            End If
            ' ProgressBar.Value raises ArgumentOutOfRangeException outside Minimum..Maximum, so
            ' callers must stop counting at Maximum.
            form.Invoke(New MethodInvoker(AddressOf SetProgressValue))
        End If
    End Sub


    ''' <summary>
    ''' 表示メッセージ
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
    ''' 処理が途中でキャンセルされたかを示す
    ''' </summary>
    Public ReadOnly Property Canceled() As Boolean
        Get
            ' Set on the dialog thread by the cancel button or by an attempt to close the window.
            Return _canceled

        End Get
    End Property


    ''' <summary>
    ''' 進行状況ダイアログボックスを表示する
    ''' </summary>
    Public Sub Show(ByVal owner As System.Windows.Forms.Form)
        If showed = True Then
            Throw New Exception("ダイアログは一度表示されています。")
        End If

        showed = True


        ' Starts every run not cancelled.
        _canceled = False
        startEvent = New System.Threading.ManualResetEvent(False)
        ownerForm = owner
        thread = New System.Threading.Thread(AddressOf Run)
        ' A background thread does not keep the process alive, and STA is required for a WinForms
        ' UI thread.
        thread.IsBackground = True
        thread.SetApartmentState(System.Threading.ApartmentState.STA)
        thread.Start()


        ' Blocks until the dialog's Shown event, so form exists and can take Invoke
        ' calls once Show returns.
        startEvent.WaitOne()
        startEvent.Close()
    End Sub


    Public Sub Show()
        Me.Show(Nothing)
    End Sub

    Private Sub Run()
        ' The form is created on this thread, so its window belongs here and Invoke calls from
        ' other threads are handled by this thread's message loop.
        form = New dlgProgress

        form.Text = _title
        AddHandler form.btnCancel.Click, AddressOf btnCancel_Click
        AddHandler form.Closing, AddressOf form_Closing
        AddHandler form.Shown, AddressOf form_Shown
        form.ProgressBar1.Minimum = _minimum
        form.ProgressBar1.Maximum = _maximum
        ' Initial values are taken from the fields, so anything set before Show appears on first
        ' display.
        form.ProgressBar1.Value = _value
        If _modeLoop = True Then
            form.ProgressBar1.Style = ProgressBarStyle.Marquee
        Else
            form.ProgressBar1.Style = ProgressBarStyle.Blocks
        End If
        If ownerForm IsNot Nothing Then

            form.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            ' Centers on the owner with integer division: owner Left 100 and Width 800 with a form
            ' Width of 400 gives 100 + 200 = 300.
            form.Left = ownerForm.Left + (ownerForm.Width - form.Width) \ 2
            form.Top = ownerForm.Top + (ownerForm.Height - form.Height) \ 2

        Else
            form.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        End If

        ' ShowDialog runs this thread's message loop until the form closes, and then the form is
        ' disposed on the thread that owns it.
        form.ShowDialog()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' 進行状況ダイアログボックスを閉じる（closing を立ててから閉じるのでキャンセル扱いにしない）
    ''' </summary>
    Public Sub Close()
        closing = True
        ' The close runs on the dialog thread, and because closing is already set, form_Closing
        ' lets it go through.
        form.Invoke(New MethodInvoker(AddressOf form.Close))
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        If form IsNot Nothing AndAlso Not form.IsDisposed Then
            ' Disposal is sent to the dialog thread, which owns the window.
            form.Invoke(New MethodInvoker(AddressOf form.Dispose))
        End If

    End Sub

    Private Sub SetProgressValue()
        ' These Set methods run on the dialog thread through Invoke and only copy the current
        ' field onto the control.
        If form IsNot Nothing And (form.IsDisposed = False) Then
            form.ProgressBar1.Value = _value
        End If
    End Sub

    Private Sub SetMessage()
        If form IsNot Nothing And (form.IsDisposed = False) Then
            form.lblMsg.Text = _message
        End If
    End Sub
    Private Sub SetBtnCancelMode()
        If form IsNot Nothing And (form.IsDisposed = False) Then
            form.btnCancel.Enabled = False
            form.btnCancel.Visible = False

        End If
    End Sub

    Private Sub SetTopMost()
        If form IsNot Nothing And (form.IsDisposed = False) Then
            form.TopMost = _topmost

        End If
    End Sub

    Private Sub SetTitle()
        If form IsNot Nothing And (form.IsDisposed = False) Then
            form.Text = _title

        End If
    End Sub

    Private Sub SetProgressMaximun()
        If form IsNot Nothing And (form.IsDisposed = False) Then
            form.ProgressBar1.Maximum = _maximum
        End If
    End Sub

    Private Sub SetProgressMinimum()
        If form IsNot Nothing And (form.IsDisposed = False) Then
            form.ProgressBar1.Minimum = _minimum
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The dialog stays open; the caller has to read Canceled and then call Close.
        _canceled = True

    End Sub

    Private Sub form_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Not closing Then

            ' A user close, such as the title bar button, is refused and treated as a cancel
            ' request.
            e.Cancel = True
            _canceled = True
        End If
    End Sub

    Private Sub form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Unhooked when first shown so the start event is set only once, whether or not the
        ' window is ever activated.
        RemoveHandler form.Shown, AddressOf form_Shown

        ' Lets Show return now that the form exists and can take Invoke calls.
        startEvent.Set()
    End Sub


End Class
