''' <summary>
''' Validates a posted Usuario and Clave: an active row whose stored key equals Clave puts
''' usu_Categoria in the session and redirects to usuarios.aspx.
''' </summary>
Public Class Login
    Inherits System.Web.UI.Page

    Dim obj_Seguridad As New cls_Seguridad

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each dat As DataRow In obj_Seguridad.Usuario_PK(Request.Item("Usuario")).Tables(0).Rows
            If dat("usu_Activo") AndAlso dat("usu_Clave") = Request.Item("Clave") Then
                Session.Item("Categoria") = dat("usu_Categoria")
                ' Redirect ends the response, so the Index.htm redirect below is reached only when
                ' no row matched.
                Response.Redirect("usuarios.aspx")
            End If
        Next
        Response.Redirect("Index.htm")
    End Sub

End Class
