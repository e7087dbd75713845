''' <summary>
''' Shows progress as a row of images placed side by side from picBase, with lblStep giving the
''' current step and the total. Setting ProgressMax rebuilds the row with every image off and zeroes
''' both counters. StepUp lights the next image and StepBack turns the last lit one off, so the lit
''' images are always the first _ProgressNow ones. StepInit turns every image off without rebuilding
''' the row. Each method rethrows any error as an ApplicationException with its own name appended.
''' </summary>
Public Class ProgressStep

    Public WriteOnly Property ProgressMax() As Integer
        Set(ByVal Value As Integer)
            ' The counters are zeroed before InitControl runs, so a negative value still resets
            ' them but leaves the old images in place.
            _ProgressMax = 0
            _ProgressNow = 0
            InitControl(Value)
        End Set
    End Property

    Private Sub InitControl(ByVal ProgMax As Integer)
        Dim i As Integer
        Dim j As Integer
        Try
            If ProgMax < 0 Then Exit Sub

            _ProgressMax = ProgMax
            If _picStep IsNot Nothing Then
                For i = 0 To _picStep.Length - 1
                    _picStep(i).Dispose()
                    _picStep(i) = Nothing
                Next
            End If
            _picStep = Nothing

            ' With ProgMax 0 the loop never runs and _picStep stays Nothing, which StepInit checks
            ' for.
            For j = 0 To _ProgressMax - 1
                ReDim Preserve _picStep(j)
                _picStep(j) = New PictureBox
                _picStep(j).Top = picBase.Top
                ' Places the images edge to edge, for example Left 10 and Width 16 put image 2 at
                ' 42.
                _picStep(j).Left = picBase.Left + picBase.Width * j
                _picStep(j).SizeMode = PictureBoxSizeMode.AutoSize
                _picStep(j).Image = My.Resources.step_off
                _picStep(j).Parent = Me
            Next
            lblStep.Text = "現在のステップ(0/" & _ProgressMax.ToString & ")"
        Catch exc As Exception
            Throw New ApplicationException(exc.Message & vbNewLine & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Public Sub StepInit()
        Dim i As Integer
        Try
            _ProgressNow = 0
            lblStep.Text = "現在のステップ(0/" & _ProgressMax.ToString & ")"
            If _picStep Is Nothing Then Exit Sub
            For i = 0 To UBound(_picStep)
                _picStep(i).Image = My.Resources.step_off
            Next
        Catch exc As Exception
            Throw New ApplicationException(exc.Message & vbNewLine & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Public Sub StepUp()
        Try
            ' _ProgressNow is the index of the next image to light, and it is advanced only after
            ' that image changes.
            If _ProgressNow < _ProgressMax Then
                lblStep.Text = "現在のステップ(" & (_ProgressNow + 1).ToString & "/" & _ProgressMax.ToString & ")"
                _picStep(_ProgressNow).Image = My.Resources.step_on
                _ProgressNow += 1
            End If
        Catch exc As Exception
            Throw New ApplicationException(exc.Message & vbNewLine & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Public Sub StepBack()
        Try
            If _ProgressNow > 0 Then
                ' Decrementing first makes _ProgressNow point at the last lit image.
                _ProgressNow -= 1
                lblStep.Text = "現在のステップ(" & _ProgressNow.ToString & "/" & _ProgressMax.ToString & ")"
                _picStep(_ProgressNow).Image = My.Resources.step_off
            End If
        Catch exc As Exception
            Throw New ApplicationException(exc.Message & vbNewLine & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Dim _ProgressMax As Integer
    Dim _ProgressNow As Integer

    Private _picStep() As PictureBox

End Class
