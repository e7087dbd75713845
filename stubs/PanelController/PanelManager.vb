' 外部コードの代替: パネル切り替えコントロール PanelController.Controls.PanelManager / ManagedPanel の代わりです。
' 本物のコンポーネントはリポジトリにないため、frmHome / frmFirstTime のデザイナーとコードが使うメンバーだけを
' 持つ Panel の派生クラスとして書いています。
' PanelManager は Controls.Add された ManagedPanel を追加順に Panels に持ち、どれも Dock = Fill にして、
' 選択中の 1 枚だけを表示 (Visible = True, 最前面) し、他は非表示にします。

Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace PanelController.Controls

    Public Class PanelManager
        Inherits System.Windows.Forms.Panel

        Private _Panels As New List(Of ManagedPanel)
        Private _SelectedPanel As ManagedPanel = Nothing

        ''' <summary>
        ''' 管理しているパネル (追加された順)。
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property Panels() As ReadOnlyCollection(Of ManagedPanel)
            Get
                Return _Panels.AsReadOnly()
            End Get
        End Property

        ''' <summary>
        ''' 表示中のパネル。設定すると、そのパネルだけを表示します。
        ''' </summary>
        Public Property SelectedPanel() As ManagedPanel
            Get
                Return _SelectedPanel
            End Get
            Set(ByVal value As ManagedPanel)
                If value IsNot Nothing AndAlso Not _Panels.Contains(value) Then
                    Throw New ArgumentException("PanelManager が管理していないパネルです。", "SelectedPanel")
                End If
                _SelectedPanel = value
                ShowSelected()
            End Set
        End Property

        ''' <summary>
        ''' 表示中のパネルの Panels での位置 (なければ -1)。範囲外の値は選択なしにします。
        ''' </summary>
        Public Property SelectedIndex() As Integer
            Get
                Return _Panels.IndexOf(_SelectedPanel)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < _Panels.Count Then
                    SelectedPanel = _Panels(value)
                Else
                    SelectedPanel = Nothing
                End If
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim mp As ManagedPanel = TryCast(e.Control, ManagedPanel)
            If mp Is Nothing OrElse _Panels.Contains(mp) Then Exit Sub
            _Panels.Add(mp)
            mp.Dock = DockStyle.Fill
            ' 最初に追加されたパネルを選択しておきます。
            If _SelectedPanel Is Nothing Then _SelectedPanel = mp
            ShowSelected()
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            Dim mp As ManagedPanel = TryCast(e.Control, ManagedPanel)
            If mp Is Nothing OrElse Not _Panels.Contains(mp) Then Exit Sub
            _Panels.Remove(mp)
            If _SelectedPanel Is mp Then
                _SelectedPanel = If(_Panels.Count > 0, _Panels(0), Nothing)
            End If
            ShowSelected()
        End Sub

        Private Sub ShowSelected()
            For Each mp As ManagedPanel In _Panels
                mp.Dock = DockStyle.Fill
                If mp Is _SelectedPanel Then
                    mp.Visible = True
                    mp.BringToFront()
                Else
                    mp.Visible = False
                End If
            Next
        End Sub

    End Class

    ''' <summary>
    ''' PanelManager が切り替えるパネル。Text をデザイナーで設定できるように公開します。
    ''' </summary>
    Public Class ManagedPanel
        Inherits System.Windows.Forms.Panel

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property

    End Class

End Namespace
