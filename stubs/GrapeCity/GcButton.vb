' 外部コードの代替: GrapeCity のボタン コントロール (GrapeCity.Win.Buttons.GcButton) と
' GrapeCity.Win.Common の列挙体 FlatStyleEx / TextOrientation の代わりです。
' 本物のコンポーネントはリポジトリにないため、デザイナー ファイルが設定するプロパティだけを
' 受け付ける System.Windows.Forms.Button の派生クラスとして書いています。

Namespace GrapeCity.Win.Common

    ''' <summary>
    ''' ボタンの外観。デザイナーは名前のない値を CType(0, FlatStyleEx) と書くので、Flat は 0 以外です。
    ''' </summary>
    Public Enum FlatStyleEx
        Flat = 1
    End Enum

    ''' <summary>
    ''' タブの文字の向き (デザイナーは CType(1, TextOrientation) を設定します)。
    ''' </summary>
    Public Enum TextOrientation
        Horizontal = 0
    End Enum

End Namespace

Namespace GrapeCity.Win.Buttons

    ''' <summary>
    ''' 無効時の文字色を指定できるボタン。外観はどの FlatStyleEx の値でも標準の FlatStyle.Flat で描きます。
    ''' </summary>
    Public Class GcButton
        Inherits System.Windows.Forms.Button

        Private _DisabledForeColor As Color = SystemColors.GrayText
        Private _FlatStyle As GrapeCity.Win.Common.FlatStyleEx = GrapeCity.Win.Common.FlatStyleEx.Flat

        Public Sub New()
            MyBase.New()
            MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        End Sub

        ''' <summary>
        ''' Enabled = False のときの文字色。
        ''' </summary>
        Public Property DisabledForeColor() As Color
            Get
                Return _DisabledForeColor
            End Get
            Set(ByVal value As Color)
                _DisabledForeColor = value
                Invalidate()
            End Set
        End Property

        Public Shadows Property FlatStyle() As GrapeCity.Win.Common.FlatStyleEx
            Get
                Return _FlatStyle
            End Get
            Set(ByVal value As GrapeCity.Win.Common.FlatStyleEx)
                _FlatStyle = value
                MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If Enabled Then Exit Sub
            ' 無効時は標準の灰色の文字を DisabledForeColor で描き直します。
            Dim rc As Rectangle = ClientRectangle
            rc.Inflate(-FlatAppearance.BorderSize - 1, -FlatAppearance.BorderSize - 1)
            Using br As New SolidBrush(BackColor)
                pevent.Graphics.FillRectangle(br, rc)
            End Using
            TextRenderer.DrawText(pevent.Graphics, Text, Font, rc, _DisabledForeColor, _
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Sub

    End Class

End Namespace
