' Shows which drive letter is being changed into which, read from a packed string that SetInfo
' stores before the form loads. On load, two labels are filled with the source and target drives;
' OK and Cancel only set DialogResult and close.
Imports System
Imports System.Data.OleDb
Imports System.Text
Imports Microsoft.VisualBasic.ControlChars
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Xml.Serialization
Imports DispDriveInfo.clsDriveManage
Imports System.Management


Public Class dlgChangeDriveLetter

  Dim Encord As System.Text.Encoding = System.Text.Encoding.ASCII
  ''' <summary>
  ''' Holds four single characters in order: target letter, kind, owner, source letter.
  ''' </summary>
  Private _letterKindOwner As String = ""


  ''' <summary>
  ''' Call this before showing the dialog, since Load reads the value only once.
  ''' </summary>
  Friend Sub SetInfo(ByVal letterKindOwner As String)
    _letterKindOwner = letterKindOwner
  End Sub

  Private Sub dlgChangeDriveLetter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      TopMost = True
      Me.lblDriveFrom.Text = ""
      Me.lblDriveTo.Text = ""
      ' Blank or shorter than four characters leaves both labels empty, which keeps the Substring
      ' calls below from throwing.
      If _letterKindOwner.Trim() = "" OrElse _letterKindOwner.Length < 4 Then
        Return
      End If
      Dim driveTo As String = _letterKindOwner.Substring(0, 1)
      Dim driveKind As String = _letterKindOwner.Substring(1, 1)
      Dim owner As String = _letterKindOwner.Substring(2, 1)
      Dim driveFrom As String = _letterKindOwner.Substring(3, 1)
      ' A blank character shows a placeholder, so "DxyE" gives "E:\" as source and "D:\" as
      ' target.
      If driveFrom.Trim() = "" Then
        Me.lblDriveFrom.Text = "空"
      Else
        Me.lblDriveFrom.Text = driveFrom.ToUpper() + ":\"
      End If
      If driveTo.Trim() = "" Then
        Me.lblDriveTo.Text = "空"
      Else
        Me.lblDriveTo.Text = driveTo.ToUpper() + ":\"
      End If
    Catch ex As Exception
      MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.Name + ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + ControlChars.CrLf + ex.Message,
              "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    ' The caller of ShowDialog reads this result.
    DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

End Class
