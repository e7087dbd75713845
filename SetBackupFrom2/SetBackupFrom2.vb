' Designer half of a user control: it disposes the control's designer component container, then
' the base control, and declares two tree views, a message label, two Japanese caption constants,
' three sets of configuration setting objects and event-bound references to schedule, selection
' and passphrase forms.
Imports System.ComponentModel
Imports GrapeCity.Win.Buttons
Imports GrapeCity.Win.Containers
Imports ReadWriteXML

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<LicenseProvider(GetType(LicenseProvider))> _
Partial Public Class SetBackupFrom2
    Inherits System.Windows.Forms.UserControl

    'ユーザー コントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base dispose runs even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit dispose call, and is skipped when it
            ' was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TreeViewCategory As TreeViewEx
    Friend WithEvents TreeViewFolder As TreeViewEx
    Friend WithEvents lblMsg As Label

    Private Const KeywordCategory As String = "カテゴリーから選択"
    Private Const KeywordFolder As String = "フォルダから選択"

    'バックアップ対象

    'main setting
    Private _tMainSetting As ReadWriteConfigXML.clsSettingMain
    Private _tSeparateSetting As ReadWriteConfigXML.clsSeparateSettings
    Private _tSeparateFile As ReadWriteConfigXML.clsSeparateFile

    Private _tMainSettingS As ReadWriteConfigXML.clsSettingMain
    Private _tSeparateSettingS As ReadWriteConfigXML.clsSeparateSettings
    Private _tSeparateFileS As ReadWriteConfigXML.clsSeparateFile

    Private _tSeparateSettingR As ReadWriteConfigXML.clsSeparateSettings

    Private _isNoAction As Boolean


    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new form moves any Handles-bound handlers
    ''' to that instance.
    ''' </summary>
    Private WithEvents _frmSchedule As frmSchedule
    Private WithEvents _frmSelectFolderAndFile As frmSelectFolderAndFile
    Private WithEvents _frmSelectFile As frmSelectFile

    Private WithEvents _dlgInput As dlgInputPassPhrase

End Class
