<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="Details.aspx.vb" Inherits="ElleVel.Details" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <title>ElleVel - Hotel</title>
</head>
<body>
    <form id="form1" runat="server">
        <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
        <p><a href="Default.aspx">All hotels</a></p>
        <asp:DetailsView ID="DetailsView1" runat="server" AutoGenerateRows="False" DataKeyNames="ID" DataSourceID="SqlDataSource1">
            <Fields>
                <asp:BoundField DataField="HotelName" HeaderText="Hotel" />
                <asp:BoundField DataField="Location" HeaderText="Location" />
                <asp:TemplateField HeaderText="Stars">
                    <ItemTemplate><%# getstar(Eval("Stars")) %></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="PostCode" HeaderText="Post code" />
                <asp:BoundField DataField="ContactDetails" HeaderText="Contact details" />
                <asp:HyperLinkField DataNavigateUrlFields="HotelUrl" DataTextField="HotelUrl" HeaderText="Web site" />
                <asp:BoundField DataField="Description" HeaderText="Description" />
                <asp:ImageField DataImageUrlField="Picture" DataImageUrlFormatString="~/Image/{0}" HeaderText="Picture" />
            </Fields>
        </asp:DetailsView>
        <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:HatConnStr %>" ProviderName="<%$ ConnectionStrings:HatConnStr.ProviderName %>"
            SelectCommand="SELECT * FROM HotelMainTable WHERE ID = ?">
            <SelectParameters>
                <asp:QueryStringParameter Name="ID" QueryStringField="ID" />
            </SelectParameters>
        </asp:SqlDataSource>

        <p><asp:Button ID="Btn_like" runat="server" Text="Like" />
            <asp:Image ID="img_Like" runat="server" ImageUrl="~/Image/liked.png" AlternateText="Liked" Visible="False" /></p>

        <h2>Rate this hotel</h2>
        <p><ajaxToolkit:Rating ID="Rating1" runat="server" MaxRating="5" /> <asp:Button ID="Button3" runat="server" Text="Rate" /></p>
        <asp:Chart ID="Chart1" runat="server" DataSourceID="SqlDataSource4">
            <Series>
                <asp:Series Name="Travellers by rate" XValueMember="Rate" YValueMembers="Travellers" />
            </Series>
        </asp:Chart>
        <asp:SqlDataSource ID="SqlDataSource4" runat="server" ConnectionString="<%$ ConnectionStrings:HatConnStr %>" ProviderName="<%$ ConnectionStrings:HatConnStr.ProviderName %>"
            SelectCommand="SELECT Rate, COUNT(*) AS Travellers FROM Rating WHERE Hotel_fkID = ? GROUP BY Rate">
            <SelectParameters>
                <asp:QueryStringParameter Name="ID" QueryStringField="ID" />
            </SelectParameters>
        </asp:SqlDataSource>

        <h2>Views</h2>
        <asp:Chart ID="Chart2" runat="server" DataSourceID="SqlDataSource5">
            <Series>
                <asp:Series Name="Views by traveller" XValueMember="TravellerName" YValueMembers="Views" />
            </Series>
        </asp:Chart>
        <asp:SqlDataSource ID="SqlDataSource5" runat="server" ConnectionString="<%$ ConnectionStrings:HatConnStr %>" ProviderName="<%$ ConnectionStrings:HatConnStr.ProviderName %>"
            SelectCommand="SELECT TravellerName, COUNT(*) AS Views FROM HotelViewedByusers WHERE Hotelfkid = ? GROUP BY TravellerName">
            <SelectParameters>
                <asp:QueryStringParameter Name="ID" QueryStringField="ID" />
            </SelectParameters>
        </asp:SqlDataSource>

        <h2>Comments</h2>
        <asp:GridView ID="GridView1" runat="server" DataSourceID="SqlDataSource2" />
        <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="<%$ ConnectionStrings:HatConnStr %>" ProviderName="<%$ ConnectionStrings:HatConnStr.ProviderName %>"
            SelectCommand="SELECT Author, Title, Comment FROM Comments WHERE HotelID_FK = ?">
            <SelectParameters>
                <asp:QueryStringParameter Name="ID" QueryStringField="ID" />
            </SelectParameters>
        </asp:SqlDataSource>
        <p><asp:Label runat="server" AssociatedControlID="tb_Title" Text="Title" /> <asp:TextBox ID="tb_Title" runat="server" /></p>
        <p><asp:Label runat="server" AssociatedControlID="tb_Comment" Text="Comment" /> <asp:TextBox ID="tb_Comment" runat="server" TextMode="MultiLine" Rows="3" /></p>
        <p><asp:Button ID="Button1" runat="server" Text="Post comment" /></p>

        <h2>Tags</h2>
        <asp:CheckBoxList ID="CheckBoxList1" runat="server" DataSourceID="SqlDataSource3" DataTextField="Tag" DataValueField="ID" />
        <asp:SqlDataSource ID="SqlDataSource3" runat="server" ConnectionString="<%$ ConnectionStrings:HatConnStr %>" ProviderName="<%$ ConnectionStrings:HatConnStr.ProviderName %>"
            SelectCommand="SELECT ID, Tag FROM Tags" />
        <p><asp:Label runat="server" AssociatedControlID="TextBox1" Text="New tags, separated by commas" /> <asp:TextBox ID="TextBox1" runat="server" /></p>
        <p><asp:Button ID="Button2" runat="server" Text="Tag" /></p>
    </form>
</body>
</html>
