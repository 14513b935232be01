Partial Class upgrades_upgradenotification
    Inherits System.Web.UI.Page

End Class
