' Partial definition of a Windows Forms window that holds the form's control fields, its working
' state and its cleanup. The constructor runs InitializeComponent before anything else, so the
' controls exist before any other member of the class touches them. Dispose releases the
' components container and then hands off to the base Form. The fields declared after the controls
' start with fixed defaults or as Nothing, so other parts of the class must assign the lists and
' arrays before reading them.
Imports System.Runtime.InteropServices
Imports ReadWriteXML.ReadWriteConfigXML
Imports CommonVB
Imports DispDriveInfo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<Guid("47D21CB2-62E2-4ECC-983E-178989EB2A0E")>
Partial Public Class frmFirstTime
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form is disposed even if disposing the container throws.
        Try
            ' The container is disposed only for an explicit Dispose call, not during
            ' finalization, and only when one was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the window handle and the child controls, so it must run
            ' whatever happened above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses elsewhere in the partial class
    ''' bind to them, and assigning a new control to a field moves those handlers to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents txtAddrRecv2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFix611 As System.Windows.Forms.Label
    Friend WithEvents txtAddrRecv1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFix610 As System.Windows.Forms.Label
    Friend WithEvents grpBoxSMTP83 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPBSServerPort As System.Windows.Forms.TextBox
    Friend WithEvents lblFix66 As System.Windows.Forms.Label
    Friend WithEvents txtPBSServerName As System.Windows.Forms.TextBox
    Friend WithEvents lblFix65 As System.Windows.Forms.Label
    Friend WithEvents txtPBSPass As System.Windows.Forms.TextBox
    Friend WithEvents lblFix68 As System.Windows.Forms.Label
    Friend WithEvents txtPBSUser As System.Windows.Forms.TextBox
    Friend WithEvents lblFix67 As System.Windows.Forms.Label
    Friend WithEvents chbLeaveGen As System.Windows.Forms.CheckBox
    Friend WithEvents PanelMode As System.Windows.Forms.Panel
    Friend WithEvents rdbModeDelete2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbModeDelete1 As System.Windows.Forms.RadioButton
    Friend WithEvents chbEncryption As System.Windows.Forms.CheckBox
    Friend WithEvents chbCompress As System.Windows.Forms.CheckBox
    Friend WithEvents lblFix512 As System.Windows.Forms.Label
    Friend WithEvents lblFix511 As System.Windows.Forms.Label
    Friend WithEvents PanelHead As System.Windows.Forms.Panel
    Friend WithEvents rdbNetwork As System.Windows.Forms.RadioButton
    Friend WithEvents rdbLocal As System.Windows.Forms.RadioButton
    Friend WithEvents lblMsg40 As System.Windows.Forms.Label
    Friend WithEvents lblDisp78 As System.Windows.Forms.Label
    Friend WithEvents lblMsgL10 As System.Windows.Forms.Label
    Friend WithEvents lblDisp77 As System.Windows.Forms.Label
    Friend WithEvents SetBackupFromEasy As SetBackupFrom2.SetBackupFrom2
    Friend WithEvents PanelReferFolder As System.Windows.Forms.Panel
    Friend WithEvents lblMsg42 As System.Windows.Forms.Label
    Friend WithEvents btnRefer As GrapeCity.Win.Buttons.GcButton
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents PanelLocal As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress1 As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress7 As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress6 As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress5 As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress4 As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress3 As System.Windows.Forms.Panel
    Friend WithEvents PnlHead As System.Windows.Forms.Panel
    Friend WithEvents picBarVertical7 As System.Windows.Forms.PictureBox
    Friend WithEvents picBarVertical6 As System.Windows.Forms.PictureBox
    Friend WithEvents picBarVertical5 As System.Windows.Forms.PictureBox
    Friend WithEvents picBarVertical4 As System.Windows.Forms.PictureBox
    Friend WithEvents picBarVertical3 As System.Windows.Forms.PictureBox
    Friend WithEvents picBarVertical1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents picToolTipMode As System.Windows.Forms.PictureBox
    Friend WithEvents lblFirst As System.Windows.Forms.Label

    ''' <summary>
    ''' A class-level Dim is Private, and the page state starts at enmPage.ManagePanel1 until other
    ''' code changes it.
    ''' </summary>
    Dim _ePage As enmPage = enmPage.ManagePanel1
    ''' <summary>
    ''' This list stays Nothing until it is assigned, so it must be created before items are added
    ''' or enumerated.
    ''' </summary>
    Private _DispDriveInfo As List(Of DispDriveInfo.DispDriveInfo)
    ''' <summary>
    ''' These three flags start cleared for each new form instance: not final-set, no drive selected
    ''' and skip not pushed.
    ''' </summary>
    Private _IsFinalSetted As Boolean = False
    Private _SelDrive As String = ""
    Private _isPushedSkip As Boolean = False
#Region "構造体"
    ''' <summary>
    ''' The settings objects are created along with the form, so they are never Nothing when first
    ''' read.
    ''' </summary>
    Private _SettingMain As New clsSettingMain
    Private _SeparateFile As New clsSeparateFile
    ''' <summary>
    ''' In VB, (0) gives the upper bound, so this array has exactly one slot at index 0, and that
    ''' slot starts as Nothing.
    ''' </summary>
    Private _SettingsSeparate(0) As clsSeparateSettings
    ''' <summary>
    ''' Both drive arrays are Nothing until something assigns them, so calling Length on them before
    ''' that throws.
    ''' </summary>
    Private _lstDrivesNow() As typDriveInfo
    Private _lstDrivesSave() As typDriveInfo
#End Region
#Region "初期表示カラー設定"

    ''' <summary>
    ''' Until it is assigned, this holds the default Color value, which equals Color.Empty.
    ''' </summary>
    Private defColor As Color
#End Region

    ''' <summary>
    ''' InitializeComponent must run first so that every WithEvents field refers to a live control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
