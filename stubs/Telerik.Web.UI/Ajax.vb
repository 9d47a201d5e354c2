' Stand-in for the AJAX controls of Telerik UI for ASP.NET AJAX, which no package registry serves.
' It hands the work on to ASP.NET AJAX (System.Web.Extensions): see README.md.

''' <summary>The page's ScriptManager: it brings the ASP.NET AJAX client library.</summary>
Public Class RadScriptManager
    Inherits ScriptManager
End Class

''' <summary>Renders what it holds, code blocks included.</summary>
Public Class RadCodeBlock
    Inherits Control
End Class

''' <summary>Shown while the AJAX request of the update panel it is tied to runs.</summary>
Public Class RadAjaxLoadingPanel
    Inherits UpdateProgress

    Public Sub New()
        DisplayAfter = 0
        ProgressTemplate = New CompiledTemplateBuilder(Sub(container) container.Controls.Add(New LiteralControl("Loading...")))
    End Sub
End Class

Public Class RadButton
    Inherits Button
End Class

Public Class RadAjaxManager
    Inherits Control

    Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection

    Protected Overrides Sub OnInit(e As EventArgs)
        Page.RegisterRequiresControlState(Me)
        MyBase.OnInit(e)
    End Sub

    ''' <summary>
    ''' The updated controls are wrapped again before view state loads, so that the tree it was
    ''' saved from and the tree it is loaded into match.
    ''' </summary>
    Protected Overrides Sub LoadControlState(savedState As Object)
        For Each uniqueID As String In CType(savedState, String())
            AjaxSettings.Wrap(Page.FindControl(uniqueID))
        Next
    End Sub

    Protected Overrides Function SaveControlState() As Object
        Return AjaxSettings.WrappedIDs.ToArray()
    End Function
End Class

Public Class AjaxSettingsCollection
    Friend ReadOnly WrappedIDs As New List(Of String)

    ''' <summary>
    ''' From then on a postback from the initiator refreshes the updated control by AJAX, and the
    ''' loading panel shows while the request runs.
    ''' </summary>
    Public Sub AddAjaxSetting(initiator As Control, updated As Control, loadingPanel As RadAjaxLoadingPanel)
        Dim panel = Wrap(updated)
        Dim inside = initiator
        Do While inside IsNot Nothing AndAlso inside IsNot panel
            inside = inside.Parent
        Loop
        If inside Is Nothing Then panel.Triggers.Add(New AsyncPostBackTrigger With {.ControlID = initiator.UniqueID})
        loadingPanel.AssociatedUpdatePanelID = panel.ID
    End Sub

    ''' <summary>Puts the control in an UpdatePanel with a fixed ID, where it is not in it yet.</summary>
    Friend Function Wrap(updated As Control) As UpdatePanel
        Dim panel = TryCast(updated.Parent.Parent, UpdatePanel)
        If panel IsNot Nothing AndAlso panel.ID = updated.ID & "Panel" Then Return panel
        panel = New UpdatePanel With {.ID = updated.ID & "Panel"}
        updated.Parent.Controls.AddAt(updated.Parent.Controls.IndexOf(updated), panel)
        panel.ContentTemplateContainer.Controls.Add(updated)
        WrappedIDs.Add(updated.UniqueID)
        Return panel
    End Function
End Class
