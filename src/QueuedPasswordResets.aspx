<%@ Page Language="VB" AutoEventWireup="false" Inherits="passwords_shared_queuedpasswordresets" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
  <title>Queued Password Resets</title>
  <asp:Literal ID="litHead" runat="server" />
  <script type="text/javascript">
    function displayPopupMessage(text) {
      var message = document.getElementById('PopupMessage');
      message.textContent = text;
      message.style.display = 'block';
    }
    function RefreshGrid() {
      if (window.opener && !window.opener.closed && typeof window.opener.RefreshGrid === 'function') {
        window.opener.RefreshGrid();
      }
    }
  </script>
</head>
<body>
  <form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" />
    <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" />
    <div id="PopupMessage" style="display:none"></div>
    <telerik:RadAjaxPanel ID="MainPanel" runat="server">
      <h3><asp:Image ID="Image2" runat="server" ImageUrl="~/images/blank.gif" /> Queued Password Resets</h3>
      <telerik:RadGrid ID="QueuedResetsGrid" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="10">
        <Columns>
          <telerik:GridBoundColumn DataField="Title" HeaderText="Title" UniqueName="Title" />
          <telerik:GridBoundColumn DataField="UserName" HeaderText="User Name" UniqueName="UserName" />
          <telerik:GridBoundColumn DataField="QueuedAt" HeaderText="Queued At" UniqueName="QueuedAt" />
          <asp:TemplateField HeaderText="Actions">
            <ItemTemplate>
              <telerik:RadMenu ID="RadMenu1" runat="server" OnItemClick="RadMenu1_ItemClick">
                <telerik:RadMenuItem runat="server" Text="Delete From Queue" Value='<%# Eval("PasswordID") & "¿" & Eval("QueueID") %>' />
                <telerik:RadMenuItem runat="server" Text="Filter Recent Activity" Value='<%# Eval("PasswordID") & "¿" & Eval("QueueID") %>' />
              </telerik:RadMenu>
            </ItemTemplate>
          </asp:TemplateField>
        </Columns>
      </telerik:RadGrid>
      <asp:LinkButton ID="RefreshQueuedResetsButton" runat="server" Text="Refresh" />
      <span id="GridActions" runat="server">
        <telerik:RadComboBox ID="GridActionsComboBox" runat="server" AutoPostBack="true">
          <asp:ListItem Value="Grid Layout Actions..." />
          <asp:ListItem Value="10" />
          <asp:ListItem Value="25" />
          <asp:ListItem Value="50" />
          <asp:ListItem Value="0" />
          <asp:ListItem Value="Save" />
        </telerik:RadComboBox>
      </span>
    </telerik:RadAjaxPanel>
    <telerik:RadAjaxPanel ID="RecentActivityPanel" runat="server">
      <h3><asp:Image ID="Image3" runat="server" ImageUrl="~/images/blank.gif" /> Recent Activity
        <asp:Image ID="RecentyActivityImage" runat="server" ImageUrl="~/images/blank.gif" /></h3>
      Password ID: <asp:TextBox ID="PasswordAuditingFilter" runat="server" />
      <asp:LinkButton ID="ClearFilterButton" runat="server" Text="Clear Filter" Visible="false" />
      <telerik:RadGrid ID="RadGrid2" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="10">
        <Columns>
          <telerik:GridBoundColumn DataField="AuditDate" HeaderText="Date" UniqueName="AuditDate" />
          <telerik:GridBoundColumn DataField="UserID" HeaderText="User ID" UniqueName="UserID" />
          <telerik:GridBoundColumn DataField="PasswordID" HeaderText="Password ID" UniqueName="PasswordID" />
          <telerik:GridBoundColumn DataField="Description" HeaderText="Description" UniqueName="Description" />
        </Columns>
      </telerik:RadGrid>
      <asp:LinkButton ID="RefreshAuditingButton" runat="server" Text="Refresh" />
      <span id="GridActions3" runat="server">
        <telerik:RadComboBox ID="GridActionsComboBox2" runat="server" AutoPostBack="true">
          <asp:ListItem Value="Grid Layout Actions..." />
          <asp:ListItem Value="10" />
          <asp:ListItem Value="25" />
          <asp:ListItem Value="50" />
          <asp:ListItem Value="0" />
          <asp:ListItem Value="Save" />
        </telerik:RadComboBox>
      </span>
    </telerik:RadAjaxPanel>
  </form>
</body>
</html>
