''' <summary>
''' Checks the navigation tree page end to end: each test posts the tree's form through the Site
''' helpers, then reads the SQLite database and the mail log to see the stored expand status, new
''' parent and tree paths, cloned permissions, propagation flags, recomputed folder access, audit
''' rows and notification mail. The constructor rebuilds the fixture before each test, so every test
''' starts from the same tree.
''' </summary>
Public Class NavigationTreeTests

    ' Folders Shared (propagating, test2 through Web), Ops > Sub > Db (test3), Team (inheriting, test2 through Keys) and Archive
    Sub New()
        ' The constructor leaves Auditing rows alone, so audit checks read the newest row by
        ' AuditID; INSERT OR REPLACE keeps reruns from failing on the users.
        Cells("DELETE FROM PasswordLists WHERE PasswordListID > 900; DELETE FROM Permissions WHERE PasswordListID > 900; DELETE FROM FolderAccess WHERE PasswordListID > 900;
            INSERT OR REPLACE INTO Users VALUES ('test1', 'Ann', 'Lee', 'ann@test.local'), ('test2', 'Bob', 'Ray', 'bob@test.local'), ('test3', 'Cy', 'Fox', 'cy@test.local');
            INSERT INTO PasswordLists (PasswordListID, ParentID, Name, IsFolder, PropagatePermissions) VALUES
                (901, 0, 'Shared', 1, 1), (902, 901, 'Web', 0, 1), (903, 0, 'Ops', 1, 0), (904, 903, 'Sub', 1, 0), (905, 904, 'Db', 0, 0), (906, 0, 'Team', 1, 1), (907, 906, 'Keys', 0, 1), (908, 0, 'Archive', 1, 0);
            INSERT INTO Permissions VALUES (901, 'test2'), (902, 'test2'), (905, 'test3'), (906, 'test2'), (907, 'test2');
            INSERT INTO FolderAccess VALUES (901, 'test2'), (903, 'test3'), (904, 'test3'), (906, 'test2')")
    End Sub

    <Theory, InlineData("ProcessNodeExpandButton", "True"), InlineData("ProcessNodeCollapseButton", "False")>
    Public Sub ExpandAndCollapse_StoreTheNodesExpandStatus(ByVal Button As String, ByVal Status As String)
        ' The button name is posted as __EVENTTARGET, and the status text is stored exactly as
        ' given.
        PostBack("test1", Button, "SourceNodeValue", "901", "ExpandStatus", Status)
        Assert.Equal(Status, Cells("SELECT ExpandStatus FROM PasswordLists WHERE PasswordListID = 901"))
    End Sub

    <Fact>
    Public Sub Drop_MovesTheNode_AuditsIt_AndMailsItsUsers()
        Dim Token As String = Guid.NewGuid.ToString
        ' The tree sends the node text HTML-encoded, and the audit and mail must show it decoded;
        ' the GUID picks this message out of the shared log.
        Drop("903", "Ops &amp; " & Token, "False", "True", "False", "908", "Archive", "False")
        Assert.Equal("908", Cells("SELECT ParentID FROM PasswordLists WHERE PasswordListID = 903"))
        Assert.Equal("\Archive\Ops,\Archive\Ops\Sub,\Archive\Ops\Sub\Db", Cells("SELECT TreePath FROM PasswordLists WHERE PasswordListID IN (903, 904, 905) ORDER BY 1"))
        ' Archive gains test3 through Db, on which test3 holds a permission and which now sits two
        ' levels beneath Archive.
        Assert.Equal("test3", Cells("SELECT UserID FROM FolderAccess WHERE PasswordListID = 908"))
        Assert.Equal("Ann Lee (test1) updated the Password List Navigation Tree by dragging and dropping the Folder 'Ops & " & Token & "' to a different location.",
                     Cells("SELECT Description FROM Auditing WHERE PasswordListID = 903 AND UserID = 'test1' ORDER BY AuditID DESC LIMIT 1"))
        ' Messages end in END MESSAGE; Single fails unless exactly one mentions this move, and it
        ' goes to Cy, the only user with access to Ops.
        Dim Message As String = Mail().Split({"END MESSAGE"}, StringSplitOptions.None).Single(Function(m) m.Contains(Token))
        Assert.Contains("To: cy@test.local", Message)
        Assert.Contains("Subject: Password Navigation Tree Updated", Message)
        Assert.Contains("'Ops & " & Token & "' has been moved", Message)
    End Sub

    <Fact>
    Public Sub DroppedIntoAPropagatingFolder_ListAndEverythingBeneathAFolderTakeItsPermissions()
        ' Db takes Shared's only user, test2, in place of test3, and starts inheriting.
        Drop("905", "Db", "False", "False", "False", "901", "Shared", "True")
        Assert.Equal("test2", Cells("SELECT UserID FROM Permissions WHERE PasswordListID = 905"))
        Assert.Equal("1", Cells("SELECT PropagatePermissions FROM PasswordLists WHERE PasswordListID = 905"))
        Assert.Contains("'Shared'", Cells("SELECT Description FROM Auditing WHERE PasswordListID = 905 ORDER BY AuditID DESC LIMIT 1"))
        ' With Db gone, no list under Ops or Sub carries a permission, so both lose their folder
        ' access.
        Assert.Equal("", Cells("SELECT UserID FROM FolderAccess WHERE PasswordListID IN (903, 904)"))

        Drop("903", "Ops", "False", "True", "False", "901", "Shared", "True")
        Assert.Equal("test2,test2", Cells("SELECT UserID FROM Permissions WHERE PasswordListID IN (903, 904)"))
        Assert.Equal("1,1", Cells("SELECT PropagatePermissions FROM PasswordLists WHERE PasswordListID IN (903, 904)"))
    End Sub

    <Fact>
    Public Sub MovedOutOfInheritance_PropagationStops_AndFolderAccessFollows()
        ' Dest 0 is the root; Shared then loses access, as only permissions on lists nested
        ' beneath a folder count.
        Drop("902", "Web", "False", "False", "True", "0", "", "False")
        Assert.Equal("0", Cells("SELECT PropagatePermissions FROM PasswordLists WHERE PasswordListID = 902"))
        Assert.Equal("", Cells("SELECT UserID FROM FolderAccess WHERE PasswordListID = 901"))

        ' Keys stops inheriting but keeps test2, which then reaches Archive two folders up.
        Drop("906", "Team", "False", "True", "True", "908", "Archive", "False")
        Assert.Equal("0", Cells("SELECT PropagatePermissions FROM PasswordLists WHERE PasswordListID = 907"))
        Assert.Equal("test2", Cells("SELECT UserID FROM Permissions WHERE PasswordListID = 907"))
        Assert.Equal("test2", Cells("SELECT UserID FROM FolderAccess WHERE PasswordListID = 908"))
    End Sub

    <Fact>
    Public Sub PrivateList_OnlyHasFolderAccessResynchronised()
        ' A private list keeps its own test3 instead of Shared's users, yet its folder access
        ' moves from Ops to Shared.
        Drop("905", "Db", "True", "False", "False", "901", "Shared", "True")
        Assert.Equal("test3", Cells("SELECT UserID FROM Permissions WHERE PasswordListID = 905"))
        Assert.Equal("test2,test3", Cells("SELECT UserID FROM FolderAccess WHERE PasswordListID = 901 ORDER BY UserID"))
        Assert.Equal("", Cells("SELECT UserID FROM FolderAccess WHERE PasswordListID = 903"))
    End Sub

End Class
