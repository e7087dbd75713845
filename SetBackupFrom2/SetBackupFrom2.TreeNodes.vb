' Builds the two selection trees of this backup-settings control: a category tree of fixed library
' kinds plus mail, internet and optional extra entries, and a free-folder tree of shares, local
' drives and other UNC folders. Both builders clear the given TreeView, add top-level groups in a
' fixed order and then mark child nodes from saved settings by setting Tag, ForeColor and Checked.
' DispTreeNodeForFreeFolder hands each checked saved path to SearchAndExpandTree, which walks down
' only the matching branch to find the node for that path. Each method reports failure by showing
' a message box and returning False.
Imports System.IO
Imports ReadWriteXML
Imports CommonVB.CommonFunc

Partial Public Class SetBackupFrom2
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Number of images in ImageListForCategory before any icons were added for each entry; -1
	''' means not yet recorded. For example, if the designer supplies 8 images, later rebuilds cut
	''' the list back to 8 before adding icons again.
	''' </summary>
	Private _categoryBaseImageCount As Integer = -1

	''' <summary>ノードに項目を表示</summary>
	Private Function DispTreeNodeForCategory(treeViewTmp As TreeView, tSeparateSetting As ReadWriteConfigXML.clsSeparateSettings) As Boolean
		Try
			Dim retIcon As System.Drawing.Icon = Nothing
			Dim tmp As String() = Nothing
			With treeViewTmp
				.Nodes.Clear()
				' The base count is captured only on the first call. Later calls then remove the
				' icons appended last time, so the list does not grow each time the tree is
				' rebuilt.
				If _categoryBaseImageCount < 0 Then _categoryBaseImageCount = ImageListForCategory.Images.Count
				Do While ImageListForCategory.Images.Count > _categoryBaseImageCount
					ImageListForCategory.Images.RemoveAt(ImageListForCategory.Images.Count - 1)
				Loop
				' Top-level groups are referred to by position, so they must be added in this
				' order: library 0, mail 1, internet 2, and the optional extra group 3.
				.Nodes.Add("ライブラリ", "ライブラリ")
				.Nodes(0).ForeColor = Color.Black
				.Nodes(0).ImageIndex = 0
				.Nodes(0).SelectedImageIndex = 0
				' Each library child is keyed by the enum name and shows the text from BackupKind.
				' Image indexes 1 to 5 point into the base images that the loop above keeps.
				.Nodes(0).Nodes.Add(enmBackupKind.DT.ToString, BackupKind(enmBackupKind.DT))
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ImageIndex = 1
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 1
				' With no saved settings, the library nodes keep their default look and stay
				' unchecked.
				If tSeparateSetting IsNot Nothing Then
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Tag = tSeparateSetting.tSetting(enmBackupKind.DT).BackupObject
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSeparateSetting.tSetting(enmBackupKind.DT))
					If tSeparateSetting.tSetting(enmBackupKind.DT).IsDoAct Then .Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Checked = True
				End If
				.Nodes(0).Nodes.Add(enmBackupKind.MD.ToString, BackupKind(enmBackupKind.MD))
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ImageIndex = 2
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 2
				If tSeparateSetting IsNot Nothing Then
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Tag = tSeparateSetting.tSetting(enmBackupKind.MD).BackupObject
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSeparateSetting.tSetting(enmBackupKind.MD))
					If tSeparateSetting.tSetting(enmBackupKind.MD).IsDoAct Then .Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Checked = True
				End If
				.Nodes(0).Nodes.Add(enmBackupKind.MM.ToString, BackupKind(enmBackupKind.MM))
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ImageIndex = 3
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 3
				If tSeparateSetting IsNot Nothing Then
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Tag = tSeparateSetting.tSetting(enmBackupKind.MM).BackupObject
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSeparateSetting.tSetting(enmBackupKind.MM))
					If tSeparateSetting.tSetting(enmBackupKind.MM).IsDoAct Then .Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Checked = True
				End If
				.Nodes(0).Nodes.Add(enmBackupKind.MP.ToString, BackupKind(enmBackupKind.MP))
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ImageIndex = 4
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 4
				If tSeparateSetting IsNot Nothing Then
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Tag = tSeparateSetting.tSetting(enmBackupKind.MP).BackupObject
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSeparateSetting.tSetting(enmBackupKind.MP))
					If tSeparateSetting.tSetting(enmBackupKind.MP).IsDoAct Then .Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Checked = True
				End If
				.Nodes(0).Nodes.Add(enmBackupKind.MV.ToString, BackupKind(enmBackupKind.MV))
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ImageIndex = 5
				.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 5
				If tSeparateSetting IsNot Nothing Then
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Tag = tSeparateSetting.tSetting(enmBackupKind.MV).BackupObject
					.Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSeparateSetting.tSetting(enmBackupKind.MV))
					If tSeparateSetting.tSetting(enmBackupKind.MV).IsDoAct Then .Nodes(0).Nodes(.Nodes(0).Nodes.Count - 1).Checked = True
				End If
				.Nodes.Add("メール", "メール")
				.Nodes(1).ForeColor = Color.Black
				.Nodes(1).ImageIndex = 6
				.Nodes(1).SelectedImageIndex = 6
				' Each MailerBrowser entry is split on "::". Field 0 is the node key and the
				' settings keyword, field 1 is the display text, field 2 is checked with
				' ExistsRegKey, and field 3 picks the group: "0" for mail, "1" for internet.
				For i As Integer = 0 To MailerBrowser.Length - 1
					tmp = Split(MailerBrowser(i), "::")
					If tmp(3) = "0" Then
						If ExistsRegKey(tmp(2), retIcon) Then
							' The icon from ExistsRegKey is appended, so its index is Count - 1
							' right after the Add. Adding the node at the same moment keeps the
							' node and its icon paired.
							ImageListForCategory.Images.Add("", retIcon)
							.Nodes(1).Nodes.Add(tmp(0), tmp(1))
							.Nodes(1).Nodes(.Nodes(1).Nodes.Count - 1).ImageIndex = ImageListForCategory.Images.Count - 1
							.Nodes(1).Nodes(.Nodes(1).Nodes.Count - 1).SelectedImageIndex = ImageListForCategory.Images.Count - 1
							Dim foundIndex As Integer = -1
							Dim tSetting As ReadWriteXML.ReadWriteConfigXML.clsSetting = Nothing
							' Saved state is looked up by the entry key. When nothing is found,
							' the node keeps the default colour and stays unchecked.
							tSetting = SearchSettingByKeyword(tmp(0), foundIndex, "")
							If tSetting IsNot Nothing Then
								.Nodes(1).Nodes(.Nodes(1).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSetting)
								If tSetting.IsDoAct Then .Nodes(1).Nodes(.Nodes(1).Nodes.Count - 1).Checked = True
							End If
						End If
					End If
				Next
				.Nodes.Add("インターネット", "インターネット")
				.Nodes(2).ForeColor = Color.Black
				.Nodes(2).ImageIndex = 7
				.Nodes(2).SelectedImageIndex = 7
				For i As Integer = 0 To MailerBrowser.Length - 1
					tmp = Split(MailerBrowser(i), "::")
					If tmp(3) = "1" Then
						If ExistsRegKey(tmp(2), retIcon) Then
							ImageListForCategory.Images.Add("", retIcon)
							.Nodes(2).Nodes.Add(tmp(0), tmp(1))
							.Nodes(2).Nodes(.Nodes(2).Nodes.Count - 1).ImageIndex = ImageListForCategory.Images.Count - 1
							.Nodes(2).Nodes(.Nodes(2).Nodes.Count - 1).SelectedImageIndex = ImageListForCategory.Images.Count - 1
							Dim foundIndex As Integer = -1
							Dim tSetting As ReadWriteXML.ReadWriteConfigXML.clsSetting = Nothing
							tSetting = SearchSettingByKeyword(tmp(0), foundIndex, "")
							If tSetting IsNot Nothing Then
								.Nodes(2).Nodes(.Nodes(2).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSetting)
								If tSetting.IsDoAct Then .Nodes(2).Nodes(.Nodes(2).Nodes.Count - 1).Checked = True
							End If
						End If
					End If
				Next
				' The extra group exists only in PCPro mode, and only when the registry check
				' succeeds, so it is the only group that may end up at index 3.
				If _eModeAct = enmActMode.PCPro Then
					If ExistsRegKey("SecretFolder.exe", retIcon) Then
						.Nodes.Add("その他", "その他")
						.Nodes(3).ForeColor = Color.Black
						.Nodes(3).ImageIndex = 7
						.Nodes(3).SelectedImageIndex = 7
						ImageListForCategory.Images.Add("", retIcon)
						.Nodes(3).Nodes.Add("SF", "シークレットフォルダー")
						.Nodes(3).Nodes(.Nodes(3).Nodes.Count - 1).ImageIndex = ImageListForCategory.Images.Count - 1
						.Nodes(3).Nodes(.Nodes(3).Nodes.Count - 1).SelectedImageIndex = ImageListForCategory.Images.Count - 1
						Dim foundIndex As Integer = -1
						Dim tSetting As ReadWriteXML.ReadWriteConfigXML.clsSetting = Nothing
						tSetting = SearchSettingByKeyword("SF", foundIndex, "")
						If tSetting IsNot Nothing Then
							.Nodes(3).Nodes(.Nodes(3).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSetting)
							If tSetting.IsDoAct Then .Nodes(3).Nodes(.Nodes(3).Nodes.Count - 1).Checked = True
						End If
					End If
				End If
			End With
			Return True
		Catch ex As Exception
			' The error text names the class and method before the exception message. The False
			' result lets the caller know the tree may be only partly built.
			MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name &
							":" & System.Reflection.MethodBase.GetCurrentMethod.Name & ControlChars.CrLf &
							ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try
	End Function
	''' <summary>ノードに項目を表示</summary>
	Private Function DispTreeNodeForFreeFolder(treeViewTmp As TreeView, tSeparateSetting As ReadWriteXML.ReadWriteConfigXML.clsSeparateSettings) As Boolean
		Try
			Dim myDrive As System.IO.DriveInfo = Nothing
			Dim allDrives() As String
			Dim nImageIndex As Integer
			Dim targetFolder As String
			Dim tSetting As ReadWriteXML.ReadWriteConfigXML.clsSetting = Nothing
			' Index of the last top-level node added. It starts at -1, so the first Add makes it
			' 0. In FS modes the shares group is 0 and the local group is 1; in PC modes the local
			' group is 0.
			Dim nodeNo As Integer = -1
			With treeViewTmp
				.Nodes.Clear()
				If _eModeAct = enmActMode.FS Or _eModeAct = enmActMode.FSPro Then
					nodeNo += 1
					.Nodes.Add("<共有>", "<共有>")
					.Nodes(nodeNo).ForeColor = Color.Black
					.Nodes(nodeNo).ImageIndex = 1
					.Nodes(nodeNo).SelectedImageIndex = 1
					Dim shares As Dictionary(Of String, String) = GetSharedResources(False)
					Dim shareName As String = ""
					For Each share As KeyValuePair(Of String, String) In shares
						' Share names ending in "$" are skipped, which leaves out the hidden
						' administrative shares.
						If share.Key.EndsWith("$") Then Continue For
						If share.Key.ToLower = "secretfolderfs" AndAlso _
							share.Value.ToLower = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "RI\SecretFolderFS\ClientModule").ToLower Then
							Continue For
						Else
							' Shares whose folder no longer exists are left out.
							If Not Directory.Exists(AddFolderSlash(share.Value.ToString)) Then Continue For
						End If
						shareName = share.Key.ToString
						' Each node's key is the UNC path and its text is only the share name.
						' SearchAndExpandTree rebuilds paths from these texts.
						.Nodes(nodeNo).Nodes.Add("\\" & My.Computer.Name & "\" & shareName, shareName)
						.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).ImageIndex = 4
						.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).SelectedImageIndex = 4
						' The placeholder child makes the node show as expandable before its
						' folders are listed.
						.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).Nodes.Add("<<dummy>>", "<<dummy>>")
						' Each share node gets its own fresh setting, with myShare set to True, as
						' its Tag. This is what a user starts from when ticking a share that has
						' no saved state.
						tSetting = New ReadWriteXML.ReadWriteConfigXML.clsSetting
						tSetting.Initialize(enmBackupKind.LD, False)
						tSetting.BackupObject = "\\" & My.Computer.Name & "\" & shareName
						tSetting.isNetworkDrive = False
						tSetting.myShare = True
						.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).Tag = tSetting.CloneCopy
					Next
					shares.Clear()
					' Saved selections are restored only if they are enabled, are UNC paths, and
					' answer within _timeOut. Each one is matched to the share whose
					' "\\machine\share\" prefix it starts with. For example, "\\PC1\Docs\2023"
					' matches the share node "Docs".
					For i As Integer = 0 To tSeparateSetting.tSetting.Count - 1
						If Not tSeparateSetting.tSetting(i).IsDoAct Then Continue For
						If Not (tSeparateSetting.tSetting(i).BackupObject.StartsWith("\\")) Then Continue For
						targetFolder = tSeparateSetting.tSetting(i).BackupObject
						If Not directoryExistsWithTimeout(targetFolder, _timeOut) Then Continue For
						Dim hitNode As TreeNode
						For Each hitNode In treeViewTmp.Nodes(nodeNo).Nodes
							If AddFolderSlash(targetFolder).ToLower.StartsWith(AddFolderSlash("\\" & My.Computer.Name & "\" & hitNode.Text).ToLower) Then
								SearchAndExpandTree(hitNode, targetFolder, tSeparateSetting.tSetting(i))
								Exit For
							End If
						Next
					Next
				End If
				nodeNo += 1
				Select Case _eModeAct
					Case enmActMode.PC, enmActMode.PCPro
						.Nodes.Add("<コンピュータ>", "<コンピュータ>")
					Case enmActMode.FS, enmActMode.FSPro
						.Nodes.Add("<ローカル>", "<ローカル>")
				End Select
				.Nodes(nodeNo).ForeColor = Color.Black
				.Nodes(nodeNo).ImageIndex = 0
				.Nodes(nodeNo).SelectedImageIndex = 0
				allDrives = Directory.GetLogicalDrives()
				For Each myName As String In allDrives
					' "C:\" becomes "C:" so that the key, the text and BackupObject all use the
					' short form.
					If myName.EndsWith("\") Then myName = myName.Substring(0, 2)
					If myName.ToUpper = "A:" Or myName.ToUpper = "B:" Then Continue For
					myDrive = New System.IO.DriveInfo(myName)
					If myDrive IsNot Nothing AndAlso myDrive.IsReady Then
						' Only fixed, removable and network drives are listed. Any other drive
						' type skips the node entirely.
						Select Case myDrive.DriveType
							Case DriveType.Fixed
								nImageIndex = 2
							Case DriveType.Removable
								nImageIndex = 3
							Case DriveType.Network
								If tSetting IsNot Nothing Then tSetting.isNetworkDrive = True
								nImageIndex = 4
							Case Else
								Continue For
						End Select
						.Nodes(nodeNo).Nodes.Add(myName, myName)
						.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).ImageIndex = nImageIndex
						.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).SelectedImageIndex = nImageIndex
						.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).Nodes.Add("<<dummy>>", "<<dummy>>")
						tSetting = New ReadWriteXML.ReadWriteConfigXML.clsSetting
						tSetting.Initialize(enmBackupKind.LD, False)
						tSetting.BackupObject = myName
						tSetting.isNetworkDrive = (myDrive.DriveType = DriveType.Network)
						tSetting.myShare = False
						.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).Tag = tSetting.CloneCopy
					End If
				Next
				' Local restore matches a drive by root. For example, node "C:" becomes "c:\",
				' which equals GetPathRoot("C:\Data\x").
				For i As Integer = 0 To tSeparateSetting.tSetting.Count - 1
					If Not tSeparateSetting.tSetting(i).IsDoAct Then Continue For
					targetFolder = tSeparateSetting.tSetting(i).BackupObject
					If Not directoryExistsWithTimeout(targetFolder, _timeOut) Then Continue For
					Dim hitNode As TreeNode
					For Each hitNode In treeViewTmp.Nodes(nodeNo).Nodes
						If (hitNode.Text & "\").ToLower = System.IO.Path.GetPathRoot(targetFolder).ToLower Then
							SearchAndExpandTree(hitNode, targetFolder, tSeparateSetting.tSetting(i))
							Exit For
						End If
					Next
				Next
				If .Nodes(nodeNo).Nodes.Count > 0 AndAlso Not .Nodes(nodeNo).IsExpanded Then
					.Nodes(nodeNo).Expand()
				End If
				' Easy screen mode in the PC modes stops here, with no "<その他>" group.
				If (_eModeAct = enmActMode.PC Or _eModeAct = enmActMode.PCPro) And _eModeScr = enmScrMode.Easy Then
					Return True
				End If
				nodeNo += 1
				.Nodes.Add("<その他>", "<その他>")
				.Nodes(nodeNo).ForeColor = Color.Black
				.Nodes(nodeNo).ImageIndex = 1
				.Nodes(nodeNo).SelectedImageIndex = 1
				' This group collects saved LD settings that are UNC folders reached neither as
				' this computer's own share nor as a mapped network drive. Each one is listed
				' flat, with its saved state.
				For i As Integer = 0 To tSeparateSetting.tSetting.Count - 1
					If tSeparateSetting.tSetting(i).BackupKind <> enmBackupKind.LD Then Continue For
					If tSeparateSetting.tSetting(i).myShare Then Continue For
					If (Not tSeparateSetting.tSetting(i).BackupObject.StartsWith("\\")) Or tSeparateSetting.tSetting(i).isNetworkDrive Then Continue For
					targetFolder = tSeparateSetting.tSetting(i).BackupObject
					If Not directoryExistsWithTimeout(targetFolder, _timeOut) Then Continue For
					.Nodes(nodeNo).Nodes.Add(tSeparateSetting.tSetting(i).BackupObject, tSeparateSetting.tSetting(i).BackupObject)
					.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).Tag = tSeparateSetting.tSetting(i).CloneCopy
					.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).Checked = tSeparateSetting.tSetting(i).IsDoAct
					.Nodes(nodeNo).Nodes(.Nodes(nodeNo).Nodes.Count - 1).ForeColor = GetNodeTextForeColor(tSeparateSetting.tSetting(i))
				Next
				' An empty group is removed, so the tree keeps only groups that have entries.
				If .Nodes(nodeNo).Nodes.Count > 0 Then
					.Nodes(nodeNo).Expand()
					.Nodes(nodeNo).EnsureVisible()
				Else
					.Nodes(nodeNo).Remove()
				End If
			End With
			Return True
		Catch ex As Exception
			MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name &
							":" & System.Reflection.MethodBase.GetCurrentMethod.Name & ControlChars.CrLf &
							ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try
	End Function
	''' <summary>
	''' Returns True once some node in startNode's subtree has been given tSetTarget's Tag, colour
	''' and check state. Recursion goes only into children whose path is a prefix of the target.
	''' </summary>
	Private Function SearchAndExpandTree(startNode As TreeNode, path As String, tSetTarget As ReadWriteXML.ReadWriteConfigXML.clsSetting) As Boolean
		Try
			' Non-share targets match on node text, compared with a trailing slash and ignoring
			' case. For example, drive node "C:" and path "C:\" both become "c:\".
			If tSetTarget.myShare = False Then
				If (AddFolderSlash(startNode.Text).ToLower = AddFolderSlash(path).ToLower) Then
					startNode.Tag = tSetTarget.CloneCopy
					startNode.ForeColor = GetNodeTextForeColor(tSetTarget)
					If tSetTarget.IsDoAct Then startNode.Checked = True
					Return True
				End If
			Else
				If tSetTarget.myShare = True Then
					' Share targets are compared by full path with the top-level group dropped.
					' For example, "<共有>\Docs\2023" becomes "\Docs\2023", and "\\PC1\Docs\2023"
					' with "\\pc1\" replaced becomes "\docs\2023". These are equal ignoring case.
					Dim paths As String() = Split(startNode.FullPath, "\")
					Dim tmp As String = ""
					For i As Integer = 1 To paths.Length - 1
						tmp = tmp & "\" & paths(i)
					Next
					If tmp.ToLower = path.ToLower.Replace("\\" & My.Computer.Name.ToLower & "\", "\").ToLower Then
						startNode.Tag = tSetTarget.CloneCopy
						startNode.ForeColor = GetNodeTextForeColor(tSetTarget)
						If tSetTarget.IsDoAct Then startNode.Checked = True
						Return True
					End If
				End If
			End If
			' A lone placeholder child means this node's folders are not listed yet. The node is
			' expanded first so that Find below has real children to search.
			If startNode.Nodes.Count = 1 AndAlso startNode.Nodes(0).Text = "<<dummy>>" Then
				startNode.Expand()
				startNode.EnsureVisible()
			End If
			' Find searches all descendants by key, so a node whose Name equals the full path is
			' taken directly without walking the levels.
			Dim hit As TreeNode() = startNode.Nodes.Find(path, True)
			If hit.Length > 0 Then
				hit(0).Tag = tSetTarget.CloneCopy
				hit(0).ForeColor = GetNodeTextForeColor(tSetTarget)
				If tSetTarget.IsDoAct Then hit(0).Checked = True
				Return True
			End If
			Dim parentNodeName = GetParentNode(startNode).Text
			If startNode.Nodes.Count <> 0 Then
				For Each childNode As TreeNode In startNode.Nodes
					' This descends only into children whose FullPath is a prefix of the target,
					' which keeps the search to one branch. The candidate string is the
					' GetParentNode text, a backslash, then the path with "\\machine\" removed.
					' Under Mono the drive node is "/" and paths use "/": FullPath reads "<コンピュータ>\/\tmp" for
					' "/tmp", so there both sides are compared with "/" only ("<コンピュータ>//tmp").
					Dim target As String = (parentNodeName & "\" & path).ToLower.Replace("\\" & My.Computer.Name.ToLower & "\", "")
					Dim noPath As String = childNode.FullPath.ToLower
					If IO.Path.DirectorySeparatorChar <> "\"c Then target = target.Replace("\", "/") : noPath = noPath.Replace("/\", "/").Replace("\", "/")
					If target.StartsWith(noPath) Then
						If SearchAndExpandTree(childNode, path, tSetTarget) Then
							Return True
						End If
					End If
				Next
			End If
			' False means nothing in this subtree matched. The loop in the caller then tries the
			' next sibling.
			Return False
		Catch ex As Exception
			MessageBox.Show(Me, System.Reflection.MethodBase.GetCurrentMethod.ReflectedType.Name &
							":" & System.Reflection.MethodBase.GetCurrentMethod.Name & ControlChars.CrLf &
							ex.Message, "AirBack エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try
	End Function
End Class
