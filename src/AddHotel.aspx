<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="AddHotel.aspx.vb" Inherits="ElleVel.AddHotel" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <title>ElleVel - Add a hotel</title>
</head>
<body>
    <form id="form1" runat="server" enctype="multipart/form-data">
        <h1>Add a hotel</h1>
        <p><asp:Label runat="server" AssociatedControlID="tb_HotelName" Text="Hotel name" /> <asp:TextBox ID="tb_HotelName" runat="server" /></p>
        <p><asp:Label runat="server" AssociatedControlID="tb_Location" Text="Location" /> <asp:TextBox ID="tb_Location" runat="server" /></p>
        <p><asp:Label runat="server" AssociatedControlID="tb_Stars" Text="Stars" /> <asp:TextBox ID="tb_Stars" runat="server" />
            <asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="tb_Stars" Operator="DataTypeCheck" Type="Integer" ErrorMessage="Stars must be a whole number." /></p>
        <p><asp:Label runat="server" AssociatedControlID="tb_PostCode" Text="Post code" /> <asp:TextBox ID="tb_PostCode" runat="server" /></p>
        <p><asp:Label runat="server" AssociatedControlID="tb_ContactDetails" Text="Contact details" /> <asp:TextBox ID="tb_ContactDetails" runat="server" /></p>
        <p><asp:Label runat="server" AssociatedControlID="tb_HotelUrl" Text="Web site" /> <asp:TextBox ID="tb_HotelUrl" runat="server" /></p>
        <p><asp:Label runat="server" AssociatedControlID="tb_Description" Text="Description" /> <asp:TextBox ID="tb_Description" runat="server" TextMode="MultiLine" Rows="5" /></p>
        <p><asp:Label runat="server" AssociatedControlID="f_Picture" Text="Picture" /> <asp:FileUpload ID="f_Picture" runat="server" /></p>
        <p><asp:Button ID="btn_AddNewHotel" runat="server" Text="Add hotel" /></p>
    </form>
</body>
</html>
