' Shows two Telerik grids on one page: the queued password reset tasks for the session's user, and
' audit records for queued resets, which can be filtered. On the first request, Page_Load checks
' the session, adds the CSS and loads each grid's saved layout. The layout actions are disabled
' when the session is marked as a passive node. Each grid gets its data through NeedDataSource.
' The audit grid's data comes from Get_RadGrid2_Data, which reads the filter from the
' PasswordAuditingFilter text box, so the menu, clear-filter and refresh handlers set that text
' first and then call it before Rebind.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Web.Profile
Imports System.Data.SqlClient
Imports Telerik.Web.UI
Imports System.Web.SessionState
Imports Passwordstate.Crypto
Imports Passwordstate
Imports System.Linq

Partial Class passwords_shared_queuedpasswordresets
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs only on the first request, so a layout changed through the combo boxes is not
        ' reloaded from saved settings on postbacks.
        If Not Page.IsPostBack Then

            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)
            litHead.Text = System.Environment.NewLine + Common.ReturnCSSStyling()

            GridSetting.LoadGridSettings("QueuedResets", Session("ScreenResolution"), QueuedResetsGrid)
            GridSetting.LoadGridSettings("ResetAuditing", Session("ScreenResolution"), RadGrid2)

            ' On a passive node both layout combo boxes are disabled, so grid settings cannot be
            ' changed or saved there.
            If Session("PassiveNode") = True Then
                GridActionsComboBox.Enabled = False
                GridActionsComboBox2.Enabled = False
            End If

        End If
    End Sub

    Protected Sub GridActionsComboBox_SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs) Handles GridActionsComboBox.SelectedIndexChanged
        Dim Value As String = GridActionsComboBox.SelectedValue
        ' "0" turns paging off. "Save" keeps the current page size and only stores it. Any other
        ' value is read as the page size, so "50" sets PageSize to 50 and saves 50. CInt throws on
        ' a value that is not a number.
        If Value = "0" Then
            QueuedResetsGrid.AllowPaging = False
        ElseIf Value = "Save" Then
            ' The current PageSize is put into Value so that the CInt in the save call below
            ' stores the size already in use.
            Value = QueuedResetsGrid.PageSize
        Else
            QueuedResetsGrid.AllowPaging = True
            QueuedResetsGrid.PageSize = CInt(Value)
        End If
        GridSetting.SaveGridSettings("QueuedResets", Session("ScreenResolution"), QueuedResetsGrid, CInt(Value))
        ' Returns to the first page, because the old page index may not exist under the new page
        ' size.
        QueuedResetsGrid.CurrentPageIndex = 0
        QueuedResetsGrid.Rebind()
        ' Resets the combo box to its prompt text so that choosing the same action again still
        ' raises SelectedIndexChanged.
        GridActionsComboBox.SelectedValue = "Grid Layout Actions..."
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", "displayPopupMessage('Grid Settings Successfully Saved.');", True)
    End Sub

    ''' <summary>
    ''' Same page-size and save logic as the queued grid, applied to the audit grid and saved under
    ''' "ResetAuditing".
    ''' </summary>
    Protected Sub GridActionsComboBox2_SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs) Handles GridActionsComboBox2.SelectedIndexChanged
        Dim Value As String = GridActionsComboBox2.SelectedValue
        If Value = "0" Then
            RadGrid2.AllowPaging = False
        ElseIf Value = "Save" Then
            Value = RadGrid2.PageSize
        Else
            RadGrid2.AllowPaging = True
            RadGrid2.PageSize = CInt(Value)
        End If
        GridSetting.SaveGridSettings("ResetAuditing", Session("ScreenResolution"), RadGrid2, CInt(Value))
        RadGrid2.CurrentPageIndex = 0
        RadGrid2.Rebind()
        GridActionsComboBox2.SelectedValue = "Grid Layout Actions..."
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", "displayPopupMessage('Grid Settings Successfully Saved.');", True)
    End Sub

    Protected Sub RadMenu1_ItemClick(ByVal sender As Object, ByVal e As Telerik.Web.UI.RadMenuEventArgs)
        ' The item value holds two fields split on "¿". The first becomes the audit filter text
        ' and the second is read as the integer id of the queued task to delete.
        Dim value() As String = e.Item.Value.Split("¿"c)
        Select Case e.Item.Text
            Case "Delete From Queue"
                ' After a deletion both grids reload, so the queue and the audit list both reflect
                ' it.
                ResetTask.DeleteFromQueue(CInt(value(1)))
                QueuedResetsGrid.Rebind()
                ' Sets the audit DataSource before Rebind. Rebind also raises NeedDataSource,
                ' which calls this method again.
                Get_RadGrid2_Data()
                RadGrid2.Rebind()
            Case "Filter Recent Activity"
                ClearFilterButton.Visible = True
                PasswordAuditingFilter.Text = value(0)
                Get_RadGrid2_Data()
                RadGrid2.Rebind()
        End Select
    End Sub

    Protected Sub QueuedResetsGrid_NeedDataSource(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridNeedDataSourceEventArgs) Handles QueuedResetsGrid.NeedDataSource

        ' Only tasks for the session's UserID are queried.
        QueuedResetsGrid.DataSource = ResetTask.QueryQueuedResetTasks(Session("UserID"))

        Dim date_column As Telerik.Web.UI.GridBoundColumn = CType(QueuedResetsGrid.Columns.FindByUniqueName("QueuedAt"), Telerik.Web.UI.GridBoundColumn)
        ' Uses the user's own culture when one is set, otherwise the session culture. For en-US
        ' the format becomes "{0:M/d/yyyy h:mm:ss tt}". False means the server's user overrides of
        ' that culture are ignored.
        If Not Session("UserCultureInfo").ToString = "" Then
            Dim DateTimeFormat As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo(Session("UserCultureInfo").ToString, False).DateTimeFormat
            date_column.DataFormatString = "{0:" + DateTimeFormat.ShortDatePattern + " " + DateTimeFormat.LongTimePattern + "}"
        Else
            Dim DateTimeFormat As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo(Session("CultureInfo").ToString, False).DateTimeFormat
            date_column.DataFormatString = "{0:" + DateTimeFormat.ShortDatePattern + " " + DateTimeFormat.LongTimePattern + "}"
        End If

    End Sub

    Protected Sub ClearFilterButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearFilterButton.Click
        ' Hides the button and empties the filter, so the next query runs with an empty FilterID.
        ClearFilterButton.Visible = False
        PasswordAuditingFilter.Text = ""
        Get_RadGrid2_Data()
        RadGrid2.Rebind()
    End Sub

    ''' <summary>
    ''' Passes the filter text, or an empty string, to the audit query and then formats AuditDate
    ''' with the same culture rule used for QueuedAt.
    ''' </summary>
    Protected Sub Get_RadGrid2_Data()

        Dim FilterID As String = ""
        If Not PasswordAuditingFilter.Text = "" Then
            FilterID = PasswordAuditingFilter.Text
        End If

        RadGrid2.DataSource = Audit.QueryAuditingForQueuedPasswordResets(FilterID)

        Dim date_column As Telerik.Web.UI.GridBoundColumn = CType(RadGrid2.Columns.FindByUniqueName("AuditDate"), Telerik.Web.UI.GridBoundColumn)
        If Not Session("UserCultureInfo").ToString = "" Then
            Dim DateTimeFormat As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo(Session("UserCultureInfo").ToString, False).DateTimeFormat
            date_column.DataFormatString = "{0:" + DateTimeFormat.ShortDatePattern + " " + DateTimeFormat.LongTimePattern + "}"
        Else
            Dim DateTimeFormat As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo(Session("CultureInfo").ToString, False).DateTimeFormat
            date_column.DataFormatString = "{0:" + DateTimeFormat.ShortDatePattern + " " + DateTimeFormat.LongTimePattern + "}"
        End If

    End Sub

    Private Sub RadGrid2_NeedDataSource(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridNeedDataSourceEventArgs) Handles RadGrid2.NeedDataSource
        Get_RadGrid2_Data()
    End Sub

    ''' <summary>
    ''' Both refresh buttons reload both grids and then run the client-side RefreshGrid script.
    ''' </summary>
    Private Sub RefreshAuditingButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshAuditingButton.Click
        QueuedResetsGrid.Rebind()
        Get_RadGrid2_Data()
        RadGrid2.Rebind()
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", "RefreshGrid();", True)
    End Sub

    Private Sub RefreshQueuedResetsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshQueuedResetsButton.Click
        QueuedResetsGrid.Rebind()
        Get_RadGrid2_Data()
        RadGrid2.Rebind()
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", "RefreshGrid();", True)
    End Sub

End Class
