<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="ElleVel._Default" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <title>ElleVel - Hotels</title>
</head>
<body>
    <form id="form1" runat="server">
        <h1>Hotels</h1>
        <asp:GridView ID="GridView1" runat="server" AutoGenerateColumns="False" DataKeyNames="ID" DataSourceID="SqlDataSource1">
            <Columns>
                <asp:CommandField ShowSelectButton="True" />
                <asp:HyperLinkField DataNavigateUrlFields="ID" DataNavigateUrlFormatString="Details.aspx?ID={0}" DataTextField="HotelName" HeaderText="Hotel" />
                <asp:BoundField DataField="Location" HeaderText="Location" />
                <asp:BoundField DataField="Stars" HeaderText="Stars" />
            </Columns>
        </asp:GridView>
        <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:HatConnStr %>" ProviderName="<%$ ConnectionStrings:HatConnStr.ProviderName %>"
            SelectCommand="SELECT ID, HotelName, Location, Stars FROM HotelMainTable" />
        <h2>Liked hotels</h2>
        <asp:GridView ID="GridView2" runat="server" DataSourceID="SqlDataSource2" />
        <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="<%$ ConnectionStrings:HatConnStr %>" ProviderName="<%$ ConnectionStrings:HatConnStr.ProviderName %>"
            SelectCommand="SELECT HotelName AS Hotel, COUNT(*) AS Likes FROM HotelLikes INNER JOIN HotelMainTable ON HotelLikes.Hotel_fkID = HotelMainTable.ID GROUP BY HotelMainTable.ID, HotelName" />
        <p><a href="AddHotel.aspx">Add a hotel</a></p>
    </form>
</body>
</html>
