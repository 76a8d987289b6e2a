Namespace Passwordstate

    Public Class Email

        ' Mails each user who can see the node: a permission on it, or access to it as a folder
        Public Shared Sub NotifyUserNavigationTreeUpdated(ByVal Subject As String, ByVal PasswordListID As String, ByVal NodeText As String)
            Dim dtUsers As DataTable = Database.Query("SELECT EmailAddress FROM Users WHERE UserID IN (SELECT UserID FROM Permissions WHERE PasswordListID = @p0 UNION SELECT UserID FROM FolderAccess WHERE PasswordListID = @p0)", PasswordListID)
            Dim Smtp As New SmtpClient
            For Each drUser As DataRow In dtUsers.Rows
                Dim Message As New MailMessage
                Message.To.Add(drUser.Item("EmailAddress"))
                Message.Subject = Subject
                Message.Body = "The Password List or Folder '" & HttpUtility.HtmlDecode(NodeText) & "' has been moved to a different location in the Password List Navigation Tree."
                Smtp.Send(Message)
            Next
        End Sub

    End Class

End Namespace
