' 外部コードの代替: Windows のメモ帳（Notepad.exe、テキストを見るだけの使い方）の代わりです。
' UserStatusMonitor の「詳細」は、.log に関連付けられたプログラム（HKEY_CLASSES_ROOT\.log\shell\open\command の
' 既定値から " %1" と引用符を除いたパス）をログファイルのパスを引数にして起動し、無ければ "Notepad" を起動します。
' Mono には .log の関連付けもメモ帳も無いので:
'   Notepad.exe /register   その関連付け（"<この exe のフルパス>" %1）を Microsoft.Win32.Registry に書いて終わります
'                           （Mono ではファイル版のレジストリ、MONO_REGISTRY_PATH の下。start.sh が起動前に一度実行します）。
'   Notepad.exe <ファイル>   そのファイル（UTF-8、BOM があればそれに従う）を読み取り専用の複数行テキストボックスで
'                           出します。タイトルはファイル名。メモ帳と同じく引数の残り全部を一つのファイル名とします。
Imports System.IO
Imports Microsoft.Win32

Public Module Notepad

    <STAThread>
    Public Sub Main(ByVal args() As String)
        If args.Length = 1 AndAlso args(0) = "/register" Then
            Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey(".log\shell\open\command")
                key.SetValue("", """" & Reflection.Assembly.GetExecutingAssembly().Location & """ %1")
            End Using
            Exit Sub
        End If

        Dim fileName As String = String.Join(" ", args)
        Dim frm As New Form With {.Text = Path.GetFileName(fileName), .Size = New Size(800, 600)}
        frm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                           .Dock = DockStyle.Fill, .Text = File.ReadAllText(fileName, Text.Encoding.UTF8)})
        Application.Run(frm)
    End Sub

End Module
