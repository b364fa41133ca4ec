' Stand-in for AjaxControlToolkit's Rating and ToolkitScriptManager, which no registry here serves:
' the rating is a plain choice of 1 to MaxRating that posts the chosen value back into CurrentRating.
Imports System.Collections.Specialized
Imports System.Web.UI

Public Class Rating
    Inherits System.Web.UI.WebControls.WebControl
    Implements IPostBackDataHandler

    Public Property MaxRating As Integer = 5
    Public Property CurrentRating As Integer

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        writer.Write("<select name=""" & UniqueID & """ id=""" & ClientID & """>")
        For i As Integer = 1 To MaxRating
            writer.Write("<option" & If(i = CurrentRating, " selected", "") & ">" & i & "</option>")
        Next
        writer.Write("</select>")
    End Sub

    Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        CurrentRating = CInt(postCollection(postDataKey))
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub
End Class

Public Class ToolkitScriptManager
    Inherits ScriptManager
End Class
