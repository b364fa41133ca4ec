' Stand-in for the chart control of System.Web.DataVisualization, which Mono lacks: it draws no
' picture, but shows each series' points, one row a point, in a plain HTML table.
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI

Public Class Series
    Public Property Name As String
    Public Property XValueMember As String
    Public Property YValueMembers As String
End Class

Public Class Chart
    Inherits System.Web.UI.WebControls.DataBoundControl

    Private ReadOnly _series As New List(Of Series)
    Private ReadOnly points As New Text.StringBuilder

    Public Sub New()
        EnableViewState = False
    End Sub

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Series As List(Of Series)
        Get
            Return _series
        End Get
    End Property

    Protected Overrides Sub PerformDataBinding(ByVal data As IEnumerable)
        points.Clear()
        For Each s As Series In Series
            points.Append("<tr><th colspan=""2"">" & HttpUtility.HtmlEncode(s.Name) & "</th></tr>")
            For Each row As Object In data
                ' YValueMembers is evaluated here as one field name, whereas the library's chart
                ' also accepts several Y members separated by commas.
                points.Append("<tr><td>" & HttpUtility.HtmlEncode(DataBinder.Eval(row, s.XValueMember)) &
                              "</td><td>" & HttpUtility.HtmlEncode(DataBinder.Eval(row, s.YValueMembers)) & "</td></tr>")
            Next
        Next
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        writer.Write("<table id=""" & ClientID & """>" & points.ToString() & "</table>")
    End Sub
End Class
