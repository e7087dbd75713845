' 外部コードの代替: GrapeCity のタブ コントロール (GrapeCity.Win.Containers.GcTabControl / GcTabPage)
' と、デザイナーが設定する列挙体・NavigatorStyle の代わりです。
' 本物のコンポーネントはリポジトリにないため、デザイナー ファイルが設定するプロパティだけを受け付ける
' System.Windows.Forms.TabControl / TabPage の派生クラスとして書いています。
' 見た目だけのプロパティ (Flat, HotTrackEffect, NavigatorStyle ...) は値を保持するだけです。

Namespace GrapeCity.Win.Containers

    ''' <summary>
    ''' タブの外観。Normal 以外の値 (デザイナーの CType(13, TabAppearance) など) も受け付けます。
    ''' </summary>
    Public Enum TabAppearance
        Normal = 0
    End Enum

    Public Enum HotTrackEffect
        None = 0
    End Enum

    Public Enum VisualStyle
        [Default] = 0
    End Enum

    Public Enum TabNavigatorType
        None = 0
    End Enum

    ''' <summary>
    ''' タブのナビゲーター (スクロール ボタン) の設定。
    ''' </summary>
    Public Class NavigatorStyle
        Public Sub New(ByVal foreColor As Color, ByVal backColor As Color, ByVal visualStyle As VisualStyle, _
                       ByVal navigatorType As TabNavigatorType, ByVal buttonSize As Size, _
                       ByVal firstToolTip As String, ByVal previousToolTip As String, _
                       ByVal nextToolTip As String, ByVal lastToolTip As String)
            Me.ForeColor = foreColor
            Me.BackColor = backColor
            Me.VisualStyle = visualStyle
            Me.NavigatorType = navigatorType
            Me.ButtonSize = buttonSize
            Me.ToolTips = New String() {firstToolTip, previousToolTip, nextToolTip, lastToolTip}
        End Sub

        Public ReadOnly Property ForeColor As Color
        Public ReadOnly Property BackColor As Color
        Public ReadOnly Property VisualStyle As VisualStyle
        Public ReadOnly Property NavigatorType As TabNavigatorType
        Public ReadOnly Property ButtonSize As Size
        Public ReadOnly Property ToolTips As String()
    End Class

    Public Class GcTabControl
        Inherits System.Windows.Forms.TabControl
        Implements System.ComponentModel.ISupportInitialize

        ' The designers bracket the control with BeginInit/EndInit; nothing is deferred here.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private _Appearance As TabAppearance = TabAppearance.Normal

        ''' <summary>
        ''' 基底の System.Windows.Forms.TabAppearance は 13 などの値で例外になるため隠します。
        ''' 描画は常に基底の Normal です。
        ''' </summary>
        Public Shadows Property Appearance() As TabAppearance
            Get
                Return _Appearance
            End Get
            Set(ByVal value As TabAppearance)
                _Appearance = value
            End Set
        End Property

        Public Property Flat As Boolean
        Public Property HotTrackEffect As HotTrackEffect
        Public Property NavigatorStyle As NavigatorStyle
        Public Property OutLineColor As Color
        Public Property ShowFocus As Boolean = True
        Public Property TextOrientation As GrapeCity.Win.Common.TextOrientation
        Public Property TransparentBackground As Boolean

        ''' <summary>
        ''' Mono: フォーカスのあるページを外す (TabPages.Clear/Remove/RemoveAt) と、ページが一覧から消えた後、
        ''' SelectedIndex が直される前にフォームが次のコントロール (このタブ コントロール) を選び、基底の OnEnter が
        ''' 古い SelectedIndex で SelectedTab を読んで ArgumentOutOfRangeException になります。Enter イベントは
        ''' 基底で発生済みで、選択中のページはもう無いため、その場合だけ例外を止めます。
        ''' </summary>
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            Try
                MyBase.OnEnter(e)
            Catch ex As ArgumentOutOfRangeException When SelectedIndex >= TabCount
            End Try
        End Sub
    End Class

    Public Class GcTabPage
        Inherits System.Windows.Forms.TabPage

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub
    End Class

End Namespace
