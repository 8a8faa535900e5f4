<%@ Application Inherits="vbTextSnippet.Global" %>
