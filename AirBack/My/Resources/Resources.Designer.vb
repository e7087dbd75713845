Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AirBack.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _01ようこそoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_01ようこそoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _01ようこそon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_01ようこそon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _02ユーザ登録off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_02ユーザ登録off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _02ユーザ登録on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_02ユーザ登録on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _03バックアップ元off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_03バックアップ元off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _03バックアップ元on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_03バックアップ元on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _04バックアップ先off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_04バックアップ先off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _04バックアップ先on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_04バックアップ先on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _05その他の設定off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_05その他の設定off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _05その他の設定on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_05その他の設定on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _06レポートメールoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_06レポートメールoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _06レポートメールon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_06レポートメールon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _07設定の確認と完了off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_07設定の確認と完了off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _07設定の確認と完了on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_07設定の確認と完了on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _08実行アカウントoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_08実行アカウントoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _08実行アカウントon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_08実行アカウントon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AirBack_Error() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AirBack_Error", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AirBack_Gray() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AirBack_Gray", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AirBack_Green() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AirBack_Green", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AirBack_Normal() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AirBack_Normal", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AirBack_Reverse() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AirBack_Reverse", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AirBack_Spare() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AirBack_Spare", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property AirBackIcon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AirBackIcon", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Announce() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Announce", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property backup_saki_no_kakunin() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("backup_saki_no_kakunin", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property backupNow() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("backupNow", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property desktop() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("desktop", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property document() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("document", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property freeFolder() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("freeFolder", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property HardDisk() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("HardDisk", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property hatena() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hatena", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property internet() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("internet", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property key() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("key", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property mail() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("mail", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property music() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("music", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property MyVideo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("MyVideo", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Network() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Network", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property picture() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("picture", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property RI_airback2_hachimaki_Pro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RI_airback2_hachimaki_Pro", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RI_airback2_hachimaki_Std() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RI_airback2_hachimaki_Std", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property search() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("search", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SmallClose() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmallClose", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SmallClose4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmallClose4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property USB() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("USB", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property オプションoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("オプションoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property オプションon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("オプションon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property サポートoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("サポートoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property サポートon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("サポートon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ステータス_ログoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ステータス_ログoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ステータス_ログon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ステータス_ログon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property バックアップoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("バックアップoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property バックアップon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("バックアップon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ホームoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ホームoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ホームon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ホームon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property リカバリーoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("リカバリーoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property リカバリーon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("リカバリーon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property リストアoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("リストアoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property リストアon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("リストアon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_オペレーションoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_オペレーションoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_オペレーションon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_オペレーションon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_セキュリティ設定off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_セキュリティ設定off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_セキュリティ設定on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_セキュリティ設定on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_バックアップoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_バックアップoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_バックアップon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_バックアップon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_バックアップ元off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_バックアップ元off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_バックアップ元on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_バックアップ元on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_バックアップ先off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_バックアップ先off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_バックアップ先on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_バックアップ先on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_パフォーマンス設定off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_パフォーマンス設定off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_パフォーマンス設定on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_パフォーマンス設定on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_リストアoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_リストアoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_リストアon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_リストアon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_レポートメールoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_レポートメールoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_レポートメールon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_レポートメールon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_共通設定off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_共通設定off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_共通設定on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_共通設定on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_実行アカウントoff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_実行アカウントoff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_実行アカウントon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_実行アカウントon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property 子_背景() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("子_背景", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
