<%@ Page Inherits="FileTransfer.FileTransfer.File" AutoEventWireup="false" %>
<!DOCTYPE html>
<html>
<head><title>File transfer</title></head>
<body>
  <form id="UploadForm" runat="server" enctype="multipart/form-data">
    <input id="FileInput" type="file" runat="server" />
    <asp:Button id="UploadButton" runat="server" Text="Upload" OnClick="UploadButton_Click" />
    <pre id="Result" runat="server"></pre>
  </form>
  <form method="get" action="Default.aspx">
    File: <input name="download" /> <input type="submit" value="Download" />
    <a href="Default.aspx?download=sample.txt">sample.txt</a>
  </form>
</body>
</html>
