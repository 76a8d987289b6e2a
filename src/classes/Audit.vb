Namespace Passwordstate

    Public Class Audit

        Public Shared Sub AddAuditing(ByVal Activity As String, ByVal Description As String, ByVal PasswordListID As String, ByVal PasswordID As Integer)
            ' Stamps each row with the local time as sortable text and with the UserID held in the
            ' current session, so it needs a request that has a session.
            Database.Query("INSERT INTO Auditing (DateTime, UserID, Activity, Description, PasswordListID, PasswordID) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", Now.ToString("yyyy-MM-dd HH:mm:ss"), HttpContext.Current.Session("UserID"), Activity, Description, PasswordListID, PasswordID)
        End Sub

    End Class

End Namespace
