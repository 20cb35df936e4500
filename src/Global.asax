<%@ Application Language="VB" CodeBehind="Global.asax.vb" Inherits="Global_asax" %>
