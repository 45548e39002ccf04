Public Class GridSetting

    ' Stores the grid's page size under its name and screen resolution; 0 means paging is off.
    Public Shared Sub SaveGridSettings(ByVal GridName As String, ByVal ScreenResolution As String, ByVal Grid As Telerik.Web.UI.RadGrid, ByVal PageSize As Integer)
        If Not Grid.AllowPaging Then PageSize = 0
        Common.QueryDatabase("INSERT OR REPLACE INTO GridSettings (GridName, ScreenResolution, PageSize) VALUES (@p0, @p1, @p2)", GridName, ScreenResolution, PageSize)
    End Sub

    ' Applies the stored layout; with none stored the markup's layout stays.
    Public Shared Sub LoadGridSettings(ByVal GridName As String, ByVal ScreenResolution As String, ByVal Grid As Telerik.Web.UI.RadGrid)
        Dim Settings As DataTable = Common.QueryDatabase("SELECT PageSize FROM GridSettings WHERE GridName = @p0 AND ScreenResolution = @p1", GridName, ScreenResolution)
        If Settings.Rows.Count = 0 Then Exit Sub
        Dim PageSize As Integer = CInt(Settings.Rows(0)("PageSize"))
        Grid.AllowPaging = PageSize <> 0
        If PageSize <> 0 Then Grid.PageSize = PageSize
    End Sub

End Class
