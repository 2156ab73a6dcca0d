<%@ Page Language="C#" AutoEventWireup="true" CodeBehind="_default.aspx.cs" Inherits="ASP.NET_SampleCode._default" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>ASP.NET SampleCode</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager runat="server" />
        <asp:Label ID="Title" runat="server" Text="ASP.NET SampleCode" />
        <fieldset>
            <legend>Driver</legend>
            <asp:TextBox ID="printeNameTxt" runat="server" />
            <asp:Button ID="setPrinter_dr" runat="server" Text="Set Printer" OnClick="setPrinter_dr_Click" />
            <asp:Button ID="printBarcode_dr" runat="server" Text="Print Barcode" OnClick="printBarcode_dr_Click" />
            <asp:Button ID="printFont_dr" runat="server" Text="Print Font" OnClick="printFont_dr_Click" />
            <asp:Button ID="printPCX_dr" runat="server" Text="Print PCX" OnClick="printPCX_dr_Click" />
            <asp:Button ID="printBMP_dr" runat="server" Text="Print BMP" OnClick="printBMP_dr_Click" />
            <asp:Button ID="printWindowsFont_dr" runat="server" Text="Print Windows Font" OnClick="printWindowsFont_dr_Click" />
            <asp:Button ID="getdllversion_dr" runat="server" Text="Get Dll Version" OnClick="getdllversion_dr_Click" />
        </fieldset>
        <fieldset>
            <legend>USB</legend>
            <asp:Button ID="setPrinter_u" runat="server" Text="Set Printer" OnClick="setPrinter_u_Click" />
            <asp:Button ID="printBarcode_u" runat="server" Text="Print Barcode" OnClick="printBarcode_u_Click" />
            <asp:Button ID="printFont_u" runat="server" Text="Print Font" OnClick="printFont_u_Click" />
            <asp:Button ID="printPCX_u" runat="server" Text="Print PCX" OnClick="printPCX_u_Click" />
            <asp:Button ID="printBMP_u" runat="server" Text="Print BMP" OnClick="printBMP_u_Click" />
            <asp:Button ID="printWindowsFont_u" runat="server" Text="Print Windows Font" OnClick="printWindowsFont_u_Click" />
            <asp:Button ID="getPrinterStatus" runat="server" Text="Get Printer Status" OnClick="getPrinterStatus_Click" />
            <asp:Button ID="getdllversion_u" runat="server" Text="Get Dll Version" OnClick="getdllversion_u_Click" />
        </fieldset>
    </form>
</body>
</html>
