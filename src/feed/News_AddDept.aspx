<%@ Page AutoEventWireup="false" Inherits="Feed_News_AddDept" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><meta charset="utf-8" /><title>News categories</title></head>
<body>
<form id="form1" runat="server">
<asp:ScriptManager ID="ScriptManager1" runat="server" />
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
<h3><asp:Label ID="Label1" runat="server" Text="Categories of" /> <span id="SectionName" runat="server"></span></h3>
<p>Name <asp:TextBox ID="txtName" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator7" runat="server" ControlToValidate="txtName" ErrorMessage="Enter a name" /></p>
<p>Description <asp:TextBox ID="txtDescript" runat="server" /></p>
<asp:Button ID="btnSave" runat="server" Text="Save" />
<asp:Button ID="btnUpdate" runat="server" Text="Update" Visible="false" />
<asp:Button ID="btnCancel" runat="server" Text="Cancel" Visible="false" CausesValidation="false" />
<input type="hidden" id="Hidden1" runat="server" />
<asp:GridView ID="gvResult" runat="server" AutoGenerateColumns="false" DataKeyNames="CategoryID">
<Columns>
<asp:TemplateField><ItemTemplate>
<asp:LinkButton ID="lnkEdit" runat="server" CommandName="cmEdit" CausesValidation="false" Text="Edit" />
<asp:LinkButton ID="lnkDeleted" runat="server" CommandName="cmDeleted" CausesValidation="false" Text="Delete" />
</ItemTemplate></asp:TemplateField>
<asp:BoundField DataField="CategoryTitle" HeaderText="Name" />
<asp:BoundField DataField="CategoryDescription" HeaderText="Description" />
</Columns>
</asp:GridView>
</ContentTemplate></asp:UpdatePanel>
</form>
</body>
</html>
