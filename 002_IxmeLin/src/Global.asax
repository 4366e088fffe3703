<%@ Application Codebehind="Global.asax.vb" Inherits="IxmeLin.WebApiApplication" Language="C#" %>
