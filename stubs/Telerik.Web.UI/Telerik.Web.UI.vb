' Stand-in for the Telerik.Web.UI control suite, which no registry serves: only the members that
' QueuedPasswordResets.aspx and its code-behind use, each on the System.Web control that does the
' work. Postbacks are full ones (no AJAX).

Public Class RadScriptManager
    Inherits ScriptManager
End Class

Public Class RadAjaxManager
    Inherits Control
End Class

Public Class RadAjaxPanel
    Inherits Panel
End Class

Public Class GridNeedDataSourceEventArgs
    Inherits EventArgs
End Class

Public Class GridBoundColumn
    Inherits BoundField
    Public Property UniqueName As String
End Class

Public Module GridColumnsExtensions
    <Extension()>
    Public Function FindByUniqueName(columns As DataControlFieldCollection, name As String) As DataControlField
        ' Only GridBoundColumn fields are searched here, while Telerik's FindByUniqueName looks
        ' through columns of every kind.
        Return columns.OfType(Of GridBoundColumn).FirstOrDefault(Function(c) c.UniqueName = name)
    End Function
End Module

Public Class RadGrid
    Inherits GridView

    Public Event NeedDataSource(sender As Object, e As GridNeedDataSourceEventArgs)

    Public Property CurrentPageIndex As Integer
        Get
            Return PageIndex
        End Get
        Set(value As Integer)
            PageIndex = value
        End Set
    End Property

    Public Sub Rebind()
        RaiseEvent NeedDataSource(Me, New GridNeedDataSourceEventArgs())
        DataBind()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Not Page.IsPostBack Then Rebind()
    End Sub

    Protected Overrides Sub OnPageIndexChanging(e As GridViewPageEventArgs)
        PageIndex = e.NewPageIndex
        Rebind()
    End Sub
End Class

''' <summary>
''' Telerik's event arguments carry the new and old Text and Value, but these carry nothing, so
''' handlers must read the combo box itself.
''' </summary>
Public Class RadComboBoxSelectedIndexChangedEventArgs
    Inherits EventArgs
End Class

Public Class RadComboBox
    Inherits DropDownList

    Public Shadows Event SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs)

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        RaiseEvent SelectedIndexChanged(Me, New RadComboBoxSelectedIndexChangedEventArgs())
    End Sub
End Class

Public Class RadMenuItem
    Inherits Control

    Public Property Text As String
        Get
            Return CStr(ViewState("Text"))
        End Get
        Set(value As String)
            ViewState("Text") = value
        End Set
    End Property

    Public Property Value As String
        Get
            Return CStr(ViewState("Value"))
        End Get
        Set(value As String)
            ViewState("Value") = value
        End Set
    End Property
End Class

Public Class RadMenuEventArgs
    Inherits EventArgs
    Public ReadOnly Property Item As RadMenuItem

    Public Sub New(item As RadMenuItem)
        Me.Item = item
    End Sub
End Class

Public Class RadMenu
    Inherits Control
    Implements IPostBackEventHandler

    Public Event ItemClick(sender As Object, e As RadMenuEventArgs)

    Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        RaiseEvent ItemClick(Me, New RadMenuEventArgs(Controls.OfType(Of RadMenuItem)().ElementAt(CInt(eventArgument))))
    End Sub

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        Dim items = Controls.OfType(Of RadMenuItem)().ToList()
        For i = 0 To items.Count - 1
            writer.AddAttribute(HtmlTextWriterAttribute.Href, Page.ClientScript.GetPostBackClientHyperlink(Me, i.ToString()))
            writer.RenderBeginTag(HtmlTextWriterTag.A)
            writer.WriteEncodedText(items(i).Text)
            writer.RenderEndTag()
            writer.Write(" ")
        Next
    End Sub
End Class
