''' <summary>
''' The deal-entry page on the site that test.sh starts, and the rules of Bridge.cls_Mano.
''' </summary>
Public Class CarteoTests
    ''' <summary>
    ''' The port comes from the PORT variable and falls back to 8080 when it is unset.
    ''' </summary>
    Private ReadOnly Sitio As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/"
    ''' <summary>
    ''' Redirects are not followed, so a test can see the 302 and its Location itself. The cookie
    ''' container keeps the session cookie, so a later GET of Mano_remate.aspx reads the deal that
    ''' the POST stored.
    ''' </summary>
    Private ReadOnly Cliente As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New Net.CookieContainer})

    ' A whole deal in the page's order, N, E, S, W each with P, C, D, T, typed with lower case, blanks and "10".
    Private Shared ReadOnly Mano_Valida() As String = {"a k q j", "10987", "65", "732", "T98", "AKQJ", "432", "654", _
                                                      "765", "65", "AKQJ", "AKQJ", "432", "432", "T 9 8 7", "T98"}

    ''' <summary>
    ''' Opens Carteo.aspx and posts the sixteen suits with its OK button, as a player does.
    ''' </summary>
    Private Function Enviar(ByVal Palos() As String) As HttpResponseMessage
        ' The GET comes first so that the page's own field values are in hand for the post.
        Dim str_Pagina As String = Cliente.GetStringAsync(Sitio & "Carteo.aspx").Result
        Dim Campos As New Dictionary(Of String, String) From {{"cmb_Tipo", "Equipos"}, {"cmb_Dealer", "S - Sur"}, {"cmb_Vul", "NS"}, {"btn_OK", "OK"}}
        ' Each field named with two leading underscores is copied from the page into the form with
        ' its value, so the post carries them back unchanged.
        For Each Oculto As Match In Regex.Matches(str_Pagina, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            Campos(Oculto.Groups(1).Value) = Oculto.Groups(2).Value
        Next
        For int_Caja As Integer = 0 To 15
            ' The box index picks both letters: 6 \ 4 = 1 gives E and 6 Mod 4 = 2 gives D, so
            ' Palos(6) fills txt_E_D.
            Campos("txt_" & "NESW".Chars(int_Caja \ 4) & "_" & "PCDT".Chars(int_Caja Mod 4)) = Palos(int_Caja)
        Next
        Return Cliente.PostAsync(Sitio & "Carteo.aspx", New FormUrlEncodedContent(Campos)).Result
    End Function

    <Fact>
    Public Sub Carteo_muestra_el_formulario()
        Dim str_Pagina As String = Cliente.GetStringAsync(Sitio & "Carteo.aspx").Result
        For Each str_Parte As String In {"<form method=""post"" action=""Carteo.aspx"" id=""form1"">", ">Parejas<", ">Equipos<", ">N - Norte<", ">E - Este<",
                                         ">S - Sur<", ">W - Oeste<", ">Ninguno<", ">NS<", ">EW<", ">Todos<", "id=""btn_OK"""}
            Assert.Contains(str_Parte, str_Pagina)
        Next
        Assert.Equal(16, Regex.Matches(str_Pagina, "<input type=""text"" name=""txt_[NESW]_[PCDT]""").Count)
        ' The validation table appears only after a post with faults.
        Assert.DoesNotContain("tbl_Validacion", str_Pagina)
    End Sub

    <Fact>
    Public Sub Una_mano_valida_pasa_al_remate()
        Dim Respuesta As HttpResponseMessage = Enviar(Mano_Valida)
        Assert.Equal(Net.HttpStatusCode.Found, Respuesta.StatusCode)
        Assert.EndsWith("/Mano_remate.aspx", Respuesta.Headers.Location.ToString())
        Dim str_Remate As String = Cliente.GetStringAsync(Sitio & "Mano_remate.aspx").Result
        ' The expected text holds the cleaned suits: "a k q j" becomes AKQJ and "10987" becomes
        ' T987.
        Assert.Contains("Equipos - Reparte: S - Vulnerable: NS<br />N: P AKQJ C T987 D 65 T 732<br />", str_Remate)
        Assert.Contains("W: P 432 C 432 D T987 T T98<br />", str_Remate)
    End Sub

    <Fact>
    Public Sub Una_mano_erronea_vuelve_con_sus_faltas()
        ' The clone keeps the shared Mano_Valida unchanged for the other tests.
        Dim Palos() As String = Mano_Valida.Clone()
        Palos(0) = "a k x j"
        ' East's clubs lose a card, which leaves East 12. Palos(12) gives West an extra ace that
        ' North already holds, so West counts 14. North still counts 13, because the bad X is
        ' counted too.
        Palos(7) = "65"
        Palos(12) = "432a"
        Dim str_Pagina As String = Enviar(Palos).Content.ReadAsStringAsync().Result
        For Each str_Parte As String In {"<table id=""tbl_Validacion"">", "Norte, Picas: ""X"" no es una carta", "Este: tiene 12 cartas, no 13",
                                         "Oeste, Picas: el A ya está en Norte", "Oeste: tiene 14 cartas, no 13", "value=""AKXJ"" name=""txt_N_P""",
                                         "value=""T987"" name=""txt_W_D""", "<span id=""lbl_E"">E (12)</span>"}
            Assert.Contains(str_Parte, str_Pagina)
        Next
    End Sub

    <Fact>
    Public Sub Validar_y_Limpiar_siguen_sus_reglas()
        Dim obj_Mano As New Bridge.cls_Mano
        ' Blanks are dropped before "10" is replaced, so "1 0" becomes T.
        Assert.Equal("AKT2", obj_Mano.Limpiar(" a k" & vbTab & "1 0 2 "))
        ' Limpiar rejects nothing; bad characters are left for Validar to report.
        Assert.Equal("Q1X*", obj_Mano.Limpiar("q1x*"))
        Dim Palos() As String = Mano_Valida.Select(Function(str_Palo) obj_Mano.Limpiar(str_Palo)).ToArray()
        Dim tbl_Validacion As New Table
        Dim Etiquetas() As Label = {New Label, New Label, New Label, New Label}
        ' The lambda reuses the same table and labels on every call. The table is empty after the
        ' first call, so the second call's rows hold only its own faults.
        Dim Validar = Function() CallByName(obj_Mano, "Validar", CallType.Method, CType(Palos, Object()).Concat({tbl_Validacion}).Concat(Etiquetas).ToArray())
        Assert.True(Validar())
        Assert.Empty(tbl_Validacion.Rows)
        Assert.Equal("W (13)", Etiquetas(3).Text)

        Palos(0) = "AKQJJ"
        Palos(1) = "T98X"
        Palos(4) = "" : Palos(5) = "" : Palos(6) = "" : Palos(7) = ""
        Assert.False(Validar())
        ' Rows follow Validar's loop order: each card of each suit, then that player's count, then
        ' the next player.
        Assert.Equal({"Norte, Picas: el J ya está en Norte", "Norte, Corazones: ""X"" no es una carta", "Norte: tiene 14 cartas, no 13",
                      "Este: tiene 0 cartas, no 13"}, tbl_Validacion.Rows.Cast(Of TableRow).Select(Function(Fila) Fila.Cells(0).Text))
        Assert.Equal("N (14)", Etiquetas(0).Text)
        Assert.Equal("E (0)", Etiquetas(1).Text)
    End Sub
End Class
