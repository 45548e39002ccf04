<%-- Stand-in for the sign-in: each new session is signed in as the user named in web.config, with the settings the sign-in would set. --%>
<%@ Application Language="VB" %>
<script runat="server">
    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Dim Settings = System.Web.Configuration.WebConfigurationManager.AppSettings
        Session("UserID") = Settings("UserID")
        Session("CultureInfo") = Settings("CultureInfo")
        Session("UserCultureInfo") = ""
        Session("ScreenResolution") = Settings("ScreenResolution")
        Session("PassiveNode") = False
    End Sub
</script>
