<%@ Page Language="C#" AutoEventWireup="false" Inherits="IAM.IAM" %>
