' Stand-in for Telerik's RadAjax controls (RadScriptManager, RadAjaxManager and its settings),
' which no package registry here serves. It holds only the members the page calls and hands the
' work on to ASP.NET AJAX: ScriptManager, UpdatePanel and AsyncPostBackTrigger.

Namespace Telerik.Web.UI

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
        Public Property UpdatePanelRenderMode As UpdatePanelRenderMode = UpdatePanelRenderMode.Block
    End Class

    Public Class AjaxUpdatedControlsCollection
        Inherits Collection(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New AjaxUpdatedControlsCollection()
    End Class

    Public Class AjaxSettingsCollection
        Inherits Collection(Of AjaxSetting)
    End Class

    Public Class RadAjaxManager
        Inherits WebControl

        Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection()

        ' Runs before the later controls of the form are initialised, so each updated control
        ' starts its life inside the UpdatePanel that takes its place.
        Protected Overrides Sub OnInit(e As EventArgs)
            MyBase.OnInit(e)
            For Each setting As AjaxSetting In AjaxSettings
                ScriptManager.GetCurrent(Page).RegisterAsyncPostBackControl(NamingContainer.FindControl(setting.AjaxControlID))
                For Each updated As AjaxUpdatedControl In setting.UpdatedControls
                    Dim target As Control = NamingContainer.FindControl(updated.ControlID)
                    Dim panel As New UpdatePanel()
                    panel.ID = updated.ControlID & "Panel"
                    panel.UpdateMode = UpdatePanelUpdateMode.Conditional
                    panel.RenderMode = updated.UpdatePanelRenderMode
                    panel.Triggers.Add(New AsyncPostBackTrigger() With {.ControlID = setting.AjaxControlID})
                    target.Parent.Controls.AddAt(target.Parent.Controls.IndexOf(target), panel)
                    panel.ContentTemplateContainer.Controls.Add(target)
                Next
            Next
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
        End Sub

    End Class

End Namespace
