Public Class cls_Seguridad

    Private Function Consultar(ByVal str_SQL As String, Optional ByVal str_Usuario As String = Nothing) As DataSet
        Dim obj_Adaptador As New MySqlDataAdapter(str_SQL, System.Web.Configuration.WebConfigurationManager.AppSettings("Conexion"))
        ' @Usuario is added on every call and holds Nothing when no user is given; the listing
        ' queries never reference it.
        obj_Adaptador.SelectCommand.Parameters.AddWithValue("@Usuario", str_Usuario)
        Consultar = New DataSet
        obj_Adaptador.Fill(Consultar)
    End Function

    Public Function Categorias_Alfabetico() As DataSet
        Return Consultar("SELECT * FROM usuarios_categorias ORDER BY usc_Descripcion")
    End Function

    Public Function Administra_Alfabetico() As DataSet
        Return Consultar("SELECT * FROM usuarios_administra ORDER BY usa_Descripcion")
    End Function

    Public Function Usuario_PK(ByVal str_Usuario As String) As DataSet
        Return Consultar("SELECT * FROM usuarios WHERE usu_Usuario = @Usuario", str_Usuario)
    End Function

    Public Sub Usuario_Adm_Del(ByVal str_Usuario As String)
        Consultar("DELETE FROM usuarios WHERE usu_Usuario = @Usuario", str_Usuario)
    End Sub

End Class
