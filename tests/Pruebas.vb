''' <summary>
''' Drives the user-deletion page end to end against a local server, keeping separate cookie jars so
''' the ordinary user and the admin each hold their own session. Pedir sends a GET, or a form POST
''' when data is given, without following redirects. Enviar rebuilds hidden fields for a postback,
''' and Probar tallies results. Main's order matters because the last step deletes the user that
''' earlier checks look for.
''' </summary>
Module Pruebas

    Dim int_Pasadas, int_Fallidas As Integer

    Function Pedir(ByVal obj_Cookies As CookieContainer, ByVal str_Pagina As String, Optional ByVal str_Datos As String = Nothing) As String
        Dim obj_Pedido As HttpWebRequest = WebRequest.Create("http://127.0.0.1:8080/" & str_Pagina)
        obj_Pedido.CookieContainer = obj_Cookies
        obj_Pedido.AllowAutoRedirect = False
        If str_Datos <> "" Then
            obj_Pedido.Method = "POST"
            obj_Pedido.ContentType = "application/x-www-form-urlencoded"
            obj_Pedido.GetRequestStream().Write(Text.Encoding.ASCII.GetBytes(str_Datos), 0, str_Datos.Length)
        End If
        Using obj_Respuesta As HttpWebResponse = obj_Pedido.GetResponse()
            ' The Location header comes first so callers can test redirects with StartsWith, such
            ' as "/Index.htm"; pages that do not redirect have no header, so only the body
            ' remains.
            Return obj_Respuesta.Headers("Location") & New IO.StreamReader(obj_Respuesta.GetResponseStream()).ReadToEnd()
        End Using
    End Function

    Function Enviar(ByVal str_Html As String, ByVal str_Boton As String) As String
        Enviar = str_Boton
        ' Captures hidden fields such as __VIEWSTATE and their values, appending each escaped
        ' value after the button pair so the page sees that button's postback.
        For Each obj_Campo In Text.RegularExpressions.Regex.Matches(str_Html, "(__\w+)"" value=""([^""]*)")
            Enviar &= "&" & obj_Campo.Groups(1).Value & "=" & Uri.EscapeDataString(obj_Campo.Groups(2).Value)
        Next
    End Function

    Sub Probar(ByVal bln_Bien As Boolean)
        ' Everything after Else belongs to it, so only failures print, numbered by the checks run
        ' so far: a failing third check prints 3.
        If bln_Bien Then int_Pasadas += 1 Else int_Fallidas += 1 : Console.WriteLine("Falla la prueba " & int_Pasadas + int_Fallidas)
    End Sub

    Sub Main()
        Dim obj_Comun, obj_Admin As New CookieContainer
        Dim str_Pagina As String = "usuario-del.aspx?Usuario=juan&Orden=2"
        Probar(Pedir(obj_Comun, str_Pagina).StartsWith("/Index.htm"))
        Pedir(obj_Comun, "login.aspx", "Usuario=admin&Clave=mala")
        Probar(Pedir(obj_Comun, str_Pagina).StartsWith("/Index.htm"))
        Pedir(obj_Comun, "login.aspx", "Usuario=juan&Clave=juan")
        Probar(Pedir(obj_Comun, str_Pagina).StartsWith("/Index.htm"))
        Probar(Pedir(obj_Admin, "login.aspx", "Usuario=admin&Clave=admin").StartsWith("/usuarios.aspx"))
        Dim str_Html As String = Pedir(obj_Admin, str_Pagina)
        Probar(str_Html Like "*>Juan<*>[*]*>Lector<*>Argentina<*si.gif*")
        ' And evaluates both sides, so the follow-up GET always runs to confirm that Cancelar kept
        ' Juan.
        Probar(Pedir(obj_Admin, str_Pagina, Enviar(str_Html, "btn_Cancelar=Cancelar")).StartsWith("/usuarios.aspx?Orden=2") And Pedir(obj_Admin, str_Pagina).Contains(">Juan<"))
        Probar(Pedir(obj_Admin, str_Pagina, Enviar(str_Html, "btn_Borrar=Borrar")).StartsWith("/usuarios.aspx?Orden=2") And Not Pedir(obj_Admin, str_Pagina).Contains(">Juan<"))
        Console.WriteLine(int_Pasadas & " passed, " & int_Fallidas & " failed")
        ' A nonzero failure count converts to True and yields exit code 1.
        If int_Fallidas Then Environment.Exit(1)
    End Sub

End Module
