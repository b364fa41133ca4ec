' Adds a hotel from a form. The click handler checks the upload's extension against the installed
' image decoders and saves an accepted file under a random name in the Image folder. It then
' inserts the form fields and that name into HotelMainTable and redirects to the list page.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Data
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Drawing.Imaging

Public Class AddHotel
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Returns the text after the last dot, with a dot in front: "photo.jpg" gives ".jpg", "photo"
    ''' gives ".photo", and an empty name gives ".".
    ''' </summary>
    Public Function getSuffix(ByVal fn As String)
        Dim sp As String() = fn.Split("."c)
        Dim suffix As String = sp(sp.Length - 1)

        Return "." + suffix
    End Function

    Private Shared Function IsImageSuffix(ByVal suffix As String) As Boolean
        For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageDecoders()
            If codec.FilenameExtension Is Nothing Then Continue For
            For Each pattern As String In codec.FilenameExtension.Split(";"c)
                ' Each decoder lists patterns like "*.JPG;*.JPEG", so splitting and trimming the
                ' star yields ".JPG", which matches ".jpg" ignoring case.
                If String.Equals(pattern.Trim().TrimStart("*"c), suffix, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function


    Protected Sub btn_AddNewHotel_Click(sender As Object, e As EventArgs) Handles btn_AddNewHotel.Click
        Dim suffix As String = getSuffix(f_Picture.FileName)
        ' This generated name goes into the Picture column only when its file is saved; else the
        ' column is left empty.
        Dim filename As String = Guid.NewGuid.ToString & suffix
        If f_Picture.HasFile AndAlso IsImageSuffix(suffix) Then
            f_Picture.SaveAs(Server.MapPath("Image") + "/" + filename)
        Else
            filename = ""
        End If

        Dim con As New OleDbConnection(ConfigurationManager.ConnectionStrings("HatConnStr").ConnectionString)

        ' OleDb binds parameters by position, not by name, so the AddWithValue calls must follow
        ' this column order.
        Dim sql As String = "Insert into HotelMainTable(HotelName,Location,Stars,PostCode,ContactDetails,HotelUrl,Description,Picture) Values " +
                            "(@f1,@f2,@f3,@f4,@f5,@f6,@f7,@f8)"
        Dim cmd As OleDbCommand = New OleDbCommand(sql, con)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@f1", Me.tb_HotelName.Text)
        cmd.Parameters.AddWithValue("@f2", Me.tb_Location.Text)
        cmd.Parameters.AddWithValue("@f3", Me.tb_Stars.Text)
        cmd.Parameters.AddWithValue("@f4", Me.tb_PostCode.Text)
        cmd.Parameters.AddWithValue("@f5", Me.tb_ContactDetails.Text)
        cmd.Parameters.AddWithValue("@f6", Me.tb_HotelUrl.Text)
        cmd.Parameters.AddWithValue("@f7", Me.tb_Description.Text)

        cmd.Parameters.AddWithValue("@f8", filename)

        con.Open()
        cmd.ExecuteNonQuery()
        con.Close()

        Response.Redirect("~/list.aspx")

    End Sub
End Class
