' Each test puts its rows (PasswordID 9000 and up) into the served page's database and takes them
' out again; the stored grid layouts are kept aside and put back.
Public Class QueuedPasswordResetsTests
    Implements IDisposable

    ''' <summary>
    ''' The path climbs from the test output folder to src/App_Data, which is the file the served
    ''' page reads, so rows written here appear in the page.
    ''' </summary>
    Private Shared ReadOnly Database As String = "Data Source=" & Path.Combine(AppContext.BaseDirectory, "../../../../src/App_Data/Security.db")
    Private ReadOnly Page As New PageSession

    Public Sub New()
        ' xUnit creates a new instance for each test and disposes it afterwards, so every test
        ' gets a fresh copy of the stored layouts to restore.
        Sql("DROP TABLE IF EXISTS KeptGridSettings; CREATE TABLE KeptGridSettings AS SELECT * FROM GridSettings")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' GridSettings is emptied and then refilled from the copy before the copy is dropped, so
        ' layouts saved by the test are undone.
        Sql("DELETE FROM QueuedResets WHERE PasswordID >= 9000; DELETE FROM QueuedResetAuditing WHERE PasswordID >= 9000; DELETE FROM GridSettings; INSERT INTO GridSettings SELECT * FROM KeptGridSettings; DROP TABLE KeptGridSettings")
    End Sub

    ''' <summary>
    ''' ExecuteScalar gives the first column of the first row, or Nothing when no row exists, and
    ''' SQLite integers come back as Long, which is why the asserts compare with 25L and 0L.
    ''' </summary>
    Private Shared Function Sql(text As String, ParamArray values() As Object) As Object
        Using connection As New SqliteConnection(Database)
            connection.Open()
            Dim command = connection.CreateCommand()
            command.CommandText = text
            For i = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Shared Sub AddReset(passwordID As Integer, title As String, Optional userID As String = "jsmith")
        ' The owner of the default userID is the one the served session is signed in as, as the
        ' first test expects; any other userID makes the reset another user's and hides it. The
        ' fixed QueuedAt makes the rendered time predictable.
        Sql("INSERT INTO QueuedResets (PasswordID, Title, UserName, UserID, QueuedAt) VALUES (@p0, @p1, 'admin', @p2, '2026-12-01 09:05:07')", passwordID, title, userID)
    End Sub

    Private Shared Sub AddAudit(passwordID As Integer, description As String)
        Sql("INSERT INTO QueuedResetAuditing (AuditDate, UserID, PasswordID, Description) VALUES ('2026-12-02 14:30:00', 'jsmith', @p0, @p1)", passwordID, description)
    End Sub

    Private Shared Function StoredPageSize(gridName As String) As Object
        ' Only the 1920x1080 row is read, the resolution the page's saves are expected under; when
        ' no row exists the result is Nothing.
        Return Sql("SELECT PageSize FROM GridSettings WHERE GridName = @p0 AND ScreenResolution = '1920x1080'", gridName)
    End Function

    <Fact>
    Public Sub OpeningShowsTheUsersQueuedResetsAndTheActivity()
        AddReset(9001, "Mine")
        AddReset(9002, "Theirs", "someone")
        AddAudit(9001, "Queued for reset")
        Page.Open()
        Assert.Contains(">Mine</td><td>admin</td><td>12/1/2026 9:05:07 AM</td>", Page.Html)
        ' QueryQueuedResetTasks filters by the signed-in UserID, so another user's reset must not
        ' be listed.
        Assert.DoesNotContain("Theirs", Page.Html)
        Assert.Contains("<td>12/2/2026 2:30:00 PM</td><td>jsmith</td><td>9001</td><td>Queued for reset</td>", Page.Html)
    End Sub

    <Fact>
    Public Sub QueuedResetsLayoutComboSetsStoresAndSavesThePageSize()
        ' With 27 rows and a page size of 25, the second page holds 2 rows.
        For i = 1 To 27
            AddReset(9000 + i, "Reset " & i)
        Next
        Page.Open()
        Page.PostBack("GridActionsComboBox", field:="GridActionsComboBox", value:="25")
        Assert.Contains("displayPopupMessage('Grid Settings Successfully Saved.')", Page.Html)
        ' Each row carries one Delete From Queue menu item, so counting that text counts the rows
        ' on the page.
        Assert.Equal(25, Page.Count("Delete From Queue"))
        ' Page$2 is the GridView paging argument; it reaches the stub's OnPageIndexChanging, which
        ' rebinds.
        Page.PostBack("QueuedResetsGrid", "Page$2")
        Assert.Equal(2, Page.Count("Delete From Queue"))
        Assert.Equal(25L, StoredPageSize("QueuedResets"))

        ' A second session with its own cookies shows that the stored 25 is loaded from the
        ' database, not kept in the first session.
        Dim another As New PageSession
        another.Open()
        Assert.Equal(25, another.Count("Delete From Queue"))
        another.PostBack("GridActionsComboBox", field:="GridActionsComboBox", value:="0")
        Assert.Equal(27, another.Count("Delete From Queue"))
        Assert.Equal(0L, StoredPageSize("QueuedResets"))
        ' SaveGridSettings stores 0 whenever paging is off, so saving now keeps 0.
        another.PostBack("GridActionsComboBox", field:="GridActionsComboBox", value:="Save")
        Assert.Equal(27, another.Count("Delete From Queue"))
        Assert.Equal(0L, StoredPageSize("QueuedResets"))
        Assert.Contains("Grid Settings Successfully Saved.", another.Html)
    End Sub

    <Fact>
    Public Sub ActivityLayoutComboTurnsPagingOffAndStoresIt()
        For i = 1 To 12
            AddAudit(9000 + i, "Layout audit")
        Next
        Page.Open()
        ' Ten of the twelve rows show before any layout is stored.
        Assert.Equal(10, Page.Count("Layout audit"))
        Page.PostBack("GridActionsComboBox2", field:="GridActionsComboBox2", value:="0")
        Assert.Equal(12, Page.Count("Layout audit"))
        Assert.Equal(0L, StoredPageSize("ResetAuditing"))
    End Sub

    <Fact>
    Public Sub DeleteFromQueueRemovesTheResetAndAuditsIt()
        AddReset(9101, "Delete me")
        Page.Open()
        ' The stub's RadMenu posts the index of the clicked item, so 0 picks the first item of the
        ' row's menu, the delete.
        Page.PostBack(Page.MenuOf("Delete me"), "0")
        Assert.DoesNotContain("Delete me", Page.Html)
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM QueuedResets WHERE PasswordID = 9101"))
        Assert.Contains("<td>jsmith</td><td>9101</td><td>Password reset removed from the queue.</td>", Page.Html)
    End Sub

    <Fact>
    Public Sub FilterRecentActivityNarrowsTheActivityAndClearFilterWidensIt()
        AddReset(9201, "Filter me")
        AddAudit(9201, "Audit of 9201")
        AddAudit(9202, "Audit of 9202")
        Page.Open()
        Assert.DoesNotContain("ClearFilterButton", Page.Html)
        ' Index 1 is the row menu's second item, which filters the activity to this reset's
        ' PasswordID.
        Page.PostBack(Page.MenuOf("Filter me"), "1")
        Assert.Contains("Audit of 9201", Page.Html)
        Assert.DoesNotContain("Audit of 9202", Page.Html)
        ' The filter box keeps the chosen PasswordID after the postback.
        Assert.Contains("value=""9201"" name=""PasswordAuditingFilter""", Page.Html)
        Assert.Contains("ClearFilterButton", Page.Html)

        Page.PostBack("ClearFilterButton")
        Assert.Contains("Audit of 9201", Page.Html)
        Assert.Contains("Audit of 9202", Page.Html)
        Assert.DoesNotContain("ClearFilterButton", Page.Html)

        ' A non-empty filter that matches no PasswordID leaves the activity grid empty.
        Page.PostBack("RefreshAuditingButton", field:="PasswordAuditingFilter", value:="no such password")
        Assert.DoesNotContain("Audit of", Page.Html)
    End Sub

    <Theory>
    <InlineData("RefreshQueuedResetsButton")>
    <InlineData("RefreshAuditingButton")>
    Public Sub RefreshButtonsReloadBothGrids(button As String)
        ' The rows are added after the page opens, so they appear only if the button's postback
        ' rebinds both grids.
        Page.Open()
        AddReset(9301, "Late reset")
        AddAudit(9301, "Late audit")
        Page.PostBack(button)
        Assert.Contains("Late reset", Page.Html)
        Assert.Contains("Late audit", Page.Html)
        ' The page registers a startup script that calls RefreshGrid.
        Assert.Contains("<![CDATA[" & vbLf & "RefreshGrid();", Page.Html)
    End Sub

End Class
