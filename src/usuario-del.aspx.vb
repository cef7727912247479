''' <summary>
''' Shows one user's profile, picked by the "Usuario" request value, as a read-only confirmation
''' page and deletes that user when confirmed. Page_Load sends non-admin sessions away, then fills
''' the labels from the profile row and turns category and administered-area codes into descriptions
''' through lookup tables. Borrar deletes through cls_Seguridad and Cancelar does not. Both then
''' return to usuarios.aspx with the incoming "Orden" value passed back unchanged.
''' </summary>
Public Class UsuarioDel
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents lbl_Nombre As System.Web.UI.WebControls.Label
    Protected WithEvents lbl_Apellido As System.Web.UI.WebControls.Label
    Protected WithEvents lbl_Mail As System.Web.UI.WebControls.Label
    Protected WithEvents lbl_Pais As System.Web.UI.WebControls.Label
    Protected WithEvents lbl_Usuario As System.Web.UI.WebControls.Label
    Protected WithEvents lbl_Clave As System.Web.UI.WebControls.Label
    Protected WithEvents lbl_Categoria As System.Web.UI.WebControls.Label
    Protected WithEvents lbl_AdminPais As System.Web.UI.WebControls.Label
    Protected WithEvents img_Activo As System.Web.UI.WebControls.Image
    Protected WithEvents btn_Borrar As System.Web.UI.WebControls.Button
    Protected WithEvents btn_Cancelar As System.Web.UI.WebControls.Button
    Protected WithEvents frm_Login As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' One instance per page request serves both the lookups in Page_Load and the delete in the
    ''' Borrar handler.
    ''' </summary>
    Dim obj_Seguridad As New cls_Seguridad

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub btn_Borrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Borrar.Click
        ' Request.Item searches query string, form, cookies and server variables, so the key is
        ' the same "Usuario" value that Page_Load displayed.
        obj_Seguridad.Usuario_Adm_Del(Request.Item("Usuario"))
        ' If "Orden" is absent, concatenating Nothing yields just "usuarios.aspx?Orden=".
        Response.Redirect("usuarios.aspx?Orden=" & Request.Item("Orden"))
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Response.Redirect("usuarios.aspx?Orden=" & Request.Item("Orden"))
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ds_Categorias As New DataSet, ds_Admin As New DataSet, ds_Perfiles As New DataSet

        ' Load runs before button click events on postback, so this check also precedes the
        ' delete. A missing session value compares as an empty string and redirects too.
        If Session.Item("Categoria") <> "Admin" Then
            Response.Redirect("Index.htm")
        End If

        ds_Categorias = obj_Seguridad.Categorias_Alfabetico
        ds_Admin = obj_Seguridad.Administra_Alfabetico
        ds_Perfiles = obj_Seguridad.Usuario_PK(Request.Item("Usuario"))

        Dim cat As DataRow, adm As DataRow, dat As DataRow

        ' Labels are overwritten per row, so with several rows the last wins; with none they keep
        ' their markup values.
        For Each dat In ds_Perfiles.Tables(0).Rows
            If Not IsDBNull(dat("usu_Nombre")) Then
                lbl_Nombre.Text = Server.HtmlEncode(CStr(dat("usu_Nombre")))
            Else
                lbl_Nombre.Text = ""
            End If
            If Not IsDBNull(dat("usu_Apellido")) Then
                lbl_Apellido.Text = Server.HtmlEncode(CStr(dat("usu_Apellido")))
            Else
                lbl_Apellido.Text = " "
            End If
            If Not IsDBNull(dat("usu_Mail")) Then
                lbl_Mail.Text = Server.HtmlEncode(CStr(dat("usu_Mail")))
            Else
                lbl_Mail.Text = " "
            End If

            If Not IsDBNull(dat("usu_Pais")) Then
                lbl_Pais.Text = Server.HtmlEncode(CStr(dat("usu_Pais")))
            Else
                lbl_Pais.Text = " "
            End If
            If Not IsDBNull(dat("usu_Usuario")) Then
                lbl_Usuario.Text = Server.HtmlEncode(CStr(dat("usu_Usuario")))
            Else
                lbl_Usuario.Text = " "
            End If
            If Not IsDBNull(dat("usu_Clave")) Then
                ' The stored password is never shown; a fixed mask only signals that one exists.
                lbl_Clave.Text = "********"
            Else
                lbl_Clave.Text = " "
            End If
            ' Every lookup row is scanned. A matching code sets the description; no match leaves
            ' the label unchanged.
            For Each cat In ds_Categorias.Tables(0).Rows
                If cat("usc_Codigo") = dat("usu_Categoria") Then lbl_Categoria.Text = Server.HtmlEncode(CStr(cat("usc_Descripcion")))
            Next
            For Each adm In ds_Admin.Tables(0).Rows
                If adm("usa_Codigo") = dat("usu_Administra") Then lbl_AdminPais.Text = Server.HtmlEncode(CStr(adm("usa_Descripcion")))
            Next
            If dat("usu_Activo") Then
                img_Activo.ImageUrl = "imagenes/si.gif"
            Else
                img_Activo.ImageUrl = "imagenes/no.gif"
            End If
        Next
    End Sub

End Class
