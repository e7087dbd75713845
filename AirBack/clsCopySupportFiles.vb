''' <summary>
''' Collects support files for one setup into a destination folder that must already exist. It reads
''' the log folder and the "Set" folder from the given ini file, then copies the ini file, a
''' matching xml file and the date-stamped log files that fall in a date range. CopySupportFiles
''' checks its inputs and reads the ini through ReadStringFromIni, which calls
''' GetPrivateProfileString. It then hands everything to CopyZipBase, which reports any failure
''' through a message string that CopySupportFiles shows in an error box.
''' </summary>
Public Class clsCopySupportFiles
    Implements AirBackSupport.InterfaceSupportFileCollector
    ''' <summary>
    ''' Ini section and keys read by CopySupportFiles: under [Folder], "Log" gives the log folder
    ''' and "Set" the config folder, and both must be non-empty.
    ''' </summary>
    Private Const SEC_FOLDER As String = "Folder"
    Private Const KEY_CFG As String = "Set"
    Private Const KEY_LOG As String = "Log"

    ''' <summary>
    ''' Win32 ini reader; with CharSet Auto the Unicode entry point is used on current Windows, so
    ''' the StringBuilder receives UTF-16 text and nSize counts characters.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("KERNEL32.DLL", _
                                              CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Shared Function GetPrivateProfileString( _
                                                    ByVal lpAppName As String, _
                                                    ByVal lpKeyName As String, _
                                                    ByVal lpDefault As String, _
                                                    ByVal lpReturnedString As System.Text.StringBuilder, _
                                                    ByVal nSize As Integer, _
                                                    ByVal iniFilename As String _
                                            ) As Integer
    End Function

    ''' <summary>
    ''' Returns False without copying when the destination folder or ini file is missing or either
    ''' folder key is empty, and returns False after showing an error box when the copy step fails.
    ''' Unexpected exceptions are rethrown as a plain Exception carrying only the original message.
    ''' </summary>
    Private Function CopySupportFiles(ByVal dstDir As String, ByVal iniFile As String, ByVal dtFrom As Date, ByVal dtTo As Date) As Boolean Implements AirBackSupport.InterfaceSupportFileCollector.CopySupportFiles
        Try
            If System.IO.Directory.Exists(dstDir) = False Then Return False
            If System.IO.File.Exists(iniFile) = False Then Return False
            '
            'iniファイルに設定されているログフォルダを取得
            '
            Dim logDir As String = ReadStringFromIni(iniFile, SEC_FOLDER, KEY_LOG, "")
            ' An absent key yields the empty default, so a missing Log entry ends the method here.
            If logDir.Length = 0 Then Return False
            Dim cfgDir As String = ReadStringFromIni(iniFile, SEC_FOLDER, KEY_CFG, "")
            If cfgDir.Length = 0 Then Return False
            Dim msg As String = ""
            '
            'ログファイルを対象期間でコピー
            '
            If CopyZipBase(dstDir, iniFile, logDir, cfgDir, dtFrom, dtTo, msg) = False Then
                ' msg holds the exception text filled in by CopyZipBase's catch block.
                MessageBox.Show("CopyZipBase失敗" & vbCrLf & msg, "AirBack エラー", _
                                         MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            '
            Return True
            '
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Creates tempZipFolder if needed and copies into it the ini file, an xml file with the same
    ''' base name beside it, and each file under logFolder whose name ends in a valid year-month-day
    ''' stamp within dtFrom..dtTo. Any exception stops the copy, puts its text into msg and returns
    ''' False; files already copied stay in place.
    ''' </summary>
    Private Function CopyZipBase(ByVal tempZipFolder As String, _
                                 ByVal iniFile As String, _
                                 ByVal logFolder As String, _
                                 ByVal cfgFolder As String, _
                                 ByVal dtFrom As Date, ByVal dtTo As Date, _
                                 Optional ByRef msg As String = "") As Boolean
        Try
            '
            ' フォルダが存在しない場合作成する
            '
            If System.IO.Directory.Exists(tempZipFolder) = False Then
                System.IO.Directory.CreateDirectory(tempZipFolder)
            End If

            '
            'iniファイルをコピー
            '
            If System.IO.File.Exists(iniFile) = True Then
                ' Overwrite is True, so collecting into the same folder again replaces earlier
                ' copies.
                System.IO.File.Copy(iniFile, System.IO.Path.Combine(tempZipFolder, _
                            System.IO.Path.GetFileName(iniFile)), True)
            End If
            '
            'xmlファイルをコピー
            '
            Dim xmlFile As String = System.IO.Path.Combine( _
                            System.IO.Path.GetDirectoryName(iniFile.ToLower), _
                            System.IO.Path.GetFileName(iniFile).ToLower.Replace(".ini", ".xml"))
            ' The xml path is the lower-cased ini path with each ".ini" in the file name replaced by ".xml",
            ' e.g. C:\Cfg\AB.INI becomes c:\cfg\ab.xml. Windows paths are case-insensitive, so
            ' the lookup still matches.
            If System.IO.File.Exists(xmlFile) = True Then
                System.IO.File.Copy(xmlFile, System.IO.Path.Combine(tempZipFolder, _
                            System.IO.Path.GetFileName(xmlFile)), True)
            End If
            'ログフォルダコピー
            '
            If System.IO.Directory.Exists(logFolder) = True Then
                Dim tmpDir As String
                ' Log files land in a "log" subfolder of the destination, created once before the
                ' loop.
                If System.IO.Directory.Exists(tempZipFolder & "\log") = False Then
                    System.IO.Directory.CreateDirectory(tempZipFolder & "\log")
                Else
                End If
                '
                'フォルダが存在する場合，中に含まれるファイル分繰り返す
                '
                Dim fn As String() = System.IO.Directory.GetFiles(logFolder, "*", _
                                                    IO.SearchOption.AllDirectories)
                Dim i As Integer
                For i = 0 To fn.Length - 1
                    '
                    'CSVファイル名(yyyyMMdd.csv)を年月日,年月,年に分解
                    '
                    tmpDir = IO.Path.GetFileNameWithoutExtension(fn(i))
                    ' Names shorter than eight characters are skipped. The last eight characters
                    ' are read as yyyyMMdd: for a 12-character name the year is Substring(4,4),
                    ' the month Substring(8,2) and the day Substring(10,2), and any prefix is
                    ' ignored.
                    If tmpDir.Length >= 8 Then
                        Dim y As String = tmpDir.Substring(tmpDir.Length - 8, 4)
                        Dim m As String = tmpDir.Substring(tmpDir.Length - 4, 2)
                        Dim d As String = tmpDir.Substring(tmpDir.Length - 2, 2)
                        ' IsDate rejects non-numeric or impossible parts such as month 13, so
                        ' those files are skipped rather than making CDate throw.
                        If IsDate(y & "-" & m & "-" & d) Then
                            Dim dt As Date = CDate(y & "-" & m & "-" & d)
                            ' Both ends are inclusive. dt is midnight of the stamped day, so a
                            ' dtTo carrying a time of day still includes that day, while a dtFrom
                            ' later than midnight excludes its own day.
                            If dtFrom <= dt And dt <= dtTo Then
                                System.IO.File.Copy(fn(i), _
                                    System.IO.Path.Combine( _
                                    System.IO.Path.Combine(tempZipFolder, "log"), _
                                    System.IO.Path.GetFileName(fn(i))), True)
                            End If
                        End If
                    End If
                Next i
            End If
            Return True
        Catch ex As Exception
            msg = ex.ToString & ":" & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recursively copies sourceDirName into destDirName, overwriting existing files and skipping
    ''' any subfolder named "installer" in any letter case. A newly created destination takes the
    ''' source folder's attributes. An error at this level sets msg and returns False.
    ''' </summary>
    Private Function CopyDirectory(ByVal sourceDirName As String, _
                          ByVal destDirName As String, _
                          Optional ByRef msg As String = "") As Boolean
        Try

            If Not System.IO.Directory.Exists(destDirName) Then
                System.IO.Directory.CreateDirectory(destDirName)
                System.IO.File.SetAttributes(destDirName, _
                                          System.IO.File.GetAttributes(sourceDirName))
            End If
            ' A trailing separator is ensured so file and folder names can be appended by plain
            ' concatenation below.
            If destDirName(destDirName.Length - 1) <> _
                    System.IO.Path.DirectorySeparatorChar Then
                destDirName = destDirName + System.IO.Path.DirectorySeparatorChar
            End If
            Dim files As String() = System.IO.Directory.GetFiles(sourceDirName)
            Dim file As String
            For Each file In files
                System.IO.File.Copy(file,
                destDirName + System.IO.Path.GetFileName(file), True)
            Next file
            Dim dirs As String() = System.IO.Directory.GetDirectories(sourceDirName)
            Dim subdir As String
            For Each subdir In dirs
                'INSTALLERが含まれている場合，コピーしない
                If System.IO.Path.GetFileName(subdir).ToLower = "installer" Then
                Else
                    ' Each subfolder is copied into a folder of the same name under the
                    ' destination.
                    CopyDirectory(subdir, _
                                  destDirName + System.IO.Path.GetFileName(subdir))
                End If
            Next subdir
            Return True
        Catch ex As Exception
            msg = ex.ToString & ":" & ex.Message
            Return False
        End Try
    End Function
    'INIからデータの取得（応用の部分）
    Private Function ReadStringFromIni(ByVal IniFile As String, _
                                       ByVal SectionName As String, _
                                       ByVal KeyName As String, _
                                       Optional ByVal DefaultVal As String = "") As String
        Try
            ' Returns the value of KeyName in SectionName, or DefaultVal when the file is missing
            ' or the key is absent. The buffer holds 1024 characters, so GetPrivateProfileString
            ' cuts longer values to 1023 characters.
            Dim bufStr As New System.Text.StringBuilder("", 1024)
            Dim BufSize As Integer
            Dim RetVal As Integer
            '
            'iniファイルが無い場合，デフォルト値を返す
            '
            If System.IO.File.Exists(IniFile) = False Then
                Return DefaultVal
            Else
            End If
            '
            BufSize = bufStr.Capacity
            '
            'INIファイルキー値の読み込み
            '(戻り値は取得した文字数，見つけられない場合は0)
            '
            RetVal = GetPrivateProfileString(SectionName, _
                                              KeyName, DefaultVal, _
                                              bufStr, _
                                              BufSize, IniFile)
            '
            'StringBuilder バッファの文字列取得
            '
            Return bufStr.ToString()
        Catch ex As Exception
            ' Rethrows with the method name appended so the message shows where the ini read
            ' failed.
            Throw New ApplicationException( _
                ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function
End Class
