<%@ Page AutoEventWireup="false" Inherits="Bridge.UsuarioDel" %>
<form id="frm_Login" runat="server"><pre>
Nombre <asp:Label id="lbl_Nombre" runat="server"/>
Apellido <asp:Label id="lbl_Apellido" runat="server"/>
Mail <asp:Label id="lbl_Mail" runat="server"/>
Pais <asp:Label id="lbl_Pais" runat="server"/>
Usuario <asp:Label id="lbl_Usuario" runat="server"/>
Clave <asp:Label id="lbl_Clave" runat="server"/>
Categoria <asp:Label id="lbl_Categoria" runat="server"/>
Administra <asp:Label id="lbl_AdminPais" runat="server"/>
Activo <asp:Image id="img_Activo" runat="server"/>
<asp:Button id="btn_Borrar" Text="Borrar" runat="server"/>
<asp:Button id="btn_Cancelar" Text="Cancelar" runat="server"/>
</pre></form>
