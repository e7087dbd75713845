' 外部コードの代替: Paragon のイメージバックアップウィザード rmbwizard.exe の代わりです。
' frmHome.KickImageBackup が
'   <ProgramFiles（" (x86)" を除く）>\Paragon Software\Recovery Media Builder\program\rmb2\rmbwizard.exe
' を探し、引数なし・シェル経由（Verb "runas"）で起動します。
' この代わりは起動されたことと引数を、自分と同じフォルダの rmbwizard.log に 1 行追記し、標準出力にも書いて終わります
' （メッセージボックスは出しません）。
Imports System.IO

Public Module rmbwizard

    Public Function Main(ByVal args() As String) As Integer
        Dim line As String = Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & "起動" & vbTab & "引数(" & args.Length & "): " & String.Join(" ", args)
        Console.WriteLine(line)
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "rmbwizard.log"), line & vbCrLf)
        Return 0
    End Function

End Module
