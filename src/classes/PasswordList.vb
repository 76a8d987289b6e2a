Namespace Passwordstate

    ' The nodes of the Password List Navigation Tree: password lists and folders
    Public Class PasswordList

        Public Shared Sub UpdateTreeViewState(ByVal PasswordListID As String, ByVal ParentID As String)
            Database.Query("UPDATE PasswordLists SET ParentID = @p1 WHERE PasswordListID = @p0", PasswordListID, ParentID)
        End Sub

        Public Shared Sub UpdateTreeViewExpandStatus(ByVal PasswordListID As String, ByVal ExpandStatus As String)
            Database.Query("UPDATE PasswordLists SET ExpandStatus = @p1 WHERE PasswordListID = @p0", PasswordListID, ExpandStatus)
        End Sub

        ' The tree path is the names from the root down to the node, each after a "\"; the nodes beneath follow one level at a time
        Public Shared Sub UpdateTreePath(ByVal PasswordListID As String)
            Database.Query("WITH RECURSIVE Above(ParentID, TreePath) AS (SELECT ParentID, '\' || Name FROM PasswordLists WHERE PasswordListID = @p0 UNION ALL SELECT Parent.ParentID, '\' || Parent.Name || Above.TreePath FROM Above JOIN PasswordLists Parent ON Parent.PasswordListID = Above.ParentID) UPDATE PasswordLists SET TreePath = (SELECT TreePath FROM Above WHERE ParentID = 0) WHERE PasswordListID = @p0", PasswordListID)
            For Each drChild As DataRow In Database.Query("SELECT PasswordListID FROM PasswordLists WHERE ParentID = @p0", PasswordListID).Rows
                UpdateTreePath(drChild.Item("PasswordListID"))
            Next
        End Sub

        ' Every node nested at any depth beneath the folder; or, where a node is given, only that node if it is nested there
        Public Shared Function CFP_QueryNestedNodesToProcess(ByVal FolderID As String, ByVal PasswordListID As String) As DataTable
            Return Database.Query("WITH RECURSIVE Nested(PasswordListID) AS (SELECT PasswordListID FROM PasswordLists WHERE ParentID = @p0 UNION SELECT Child.PasswordListID FROM PasswordLists Child JOIN Nested ON Child.ParentID = Nested.PasswordListID) SELECT PasswordListID FROM Nested WHERE @p1 = '' OR PasswordListID = @p1", FolderID, PasswordListID)
        End Function

        Public Shared Sub CloneFolderPermissions(ByVal FolderID As String, ByVal FolderName As String, ByVal PasswordListID As String, ByVal PropagatePermissions As Boolean)
            For Each drNode As DataRow In CFP_QueryNestedNodesToProcess(FolderID, PasswordListID).Rows
                Database.Query("DELETE FROM Permissions WHERE PasswordListID = @p0; INSERT INTO Permissions (PasswordListID, UserID) SELECT @p0, UserID FROM Permissions WHERE PasswordListID = @p1", drNode.Item("PasswordListID"), FolderID)
                SetPropagatePermissions(drNode.Item("PasswordListID"), PropagatePermissions)
                Audit.AddAuditing("Folder Permissions Cloned", "The permissions of the Folder '" & HttpUtility.HtmlDecode(FolderName) & "' were applied to this node.", drNode.Item("PasswordListID"), 0)
            Next
        End Sub

        Public Shared Sub SetPropagatePermissions(ByVal PasswordListID As String, ByVal PropagatePermissions As Boolean)
            Database.Query("UPDATE PasswordLists SET PropagatePermissions = @p1 WHERE PasswordListID = @p0", PasswordListID, PropagatePermissions)
        End Sub

        ' Cancels the inheritance; the node keeps the permissions it has
        Public Shared Sub DisablePermissionPropagation(ByVal PasswordListID As String)
            SetPropagatePermissions(PasswordListID, False)
        End Sub

        ' Each folder is open to the users who hold a permission on a password list nested beneath it.
        ' Recomputed for the whole tree, as the folders that were above the moved node are no longer known.
        Public Shared Sub SynchronizeFolderAccess(ByVal PasswordListID As String)
            Database.Query("DELETE FROM FolderAccess; WITH RECURSIVE Above(FolderID, PasswordListID) AS (SELECT ParentID, PasswordListID FROM PasswordLists WHERE IsFolder = 0 UNION SELECT Folder.ParentID, Above.PasswordListID FROM Above JOIN PasswordLists Folder ON Folder.PasswordListID = Above.FolderID) INSERT INTO FolderAccess (PasswordListID, UserID) SELECT DISTINCT Above.FolderID, Permissions.UserID FROM Above JOIN Permissions ON Permissions.PasswordListID = Above.PasswordListID WHERE Above.FolderID <> 0")
        End Sub

    End Class

End Namespace
