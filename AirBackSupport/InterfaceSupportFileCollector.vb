''' <summary>
''' サポートデータに含めるファイルを集めるインターフェース（実装はホスト側、AirBack の clsCopySupportFiles）
''' </summary>
Public Interface InterfaceSupportFileCollector

    ''' <summary>
    ''' iniFile とその設定に従い、dtFrom～dtTo のログなどを dstDir にコピーする
    ''' </summary>
    ''' <returns>True...成功、False...失敗</returns>
    Function CopySupportFiles(ByVal dstDir As String, ByVal iniFile As String, ByVal dtFrom As Date, ByVal dtTo As Date) As Boolean

End Interface
