' Holds application-wide state as public module fields, reachable unqualified from any code in the
' project, covering settings, paths, forms and licence data.
Option Explicit On

Module modAirBack

    'フォームのロケーション
    Public _FirstPoint As Point
    Public _AccessLog As AccessLog.AccessLog

    'XMLファイル関連
    Public _RdWrSettingXML As ReadWriteXML.ReadWriteConfigXML
    Public _SettingMain As ReadWriteXML.ReadWriteConfigXML.clsSettingMain
    ''' <summary>
    ''' Declared with no size, this array stays Nothing until some code assigns it, so check before
    ''' indexing.
    ''' </summary>
    Public _SettingsSeparate() As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings

    'セットアップ時にセットする
    Public _SetPath As String
    Public _LogPath As String
    Public _TmpPath As String

    'タイムアウト設定（秒）
    Public _TimeOut As Integer

    '復元用（同期用）フラグ
    Public _RestoreOrDelete As RestoreOrDelete

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to the events of whatever form this field holds.
    ''' </summary>
    Public WithEvents _frmHome As frmHome
    Public WithEvents _dlgMonitor As dlgMonitor

    Public _LicenceKey() As String
    Public _debugMode As Boolean
    Public _supportLimit As String
    Public _enmProVersion As CommonVB.CommonFunc.enmProVersion

End Module
