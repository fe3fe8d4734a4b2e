<%@ Application Language="C#" Inherits="MobileWebApplication.Global" %>
