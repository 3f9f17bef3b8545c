<%@ Application Language="C#" Inherits="IAM.Global" %>
