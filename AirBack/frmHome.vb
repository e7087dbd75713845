' Declares fields for the main home form: designer controls bound WithEvents, lists of backup
' source and destination settings, tab page managers, status monitor arrays and drive information
' arrays. No methods appear here, and every reference field starts as Nothing until it is
' assigned.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Buttons
Imports GrapeCity.Win.[Editors]
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System
Imports System.IO.Path
Imports System.Drawing.Printing
Imports System.Collections.Generic
Imports SetBackupFrom2
Imports SetBackupTo
Imports ReadWriteXML
Imports DispDriveInfo


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers with Handles clauses bind to these controls, and assigning a new
    ''' control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents btnPnlBackup As System.Windows.Forms.Panel
    Friend WithEvents picBarVertical2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents picToolTipAC As System.Windows.Forms.PictureBox
    Friend WithEvents picToolTipDel As System.Windows.Forms.PictureBox
    Friend WithEvents chbDispSplash As System.Windows.Forms.CheckBox

    'ボタンセット２ボタン用配列
    'ボタン名、タブページタイトル、見出し、メニュート、ボタン数、次、戻る


    'ボタンセット３ボタン用配列
    'ボタン名、タブページタイトル、見出し、メニュート、ボタン数


    'ボタンセット２表示カレントページ
    Private eButtonSet2 As SetBackupTo.SetBackupTo.enmPage


    ''' <summary>
    ''' Both lists start as Nothing, so they must be created before any Add or index access.
    ''' </summary>
    Private _SetBackupTo As List(Of SetBackupTo.SetBackupTo)
    Private _SetBackupFrom2 As List(Of SetBackupFrom2.SetBackupFrom2)

    '選択中の設定のインデックス(バックアップ先)


    Private _TabPageManagerTo As TabMangerForGC

    Private _TabPageManagerFrom As TabPageManager



    'スキャンしたドライブレター
    Private _lstDrive() As String

    'ステータスモニタ
    Private _StatusMonitorBk() As UserStatusMonitor
    ''' <summary>
    ''' Both arrays are unsized until assigned or ReDim'd, so indexing them before that throws.
    ''' </summary>
    Private _StatusMonitorRt() As UserStatusMonitor

    '設定が変更されたフラグ


    'ドライブ文字と機器名の組
    Private _dispDriveInfo As List(Of DispDriveInfo.DispDriveInfo)


    ''' <summary>
    ''' Being Const, the value 7 is compiled into every place that uses it.
    ''' </summary>
    Private Const MAX_ROWS As Integer = 7

    ''' <summary>
    ''' These two arrays share one element type but are held separately, and both stay Nothing until
    ''' filled.
    ''' </summary>
    Private _lstDrivesNow As modCommon.typDriveInfo()
    Private _lstDrivesSave As modCommon.typDriveInfo()

    'ColorTable


End Class
