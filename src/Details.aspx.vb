' Records what signed-in users do with one hotel, which is identified by the ID request parameter,
' in an OLE DB database reached through the HatConnStr connection string. The first non-postback
' load logs the visit twice: once with the user name and once with the membership user key. Later
' button clicks add a comment, attach ticked or newly typed tags, replace the user's rating, or
' record a like. Each handler that writes opens its own connection, runs its parameterized
' commands in order and then closes it, so no database state carries over between requests.
Imports System.Data
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Linq
Imports System.Web.Security
Imports System.Web.UI.WebControls


Partial Class Details
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the initial request logs a view, so clicks on this page's buttons, which are
        ' postbacks, add no more view rows.
        If IsPostBack Then

        Else

            Dim connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("HatConnStr").ConnectionString)
            Dim query As String = "Insert into HotelViewedByusers(Hotelfkid,TravellerName) Values (@f1,@f2)"

            Dim command As New OleDbCommand(query, connection)
            command.CommandType = CommandType.Text

            connection.Open()
            ' OLE DB binds parameters by position, not by name, so the order of the AddWithValue
            ' calls must match the order of the placeholders in the SQL.
            command.Parameters.AddWithValue("@f1", Request.Params("ID"))
            command.Parameters.AddWithValue("@f2", User.Identity.Name)
            command.ExecuteNonQuery()

            Dim query1 As String = "Insert into HotelViewedByusersids(Hotelfkid,userfkid) Values (@f1,@f2)"

            Dim command1 As New OleDbCommand(query1, connection)
            command1.Parameters.AddWithValue("@f1", Request.Params("ID"))
            ' The page expects an authenticated user known to the membership provider, because the
            ' result of GetUser is used directly to read ProviderUserKey.
            command1.Parameters.AddWithValue("@f2", Membership.GetUser(User.Identity.Name).ProviderUserKey)
            command1.ExecuteNonQuery()
            connection.Close()
        End If
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Both title and comment must be non-empty. If either is blank, nothing is written and the
        ' boxes keep what was typed.
        If tb_Title.Text = "" Or tb_Comment.Text = "" Then


        Else
            Dim connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("HatConnStr").ConnectionString)
            Dim query As String = "Insert into Comments(Author,Title,Comment,HotelID_FK) Values (@f1,@f2,@f3,@f4)"

            Dim command As New OleDbCommand(query, connection)
            command.CommandType = CommandType.Text
            command.Parameters.AddWithValue("@f1", User.Identity.Name)
            command.Parameters.AddWithValue("@f2", tb_Title.Text)
            command.Parameters.AddWithValue("@f3", tb_Comment.Text)
            command.Parameters.AddWithValue("@f4", Request.Params("ID"))
            connection.Open()
            command.ExecuteNonQuery()
            Dim query2 As String = "SELECT * FROM  Comments WHERE  HotelID_FK=@f1"
            Dim command2 As New OleDbCommand(query2, connection)
            command2.CommandType = CommandType.Text

            command2.Parameters.AddWithValue("@f1", Request.Params("ID"))
            Dim reader As OleDbDataReader = command2.ExecuteReader
            reader.Close()
            connection.Close()
            ' DataBind re-runs the grid's data source so the new comment appears in this response,
            ' and then both boxes are emptied.
            GridView1.DataBind()
            tb_Title.Text = ""
            tb_Comment.Text = ""


        End If

    End Sub
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim connection1 As New OleDbConnection(ConfigurationManager.ConnectionStrings("HatConnStr").ConnectionString)


        ' The same insert text serves both ticked checkbox tags and newly typed tags: @f1 is the
        ' hotel and @f2 is the tag's ID.
        Dim query1 As String = "Insert into HotelTagjunction(Hotel_fkind,Tag_fkind) Values (@f1,@f2)"

        connection1.Open()


        ' Each ticked item becomes one junction row whose tag ID is the item's Value. Unticked
        ' items are skipped.
        For Each item As ListItem In CheckBoxList1.Items

            If item.Selected = True Then

                Dim Checkboxcommand As New OleDbCommand(query1, connection1)
                Checkboxcommand.CommandType = CommandType.Text
                Checkboxcommand.Parameters.AddWithValue("@f1", Request.Params("ID"))

                Checkboxcommand.Parameters.AddWithValue("@f2", item.Value)
                Checkboxcommand.ExecuteNonQuery()


            End If

            'Check for which item is select and get the value    
        Next
        If TextBox1.Text = "" Then


        Else
            ' Pieces are split on commas without trimming. For example, "wifi, pool" yields "wifi"
            ' and " pool" with its leading space, and a trailing comma yields an empty piece that
            ' is also inserted.
            For Each singleTAG As String In TextBox1.Text.Split(","c)


                Dim query2 As String = "Insert   INTO  Tags(Tag)  VALUES (@f1)"

                Dim command2 As OleDbCommand = New OleDbCommand(query2, connection1)
                command2.CommandType = CommandType.Text
                command2.Parameters.AddWithValue("@f1", singleTAG)
                command2.ExecuteNonQuery()
                ' The Tags row just inserted, the one with the highest ID, is linked to this hotel.
                Dim command1 As OleDbCommand = New OleDbCommand("SELECT TOP 1 ID from Tags ORDER BY ID DESC", connection1)
                Dim myReader As OleDbDataReader = command1.ExecuteReader
                myReader.Read()
                ' A row was just inserted, so Read is expected to find one, and column 0 is the ID
                ' used as the junction's tag key.
                Dim TAGid As Object = myReader.GetValue(0)
                myReader.Close()

                Dim Checkboxcommand1 As New OleDbCommand(query1, connection1)
                Checkboxcommand1.CommandType = CommandType.Text

                Checkboxcommand1.Parameters.AddWithValue("@f1", Request.Params("ID"))
                Checkboxcommand1.Parameters.AddWithValue("@f2", TAGid)
                Checkboxcommand1.ExecuteNonQuery()
            Next


        End If
        connection1.Close()

    End Sub
    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click


        Dim connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("HatConnStr").ConnectionString)
        ' Deleting this user's earlier rating for this hotel before inserting means that a repeat
        ' rating replaces the old one instead of adding a second row.
        Dim query1 As String = "DELETE from Rating where Username=@f1 and Hotel_fkID=@f2"
        Dim command1 As New OleDbCommand(query1, connection)
        connection.Open()
        command1.Parameters.AddWithValue("@f1", User.Identity.Name)
        command1.Parameters.AddWithValue("@f2", Request.Params("ID"))
        command1.ExecuteNonQuery()
        Dim query As String = "Insert into Rating(Username,Hotel_fkID,Rate) Values (@f1,@f2,@f3)"
        Dim command As New OleDbCommand(query, connection)
        command.Parameters.AddWithValue("@f1", User.Identity.Name)
        command.Parameters.AddWithValue("@f2", Request.Params("ID"))
        command.Parameters.AddWithValue("@f3", Rating1.CurrentRating)
        command.ExecuteNonQuery()
        connection.Close()

    End Sub

    ''' <summary>
    ''' Returns one asterisk per star for use in binding. For example, 3 gives "***", while 0 or a
    ''' negative count gives an empty string because the loop body never runs.
    ''' </summary>
    Protected Function getstar(ByVal stars As Integer) As Object
        Dim str As String = ""
        For x As Integer = 1 To stars
            str &= "*"
        Next x
        Return str
    End Function

    Protected Sub Btn_like_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_like.Click

    End Sub

    ''' <summary>
    ''' Both this method and Btn_like_Click handle Btn_like.Click, but only this one does any work.
    ''' It reads ID from the query string alone, while the other handlers use Request.Params, which
    ''' also looks in form, cookie and server values.
    ''' </summary>
    Protected Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_like.Click
        Dim connection As OleDbConnection
        connection = New OleDbConnection(ConfigurationManager.ConnectionStrings("HatConnStr").ConnectionString)

        connection.Open()

        Dim command As OleDbCommand
        ' Now() is evaluated by the database engine, so Liketime comes from the database's clock,
        ' not the web server's.
        command = New OleDbCommand("Insert into HotelLikes(Hotel_fkID, UserName, Liketime) values (@f1, @f2,Now()) ", connection)
        command.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
        command.Parameters.AddWithValue("@f2", User.Identity.Name)

        command.ExecuteNonQuery()

        ' Once the like is stored, the button is swapped for the like image on the rendered page.
        img_Like.Visible = True
        Btn_like.Visible = False

        connection.Close()
        command.Dispose()
        connection.Dispose()

    End Sub
End Class
