<%@ Page AutoEventWireup="false" Inherits="vbTextSnippet.WebForm2" %>
<html>
<head><title>WebForm2</title></head>
<body></body>
</html>
