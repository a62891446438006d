<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="AjaxRequest.aspx.vb" Inherits="AjaxRequest" %>
