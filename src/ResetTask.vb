''' <summary>
''' Lists a user's queued password resets oldest first and removes one of them, reading its
''' PasswordID before the delete so that the audit row written afterwards, with the session's
''' UserID, can name it.
''' </summary>
Public Class ResetTask

    Public Shared Function QueryQueuedResetTasks(ByVal UserID As String) As DataTable
        Return Common.QueryDatabase("SELECT QueueID, PasswordID, Title, UserName, QueuedAt FROM QueuedResets WHERE UserID = @p0 ORDER BY QueuedAt", UserID)
    End Function

    ' Removes the queued reset and audits its removal by the signed-in user.
    Public Shared Sub DeleteFromQueue(ByVal QueueID As Integer)
        Dim Reset As DataTable = Common.QueryDatabase("SELECT PasswordID FROM QueuedResets WHERE QueueID = @p0", QueueID)
        ' An unknown QueueID deletes nothing and writes no audit row.
        If Reset.Rows.Count = 0 Then Exit Sub
        Common.QueryDatabase("DELETE FROM QueuedResets WHERE QueueID = @p0", QueueID)
        Common.QueryDatabase("INSERT INTO QueuedResetAuditing (AuditDate, UserID, PasswordID, Description) VALUES (@p0, @p1, @p2, @p3)", DateTime.Now, HttpContext.Current.Session("UserID"), Reset.Rows(0)("PasswordID"), "Password reset removed from the queue.")
    End Sub

End Class
