<%@ Page AutoEventWireup="false" Inherits="Bridge.Login" %>
