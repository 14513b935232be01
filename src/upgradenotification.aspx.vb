Partial Class upgrades_upgradenotification
    Inherits System.Web.UI.Page

    ' Shows the notice of every build after the one the installation was upgraded from. View state
    ' keeps them, and Start, on postbacks.
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If IsPostBack Then Return
        Dim previousBuild As Integer
        Integer.TryParse(Request.QueryString("PreviousBuild"), previousBuild)
        For Each notice As HtmlGenericControl In {Build7000, Build7223, Build7243, Build7393, Build7580, Build7721, Build8000}
            notice.Visible = CInt(notice.ID.Substring("Build".Length)) > previousBuild
        Next
        StartButton.Enabled = False
    End Sub

    Protected Sub IAgreeCheckbox_CheckedChanged(sender As Object, e As EventArgs) Handles IAgreeCheckbox.CheckedChanged
        StartButton.Enabled = IAgreeCheckbox.Checked
    End Sub

    Protected Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        Response.Redirect("~/")
    End Sub

End Class
