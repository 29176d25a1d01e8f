''' <summary>
''' The bidding page. It shows the deal that Carteo.aspx keeps in the session: game type, dealer,
''' vulnerability and each player's four suits.
''' </summary>
Public Class Apelaciones_Mano_remate
    Inherits System.Web.UI.Page

    Protected WithEvents lbl_Mano As Global.System.Web.UI.WebControls.Label

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim obj_Mano As Bridge.cls_Mano = Session("Mano")
        If obj_Mano Is Nothing Then Response.Redirect("Carteo.aspx")
        Dim str_Mano As String = obj_Mano.Tipo & " - Reparte: " & Session("PuntoCardinal") & " - Vulnerable: " & obj_Mano.Vul & "<br />"
        For int_Jugador As Integer = 0 To 3
            str_Mano &= "NESW".Chars(int_Jugador) & ":"
            For int_Palo As Integer = 0 To 3
                str_Mano &= " " & "PCDT".Chars(int_Palo) & " " & obj_Mano.Palos(int_Jugador * 4 + int_Palo)
            Next
            str_Mano &= "<br />"
        Next
        lbl_Mano.Text = str_Mano
    End Sub
End Class
