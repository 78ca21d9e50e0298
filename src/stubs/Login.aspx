<%@ Page Language="VB" %>
<%-- Stand-in for the hospital system's sign-in page and its feedback list: it checks no password. It stores the
     user code and hospital code it is given in the session and goes on to ReturnUrl; without one it stands in for
     the list, holding the entry page for the patient and feedback in its own address in the dialog #CallingPageDiv. --%>
<script runat="server">
    Sub Page_Load(sender As Object, e As EventArgs)
        If Request("UserCode") <> "" Then
            Session("UserCode") = Request("UserCode")
            Session("HoCode") = Request("HoCode")
        End If
        If Session("UserCode") IsNot Nothing AndAlso Request("ReturnUrl") <> "" Then Response.Redirect(Request("ReturnUrl"))
    End Sub
</script>
<!DOCTYPE html>
<html>
<head>
    <title>Sign-in stand-in</title>
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />
    <script src="../node_modules/jquery/jquery.min.js"></script>
    <script src="../jqueryui/js/jquery-ui.js"></script>
</head>
<body>
    <% If Session("UserCode") Is Nothing Then %>
    <form method="get">
        User code <input name="UserCode" /> Hospital code <input name="HoCode" />
        <input type="hidden" name="ReturnUrl" value="<%= Server.HtmlEncode(Request("ReturnUrl")) %>" />
        <input type="submit" value="Sign in" />
    </form>
    <% Else %>
    <input type="button" id="btnShow" value="Show" onclick="$('#shown').text('List refreshed at ' + new Date().toLocaleTimeString());" />
    <span id="shown"></span>
    <div id="CallingPageDiv" title="Patient Feed Back Entry">
        <iframe src="../PF/PatientFeedBackEntry.aspx<%= Server.HtmlEncode(Request.Url.Query) %>" style="width: 100%; height: 100%; border: 0;"></iframe>
    </div>
    <script>$('#CallingPageDiv').dialog({ width: 1100, height: 600, modal: true });</script>
    <% End If %>
</body>
</html>
