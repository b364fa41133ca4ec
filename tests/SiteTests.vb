' Drives the site that ./test.sh serves at http://127.0.0.1:8080/ on a fresh database, as a browser would.
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite
Imports Xunit

Public Class SiteTests
    Private Const Site As String = "http://127.0.0.1:8080/"
    ''' <summary>
    ''' This is two folders above the test binaries, then src. The tests read the site's SQLite
    ''' database and Image folder here directly, so they must see the same files the served site
    ''' uses.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src")

    ''' <summary>
    ''' The cookie container keeps the sign-in and session cookies between requests, so a sign-in
    ''' carries over to later posts. xUnit builds a new instance for each test, so each test begins
    ''' signed out.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    ''' <summary>
    ''' Show sets url and page from the last response. Submit posts back to url and scrapes page, so
    ''' it needs an Open or another Submit before it.
    ''' </summary>
    Private url As String
    Private page As String

    Private Function Show(ByVal response As HttpResponseMessage) As String
        ' HttpClient follows redirects, so this is the address finally reached, which the tests
        ' check after sign-in and after adding a hotel.
        url = response.RequestMessage.RequestUri.ToString()
        page = response.Content.ReadAsStringAsync().Result
        Return page
    End Function

    Private Function Open(ByVal address As String) As String
        Return Show(client.GetAsync(Site & address).Result)
    End Function

    ' Posts the form of the page last shown: its hidden fields, the given fields and a picture, if any.
    Private Function Submit(ByVal fields As String(), Optional ByVal fileName As String = Nothing, Optional ByVal file As Byte() = Nothing) As String
        Dim form As New MultipartFormDataContent
        ' The view state and the other hidden inputs are sent back only when written with name, id
        ' and value in that order. Their values are HTML-decoded because the page encodes them.
        For Each hidden As Match In Regex.Matches(page, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            form.Add(New StringContent(WebUtility.HtmlDecode(hidden.Groups(2).Value)), hidden.Groups(1).Value)
        Next
        ' The fields alternate names and values: {"a", "1", "b", "2"} posts a=1 and b=2. An odd
        ' count throws on the last name.
        For i As Integer = 0 To fields.Length - 1 Step 2
            form.Add(New StringContent(fields(i + 1)), fields(i))
        Next
        If fileName IsNot Nothing Then form.Add(New ByteArrayContent(file), "f_Picture", fileName)
        Return Show(client.PostAsync(url, form).Result)
    End Function

    ''' <summary>
    ''' Each ? binds the next value in order, and the first column of the first row is returned.
    ''' SQLite integers come back as Long, hence the 1L in the assertions.
    ''' </summary>
    Private Shared Function Query(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(Root, "App_Data", "Hotels.db"))
            connection.Open()
            Dim command As New SqliteCommand(sql, connection)
            For Each value As Object In values
                command.Parameters.AddWithValue(Nothing, value)
            Next
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Shared Function NewHotel(ByVal name As String) As Long
        ' The SELECT runs on the same connection right after the INSERT, so it yields the new
        ' hotel's ID.
        Return Query("INSERT INTO HotelMainTable(HotelName, Stars, Picture) VALUES (?, 3, 'liked.png'); SELECT last_insert_rowid()", name)
    End Function

    Private Function SignIn(ByVal hotel As Long, Optional ByVal password As String = "anna123") As String
        ' The login form must appear on this page for an anonymous visitor and return to the hotel
        ' on success. anna with anna123 must exist in the fresh database.
        Open("Details.aspx?ID=" & hotel)
        Return Submit({"Login1$UserName", "anna", "Login1$Password", password, "Login1$LoginButton", "Log In"})
    End Function

    ' Sends the add-hotel form with a file and gives the path that the hotel's picture has under Image.
    Private Function AddHotel(ByVal name As String, ByVal fileName As String, ByVal file As Byte()) As String
        Open("AddHotel.aspx")
        Submit({"tb_HotelName", name, "tb_Stars", "4", "btn_AddNewHotel", "Add hotel"}, fileName, file)
        ' If the site stores an empty Picture, this path is just the Image folder itself, which
        ' the non-image test relies on.
        Return Path.Combine(Root, "Image", Query("SELECT Picture FROM HotelMainTable WHERE HotelName = ?", name))
    End Function

    <Fact>
    Public Sub HotelListLinksEachHotelToItsDetails()
        Dim hotel As Long = NewHotel("Sea View")
        Assert.Contains("<a href=""Details.aspx?ID=" & hotel & """>Sea View</a>", Open(""))
    End Sub

    <Fact>
    Public Sub HotelAddedWithPictureShowsInListAndItsPictureIsSaved()
        Dim picture As String = AddHotel("Hill Inn", "hill.png", File.ReadAllBytes(Path.Combine(Root, "Image", "liked.png")))
        Assert.EndsWith("/list.aspx", url)
        Assert.Contains(">Hill Inn</a>", page)
        Assert.True(File.Exists(picture))
    End Sub

    <Fact>
    Public Sub HotelSentWithFileThatIsNoImageIsAddedAndNoFileSaved()
        Dim files As Integer = Directory.GetFiles(Path.Combine(Root, "Image")).Length
        ' A text file is not saved: the hotel row gets an empty Picture and the folder keeps its
        ' file count.
        Assert.Equal(Path.Combine(Root, "Image", ""), AddHotel("Note Inn", "notes.txt", {65, 66}))
        Assert.Equal(files, Directory.GetFiles(Path.Combine(Root, "Image")).Length)
    End Sub

    <Fact>
    Public Sub SignInWithRightPasswordReachesTheHotelAskedFor()
        Dim hotel As Long = NewHotel("Sign Inn")
        ' A wrong password leaves the browser on the login page. The right one then lands on the
        ' hotel asked for.
        SignIn(hotel, "wrong")
        Assert.Contains("/Login.aspx", url)
        Dim html As String = SignIn(hotel)
        Assert.EndsWith("/Details.aspx?ID=" & hotel, url)
        Assert.Contains("<td>Sign Inn</td>", html)
        ' The 3 stars set by NewHotel show as ***.
        Assert.Contains("<td>***</td>", html)
        Assert.Contains("<img src=""Image/liked.png""", html)
    End Sub

    <Fact>
    Public Sub VisitIsRecordedOnceAndCountedInChart2()
        Dim hotel As Long = NewHotel("Visit Inn")
        SignIn(hotel)
        ' Rating1 is the Rating control's select, whose posted value the stub reads into
        ' CurrentRating.
        Dim html As String = Submit({"Rating1", "3", "Button3", "Rate"})
        Assert.Equal(1L, Query("SELECT COUNT(*) FROM HotelViewedByusers WHERE Hotelfkid = ? AND TravellerName = ?", hotel, "anna"))
        Assert.Equal(Query("SELECT UserID FROM Users WHERE UserName = ?", "anna"), Query("SELECT userfkid FROM HotelViewedByusersids WHERE Hotelfkid = ?", hotel))
        ' The chart stub writes a series as a heading row and then one row for each point. Here
        ' that is one point: anna with one view.
        Assert.Contains("Views by traveller</th></tr><tr><td>anna</td><td>1</td></tr></table>", html)
    End Sub

    <Fact>
    Public Sub CommentShowsOncePostedAndOneWithoutTitlePostsNothing()
        Dim hotel As Long = NewHotel("Comment Inn")
        SignIn(hotel)
        ' An empty title stores nothing, and the typed comment stays in its box.
        Assert.Contains("No title</textarea>", Submit({"tb_Title", "", "tb_Comment", "No title", "Button1", "Post comment"}))
        Assert.Equal(0L, Query("SELECT COUNT(*) FROM Comments WHERE HotelID_FK = ?", hotel))
        Assert.Contains("<td>anna</td><td>Lovely</td><td>Great breakfast</td>", Submit({"tb_Title", "Lovely", "tb_Comment", "Great breakfast", "Button1", "Post comment"}))
    End Sub

    <Fact>
    Public Sub CheckedTagsAndEachNewTagAreLinked()
        Dim hotel As Long = NewHotel("Tag Inn")
        Query("INSERT INTO Tags(Tag) VALUES (?)", "quiet")
        SignIn(hotel)
        ' Each checkbox posts as CheckBoxList1$n with the tag's ID as its value. This finds the
        ' one labelled quiet.
        Dim box As Match = Regex.Match(page, "name=""(CheckBoxList1\$\d+)"" value=""(\d+)"" /><label[^>]*>quiet<")
        Submit({box.Groups(1).Value, box.Groups(2).Value, "TextBox1", "pool, spa", "Button2", "Tag"})
        Assert.Equal(1L, Query("SELECT COUNT(*) FROM Tags WHERE Tag = ?", "pool"))
        ' The new tags are split at the comma but not trimmed, so the second is stored with its
        ' leading space.
        Assert.Equal("quiet|pool| spa", Query("SELECT group_concat(Tag, '|') FROM Tags INNER JOIN HotelTagjunction ON Tags.ID = Tag_fkind WHERE Hotel_fkind = ?", hotel))
    End Sub

    <Fact>
    Public Sub RatingTwiceLeavesTheLastRatingOnly()
        Dim hotel As Long = NewHotel("Rate Inn")
        SignIn(hotel)
        Submit({"Rating1", "4", "Button3", "Rate"})
        Dim html As String = Submit({"Rating1", "2", "Button3", "Rate"})
        ' The second rating replaces the first, leaving one row with 2, which the chart counts as
        ' one traveller at rate 2.
        Assert.Equal("2", Query("SELECT group_concat(Rate) FROM Rating WHERE Hotel_fkID = ?", hotel))
        Assert.Contains("Travellers by rate</th></tr><tr><td>2</td><td>1</td></tr></table>", html)
    End Sub

    <Fact>
    Public Sub LikeIsStoredAndShowsImageInPlaceOfButton()
        Dim hotel As Long = NewHotel("Like Inn")
        SignIn(hotel)
        Dim html As String = Submit({"Btn_like", "Like"})
        Assert.Equal(1L, Query("SELECT COUNT(*) FROM HotelLikes WHERE Hotel_fkID = ? AND UserName = ? AND Liketime IS NOT NULL", hotel, "anna"))
        Assert.Contains("id=""img_Like""", html)
        Assert.DoesNotContain("id=""Btn_like""", html)
        Assert.Contains("<td>Like Inn</td><td>1</td>", Open(""))
    End Sub
End Class
