Public Class Audit

    ' Auditing of queued password resets, newest first; an empty FilterID gives all of it.
    Public Shared Function QueryAuditingForQueuedPasswordResets(ByVal FilterID As String) As DataTable
        Return Common.QueryDatabase("SELECT AuditDate, UserID, PasswordID, Description FROM QueuedResetAuditing WHERE (@p0 = '' OR PasswordID = @p0) ORDER BY AuditDate DESC", FilterID)
    End Function

End Class
