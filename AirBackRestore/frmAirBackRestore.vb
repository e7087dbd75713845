Imports System.IO
Imports ReadWriteXML

''' <summary>
''' AirBackRestore.exe の画面: SettingRestore を AirBackRestore モードで載せるだけ。
''' AirBack（frmHome）が AirBack.exe と同じフォルダから、ライセンスキーの 4 つの部分を引数にして起動する
''' （キーが無い時は "1 2 3 4"）。
''' </summary>
Public Class frmAirBackRestore

    '設定フォルダ（AirBack.xml）
    Private _setPath As String
    'ログフォルダ
    Private _logPath As String
    'ライセンスキー（4 分割）
    Private _licenceKey() As String

    ''' <summary>
    ''' 起動した場所から設定フォルダを決め、コマンドラインのライセンスキーを使う
    ''' </summary>
    Public Sub New()
        ' The chained constructor stores empty paths and the command-line arguments as the key;
        ' GetFolders then overwrites both paths.
        Me.New("", "", My.Application.CommandLineArgs.ToArray)
        GetFolders(_setPath, _logPath)
    End Sub

    Public Sub New(ByVal setPath As String, ByVal logPath As String, ByVal licenceKey() As String)
        InitializeComponent()
        _setPath = setPath
        _logPath = logPath
        ' Exactly four parts are always kept. Missing arguments become "" and extra ones are
        ' dropped; with two arguments, for example, parts 2 and 3 are empty.
        ReDim _licenceKey(3)
        For ii As Integer = 0 To 3
            _licenceKey(ii) = If(ii < licenceKey.Length, licenceKey(ii), "")
        Next
    End Sub

    ''' <summary>
    ''' バックアップ先にコピーされたもの（&lt;バックアップ先&gt;\RI\AirBackRestore、modCommon.CopyAirBackRestore）は
    ''' 隣の &lt;バックアップ先&gt;\RI\&lt;ユーザー名&gt;（ReadWriteConfigXML.Write が書く設定のコピー）を使う。
    ''' それ以外（AirBack.exe と同じフォルダ）は AirBack の設定フォルダ（frmStartup と同じ: ini の [Folder] Set / Log、
    ''' 無ければ CommonApplicationData\RI\AirBack\&lt;ユーザー名&gt; とその下の Log）
    ''' </summary>
    Private Shared Sub GetFolders(ByRef setPath As String, ByRef logPath As String)
        Dim dirExe As String = Path.GetDirectoryName(Application.ExecutablePath)
        ' The candidate settings folder is a sibling of the exe folder. For an exe in
        ' X:\RI\AirBackRestore it is X:\RI\<user name>.
        setPath = Path.Combine(Path.GetDirectoryName(dirExe), Environment.UserName)
        ' The presence of AirBack.xml alone decides which layout is used. Otherwise the paths fall
        ' back to the ini under CommonApplicationData.
        If File.Exists(Path.Combine(setPath, "AirBack.xml")) Then
            logPath = Path.Combine(setPath, "Log")
            Exit Sub
        End If
        Dim dirIni As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI", "AirBack", Environment.UserName)
        Dim pathIni As String = Path.Combine(dirIni, "AirBack.ini")
        setPath = SettingRestore.modRestore.ReadStringFromIni(pathIni, "Folder", "Set", "")
        ' An empty value means the key is missing or empty, and the per-user ini folder is used
        ' instead.
        If setPath = "" Then setPath = dirIni
        logPath = SettingRestore.modRestore.ReadStringFromIni(pathIni, "Folder", "Log", "")
        If logPath = "" Then logPath = Path.Combine(dirIni, "Log")
    End Sub

    Private Sub frmAirBackRestore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '--- ログ（フォルダが無い時は一時フォルダ）
            Dim objLog As New AccessLog.AccessLog(_logPath)
            '--- 設定ファイル
            Dim objReadWrite As New ReadWriteConfigXML(_setPath, _logPath, ReadWriteConfigXML.enmMode.ForPC, objLog)
            Dim objSettingMain As New ReadWriteConfigXML.clsSettingMain
            Dim objSettingSeparate() As ReadWriteConfigXML.clsSeparateSettings = Nothing
            Dim messageOut As String = ""
            ' On a read failure the form closes before any restore control is added.
            If objReadWrite.Read(_setPath, objSettingMain, objSettingSeparate, messageOut) = False Then
                MessageBox.Show(Me, "設定ファイルの読込みに失敗しました。" & vbCrLf & messageOut, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
            '--- リストア画面（ワンデイパスワードは無し）
            Dim ctlRestore As New SettingRestore.SettingRestore
            ctlRestore.Dock = DockStyle.Fill
            Me.Controls.Add(ctlRestore)
            ' Init runs after the control is docked and added, with the settings that were just
            ' read.
            ctlRestore.Init(SettingRestore.SettingRestore.enmModeRestore.AirBackRestore, _setPath, _logPath, objSettingMain, objSettingSeparate, objLog, _licenceKey, "")
        Catch ex As Exception
            MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

End Class
