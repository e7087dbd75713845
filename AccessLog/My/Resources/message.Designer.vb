Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  一般的な文字列等のリソースを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class message

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AccessLog.message", GetType(message).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  AccessLogDll操作 が終了しました。 PARAM={0} に類似した文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property A() As String
            Get
                Return ResourceManager.GetString("A", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  {0}　に類似した文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property C() As String
            Get
                Return ResourceManager.GetString("C", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   {0}　に類似した文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property E() As String
            Get
                Return ResourceManager.GetString("E", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   {0}　に類似した文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property I() As String
            Get
                Return ResourceManager.GetString("I", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  AccessLogDll操作 が開始しました. PARAM={0} に類似した文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property M0001() As String
            Get
                Return ResourceManager.GetString("M0001", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  AccessLogDll障害ログ記録し継続実行 ErrCode={0} Param={1} に類似した文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property M0002() As String
            Get
                Return ResourceManager.GetString("M0002", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  AccessLogDllFATAL_ERROR ErrCode={0} Param={1} に類似した文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property M0003() As String
            Get
                Return ResourceManager.GetString("M0003", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   {0}　に類似した文字列を検索します。
        '''</summary>
        Friend Shared ReadOnly Property W() As String
            Get
                Return ResourceManager.GetString("W", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
