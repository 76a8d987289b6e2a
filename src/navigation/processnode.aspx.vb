Imports System.Web
Imports Passwordstate

Partial Class navigation_processnode
    Inherits System.Web.UI.Page

    Protected Sub ProcessNodeDropButton_Click(sender As Object, e As EventArgs) Handles ProcessNodeDropButton.Click

        PasswordList.UpdateTreeViewState(SourceNodeValue.Text, DestNodeValue.Text)

        Dim AuditDescription As String = ""
        If SourceNodeFolder.Text = "False" Then
            AuditDescription = HttpContext.Current.Session("FirstName") & " " & HttpContext.Current.Session("Surname") & " (" & HttpContext.Current.Session("UserID") & ") updated the Password List Navigation Tree by dragging and dropping the Password List '" & HttpUtility.HtmlDecode(SourceNodeText.Text) & "' to a different location."
        Else
            AuditDescription = HttpContext.Current.Session("FirstName") & " " & HttpContext.Current.Session("Surname") & " (" & HttpContext.Current.Session("UserID") & ") updated the Password List Navigation Tree by dragging and dropping the Folder '" & HttpUtility.HtmlDecode(SourceNodeText.Text) & "' to a different location."
        End If
        Audit.AddAuditing("Password Navigation Tree Updated", AuditDescription, SourceNodeValue.Text, 0)

        If SourceNodePrivate.Text = "True" And SourceNodeFolder.Text = "False" Then
            PasswordList.SynchronizeFolderAccess(SourceNodeValue.Text)
        End If

        If SourceNodePrivate.Text = "False" Then

            ' Moving a password list into a private folder
            If SourceNodeFolder.Text = "False" And SourceNodePropagatePermissions.Text = "False" And DestNodePropagatePermissions.Text = "True" Then
                PasswordList.CloneFolderPermissions(DestNodeValue.Text, DestNodeText.Text, SourceNodeValue.Text, True)
                PasswordList.SynchronizeFolderAccess(SourceNodeValue.Text)
            End If

            ' Moving a folder into a private folder
            If SourceNodeFolder.Text = "True" And SourceNodePropagatePermissions.Text = "False" And DestNodePropagatePermissions.Text = "True" Then
                PasswordList.CloneFolderPermissions(DestNodeValue.Text, DestNodeText.Text, "", True)
                PasswordList.SynchronizeFolderAccess(SourceNodeValue.Text)
            End If

            ' Moving a password list out of a private folder and into the root of the tree
            ' Need to remove folder permissions
            If SourceNodeFolder.Text = "False" And SourceNodePropagatePermissions.Text = "True" And (DestNodePropagatePermissions.Text = "False" Or DestNodeValue.Text = "0") Then
                PasswordList.SetPropagatePermissions(SourceNodeValue.Text, False)
                PasswordList.SynchronizeFolderAccess(SourceNodeValue.Text)
            End If

            ' Moving an inherited folder in a shared list to a root of the tree
            ' We shouldn't remove permissions here that have been defined on the folder level
            ' In other words...cancel the inheritance process
            If SourceNodeFolder.Text = "True" And SourceNodePropagatePermissions.Text = "True" And DestNodePropagatePermissions.Text = "False" Then
                ' disable permission propagation on all subfolders, and synchronize permissions with all neswted password lists
                Dim dtFolders As New DataTable
                dtFolders = PasswordList.CFP_QueryNestedNodesToProcess(SourceNodeValue.Text, "")
                For Each drFolder As DataRow In dtFolders.Rows
                    PasswordList.DisablePermissionPropagation(drFolder.Item("PasswordListID"))
                Next
                dtFolders.Dispose()
                PasswordList.SynchronizeFolderAccess(SourceNodeValue.Text)
            End If

            ' Moving a password list into an inherited folder
            If SourceNodeFolder.Text = "False" And SourceNodePropagatePermissions.Text = "True" And DestNodePropagatePermissions.Text = "True" Then
                ' synchronize an individual password list with its parent
                Dim dtFolders As New DataTable
                dtFolders = PasswordList.CFP_QueryNestedNodesToProcess(SourceNodeValue.Text, "")
                For Each drFolder As DataRow In dtFolders.Rows
                    PasswordList.DisablePermissionPropagation(drFolder.Item("PasswordListID"))
                Next
                dtFolders.Dispose()
                PasswordList.CloneFolderPermissions(DestNodeValue.Text, DestNodeText.Text, SourceNodeValue.Text, True)
            End If

            ' Moving an inherited folder into a parent folder
            If SourceNodeFolder.Text = "True" And SourceNodePropagatePermissions.Text = "True" And DestNodePropagatePermissions.Text = "True" Then
                ' For each nested folder we need to apply the parent permissions to each subfolder and also apply to all nested password lists
                PasswordList.CloneFolderPermissions(DestNodeValue.Text, DestNodeText.Text, SourceNodeValue.Text, True)
                Dim dtFolders As New DataTable
                dtFolders = PasswordList.CFP_QueryNestedNodesToProcess(SourceNodeValue.Text, "")
                For Each drFolder As DataRow In dtFolders.Rows
                    PasswordList.CloneFolderPermissions(DestNodeValue.Text, DestNodeText.Text, drFolder.Item("PasswordListID"), True)
                Next
                dtFolders.Dispose()
            End If

            ' Moving one password list into the root of a private folder
            If SourceNodeFolder.Text = "False" And SourceNodePropagatePermissions.Text = "False" And DestNodePropagatePermissions.Text = "False" Then
                PasswordList.SynchronizeFolderAccess(SourceNodeValue.Text)
            End If

            ' Moving one folder into a private folder
            If SourceNodeFolder.Text = "True" And SourceNodePropagatePermissions.Text = "False" And DestNodePropagatePermissions.Text = "False" Then
                PasswordList.SynchronizeFolderAccess(SourceNodeValue.Text)
            End If

        End If


        Email.NotifyUserNavigationTreeUpdated("Password Navigation Tree Updated", SourceNodeValue.Text, SourceNodeText.Text)

        PasswordList.UpdateTreePath(SourceNodeValue.Text)

    End Sub

    Private Sub ProcessNodeCollapseButton_Click(sender As Object, e As EventArgs) Handles ProcessNodeCollapseButton.Click
        If Session("PassiveNode") = False Then
            PasswordList.UpdateTreeViewExpandStatus(SourceNodeValue.Text, ExpandStatus.Text)
        End If
    End Sub

    Private Sub ProcessNodeExpandButton_Click(sender As Object, e As EventArgs) Handles ProcessNodeExpandButton.Click
        If Session("PassiveNode") = False Then
            PasswordList.UpdateTreeViewExpandStatus(SourceNodeValue.Text, ExpandStatus.Text)
        End If
    End Sub

End Class
