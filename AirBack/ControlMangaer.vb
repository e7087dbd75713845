''' <summary>
''' Keeps the pages of a tab control hideable by holding a master list of every page with its own
''' visible flag, separate from the control's live page collection. Hiding or showing a page never
''' drops it from the master list; instead the private ChangeTabPageVisible rebuilds the control's
''' pages from the flags. Index arguments refer to positions in the master list, which include
''' hidden pages, while SelectedIndex reads the control's own index among shown pages. Failures are
''' rethrown as ApplicationException carrying the message and the failing method's name, and
''' TabPageManager repeats the same logic for a standard TabControl.
''' </summary>
Public Class TabMangerForGC


    ''' <summary>
    ''' Pairs a page with its flag; after a rebuild the flag, not the control's current contents,
    ''' decides whether the page is shown.
    ''' </summary>
    Private Class TabPageInfo
        Public TabPage As GrapeCity.Win.Containers.GcTabPage
        Public Visible As Boolean
        Public Sub New(ByVal page As GrapeCity.Win.Containers.GcTabPage, ByVal IsVisible As Boolean)
            TabPage = page
            Visible = IsVisible
        End Sub
    End Class
    ''' <summary>
    ''' Master list in insertion order; hiding pages leaves its count and positions unchanged, and
    ''' only RemoveTabPage or RemoveAllTabPage shrink it.
    ''' </summary>
    Private _tabPageInfos As List(Of TabPageInfo)
    Private _tabControl As GrapeCity.Win.Containers.GcTabControl = Nothing
    Public Sub New(ByVal crl As GrapeCity.Win.Containers.GcTabControl)
        Try
            _tabPageInfos = New List(Of TabPageInfo)
            _tabControl = crl
            ' Snapshot of the pages present now, all marked visible; pages later added to the
            ' control directly instead of through AddTabPage are not tracked and disappear on the
            ' next rebuild.
            For Each val As GrapeCity.Win.Containers.GcTabPage In _tabControl.TabPages
                _tabPageInfos.Add(New TabPageInfo(val, True))
            Next
        Catch ex As Exception
            ' The caught exception is not attached as an inner exception, so only its message and
            ' this method's name are carried on.
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Public ReadOnly Property Length() As Integer
        Get
            ' Counts hidden pages too, so it can be larger than the control's own page count.
            Return _tabPageInfos.Count
        End Get
    End Property
    Public Property [SelectedIndex]() As Integer
        Get
            Return _tabControl.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' The bound is the master count, not the number of pages currently shown in the
            ' control.
            If 0 <= value And value < _tabPageInfos.Count Then
                _tabControl.SelectedIndex = value
            End If
        End Set
    End Property
    Default Public ReadOnly Property TabPages(ByVal index As Integer) As GrapeCity.Win.Containers.GcTabPage
        Get
            ' Hidden pages are reachable here because the index is into the master list; an index
            ' out of range raises the list's ArgumentOutOfRangeException.
            Return _tabPageInfos(index).TabPage
        End Get
    End Property

    Public WriteOnly Property Text(ByVal index As Integer) As String
        Set(ByVal value As String)
            _tabPageInfos(index).TabPage.Text = value
        End Set
    End Property
    Public Sub AddTabPage(ByVal tp As GrapeCity.Win.Containers.GcTabPage)
        Try
            ' The page goes to the end of both lists and starts visible, so master order and
            ' display order stay aligned.
            _tabPageInfos.Add(New TabPageInfo(tp, True))
            _tabControl.TabPages.Add(tp)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Public Sub RemoveTabPage(ByVal index As Integer)
        Try
            ' After the master entry is removed, every later master index shifts down by one.
            _tabControl.TabPages.Remove(_tabPageInfos(index).TabPage)
            _tabPageInfos.RemoveAt(index)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Public Sub RemoveAllTabPage()
        Try
            '削除
            _tabPageInfos.Clear()
            ' Both lists end empty, so Length returns 0 and the visibility methods loop zero
            ' times.
            _tabControl.TabPages.Clear()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Public Sub ChangeAllVisible()
        Try
            'すべて戻す
            For i As Integer = 0 To _tabPageInfos.Count - 1
                ' Each call rebuilds the whole control, so showing n pages costs n rebuilds.
                ChangeTabPageVisible(i, True)
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Public Sub ChangeOneVisible(ByVal index As Integer)
        Try
            ' With three pages and index 1: i=0 hides page 0 leaving pages 1 and 2 shown, i=1
            ' keeps page 1, i=2 hides page 2, so only page 1 remains; an index outside 0 to
            ' Count-1 hides every page.
            For i As Integer = 0 To _tabPageInfos.Count - 1
                If i = index Then
                    ChangeTabPageVisible(i, True)
                Else
                    ChangeTabPageVisible(i, False)
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets one flag, then rebuilds the control's pages from the whole master list, so the result
    ''' reflects every flag, not only this one.
    ''' </summary>
    Private Sub ChangeTabPageVisible(ByVal index As Integer, ByVal IsVisible As Boolean)
        Try
            _tabPageInfos(index).Visible = IsVisible
            ' Layout is suspended so the Clear and each Add below do not each trigger a layout
            ' pass.
            _tabControl.SuspendLayout()
            _tabControl.TabPages.Clear()
            For i As Integer = 0 To _tabPageInfos.Count - 1
                If _tabPageInfos(i).Visible = True Then
                    ' Re-adding in master order keeps shown pages in their original relative
                    ' order, whatever order they were hidden or shown in.
                    _tabControl.TabPages.Add(_tabPageInfos(i).TabPage)
                End If
            Next
            _tabControl.ResumeLayout()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
End Class


''' <summary>
''' Same design as TabMangerForGC for the Windows Forms TabControl, except that TabPages is not the
''' default property here.
''' </summary>
Public Class TabPageManager


    Private Class TabPageInfo
        Public TabPage As TabPage
        Public Visible As Boolean
        Public Sub New(ByVal page As TabPage, ByVal IsVisible As Boolean)
            TabPage = page
            Visible = IsVisible
        End Sub
    End Class
    Private _tabPageInfos As List(Of TabPageInfo)
    Private _tabControl As TabControl = Nothing
    Public Sub New(ByVal crl As TabControl)
        Try
            _tabPageInfos = New List(Of TabPageInfo)
            _tabControl = crl
            ' Pages present at construction are tracked and start visible; pages added to the
            ' control later by other code are lost on the next rebuild.
            For Each val As TabPage In _tabControl.TabPages
                _tabPageInfos.Add(New TabPageInfo(val, True))
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Public ReadOnly Property Length() As Integer
        Get
            Return _tabPageInfos.Count
        End Get
    End Property
    Public Property [SelectedIndex]() As Integer
        Get
            Return _tabControl.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            If 0 <= value And value < _tabPageInfos.Count Then
                _tabControl.SelectedIndex = value
            End If
        End Set
    End Property
    Public ReadOnly Property TabPages(ByVal index As Integer) As TabPage
        Get
            Return _tabPageInfos(index).TabPage
        End Get
    End Property

    Public WriteOnly Property Text(ByVal index As Integer) As String
        Set(ByVal value As String)
            _tabPageInfos(index).TabPage.Text = value
        End Set
    End Property
    '存在しないタブページの表示を元に戻す
    Public Sub AddTabPage(ByVal tp As TabPage)
        Try
            ' Appends a new master entry even if the page is already tracked, so the same page can
            ' end up with two entries.
            _tabPageInfos.Add(New TabPageInfo(tp, True))
            _tabControl.TabPages.Add(tp)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    '存在するタブページの表示を非表示にする
    Public Sub RemoveTabPage(ByVal index As Integer)
        Try
            ' This drops the master entry entirely, unlike ChangeOneVisible, which only clears the
            ' flag and keeps the index.
            _tabControl.TabPages.Remove(_tabPageInfos(index).TabPage)
            _tabPageInfos.RemoveAt(index)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    'すべて削除
    Public Sub RemoveAllTabPage()
        Try
            '削除
            _tabPageInfos.Clear()
            ' Master list is cleared first, so later indexes start again from 0 with pages added
            ' through AddTabPage.
            _tabControl.TabPages.Clear()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    'すべて表示する
    Public Sub ChangeAllVisible()
        Try
            'すべて戻す
            For i As Integer = 0 To _tabPageInfos.Count - 1
                ChangeTabPageVisible(i, True)
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    'すべてを非表示にして、indexのみ表示する
    Public Sub ChangeOneVisible(ByVal index As Integer)
        Try
            ' Each iteration rebuilds the control, so the intermediate states are visible only
            ' while layout is suspended inside ChangeTabPageVisible.
            For i As Integer = 0 To _tabPageInfos.Count - 1
                If i = index Then
                    ChangeTabPageVisible(i, True)
                Else
                    ChangeTabPageVisible(i, False)
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub ChangeTabPageVisible(ByVal index As Integer, ByVal IsVisible As Boolean)
        Try
            _tabPageInfos(index).Visible = IsVisible
            _tabControl.SuspendLayout()
            _tabControl.TabPages.Clear()
            For i As Integer = 0 To _tabPageInfos.Count - 1
                ' Pages whose flag is False are simply left out, while their master entries and
                ' indexes stay in place.
                If _tabPageInfos(i).Visible = True Then
                    _tabControl.TabPages.Add(_tabPageInfos(i).TabPage)
                End If
            Next
            _tabControl.ResumeLayout()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
End Class
