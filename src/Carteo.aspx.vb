Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.UI

''' <summary>
''' This page implements IRequiresSessionState, which gives it writable session access. The click
''' handler depends on that to store the dealer and the deal.
''' </summary>
Public Class Apelaciones_Carteo
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''Head1 control.
    '''</summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''cmb_Tipo control.
    '''</summary>
    Protected WithEvents cmb_Tipo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmb_Dealer control.
    '''</summary>
    Protected WithEvents cmb_Dealer As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmb_Vul control.
    '''</summary>
    Protected WithEvents cmb_Vul As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''img_N_P control.
    '''</summary>
    Protected WithEvents img_N_P As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_N_P control.
    '''</summary>
    Protected WithEvents txt_N_P As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_N_C control.
    '''</summary>
    Protected WithEvents img_N_C As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_N_C control.
    '''</summary>
    Protected WithEvents txt_N_C As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_N_D control.
    '''</summary>
    Protected WithEvents img_N_D As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_N_D control.
    '''</summary>
    Protected WithEvents txt_N_D As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_N_T control.
    '''</summary>
    Protected WithEvents img_N_T As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_N_T control.
    '''</summary>
    Protected WithEvents txt_N_T As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''tbl_Validacion control.
    '''</summary>
    Protected WithEvents tbl_Validacion As Global.System.Web.UI.WebControls.Table

    '''<summary>
    '''img_W_P control.
    '''</summary>
    Protected WithEvents img_W_P As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_W_P control.
    '''</summary>
    Protected WithEvents txt_W_P As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_W_C control.
    '''</summary>
    Protected WithEvents img_W_C As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_W_C control.
    '''</summary>
    Protected WithEvents txt_W_C As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_W_D control.
    '''</summary>
    Protected WithEvents img_W_D As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_W_D control.
    '''</summary>
    Protected WithEvents txt_W_D As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_W_T control.
    '''</summary>
    Protected WithEvents img_W_T As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_W_T control.
    '''</summary>
    Protected WithEvents txt_W_T As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lbl_N control.
    '''</summary>
    Protected WithEvents lbl_N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_W control.
    '''</summary>
    Protected WithEvents lbl_W As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_E control.
    '''</summary>
    Protected WithEvents lbl_E As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_S control.
    '''</summary>
    Protected WithEvents lbl_S As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''img_E_P control.
    '''</summary>
    Protected WithEvents img_E_P As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_E_P control.
    '''</summary>
    Protected WithEvents txt_E_P As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_E_C control.
    '''</summary>
    Protected WithEvents img_E_C As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_E_C control.
    '''</summary>
    Protected WithEvents txt_E_C As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_E_D control.
    '''</summary>
    Protected WithEvents img_E_D As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_E_D control.
    '''</summary>
    Protected WithEvents txt_E_D As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_E_T control.
    '''</summary>
    Protected WithEvents img_E_T As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_E_T control.
    '''</summary>
    Protected WithEvents txt_E_T As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_S_P control.
    '''</summary>
    Protected WithEvents img_S_P As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_S_P control.
    '''</summary>
    Protected WithEvents txt_S_P As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_S_C control.
    '''</summary>
    Protected WithEvents img_S_C As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_S_C control.
    '''</summary>
    Protected WithEvents txt_S_C As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_S_D control.
    '''</summary>
    Protected WithEvents img_S_D As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_S_D control.
    '''</summary>
    Protected WithEvents txt_S_D As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''img_S_T control.
    '''</summary>
    Protected WithEvents img_S_T As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''txt_S_T control.
    '''</summary>
    Protected WithEvents txt_S_T As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btn_OK control.
    '''</summary>
    Protected WithEvents btn_OK As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    ''' <summary>
    ''' A new cls_Mano is created with each page instance, so one exists per request. Nothing held
    ''' in it survives a postback; only the Session entries carry data forward.
    ''' </summary>
    Dim obj_Mano As New Bridge.cls_Mano

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' The dealer is stored before the cards are checked, so a failed submit still updates it.
        ' Only the first character of the item text is kept: an item whose text starts with "N"
        ' stores "N". An empty list has no selected item, so this line would throw.
        Session("PuntoCardinal") = Left(cmb_Dealer.SelectedItem.Text, 1)

        ' Each cleaned value is written back into its text box. Validar and Add then read the same
        ' text, and on failure the player sees the cleaned cards rather than what was typed.
        txt_N_P.Text = obj_Mano.Limpiar(txt_N_P.Text)
        txt_N_C.Text = obj_Mano.Limpiar(txt_N_C.Text)
        txt_N_D.Text = obj_Mano.Limpiar(txt_N_D.Text)
        txt_N_T.Text = obj_Mano.Limpiar(txt_N_T.Text)
        txt_E_P.Text = obj_Mano.Limpiar(txt_E_P.Text)
        txt_E_C.Text = obj_Mano.Limpiar(txt_E_C.Text)
        txt_E_D.Text = obj_Mano.Limpiar(txt_E_D.Text)
        txt_E_T.Text = obj_Mano.Limpiar(txt_E_T.Text)
        txt_S_P.Text = obj_Mano.Limpiar(txt_S_P.Text)
        txt_S_C.Text = obj_Mano.Limpiar(txt_S_C.Text)
        txt_S_D.Text = obj_Mano.Limpiar(txt_S_D.Text)
        txt_S_T.Text = obj_Mano.Limpiar(txt_S_T.Text)
        txt_W_P.Text = obj_Mano.Limpiar(txt_W_P.Text)
        txt_W_C.Text = obj_Mano.Limpiar(txt_W_C.Text)
        txt_W_D.Text = obj_Mano.Limpiar(txt_W_D.Text)
        txt_W_T.Text = obj_Mano.Limpiar(txt_W_T.Text)

        ' The sixteen suit strings go in player order N, E, S, W, with suits P, C, D, T for each
        ' player. The validation table and the four player labels are passed along with them. Any
        ' change to this order must match Validar's parameter list.
        If obj_Mano.Validar(txt_N_P.Text, txt_N_C.Text, txt_N_D.Text, txt_N_T.Text, _
                            txt_E_P.Text, txt_E_C.Text, txt_E_D.Text, txt_E_T.Text, _
                            txt_S_P.Text, txt_S_C.Text, txt_S_D.Text, txt_S_T.Text, _
                            txt_W_P.Text, txt_W_C.Text, txt_W_D.Text, txt_W_T.Text, tbl_Validacion, lbl_N, lbl_E, lbl_S, lbl_W) Then
            ' Add takes game type, dealer and vulnerability first, then the same sixteen strings
            ' in the order Validar uses. Whatever Add returns is kept in the session under "Mano"
            ' for the bidding page.
            Session("Mano") = obj_Mano.Add(cmb_Tipo.SelectedItem.Text, cmb_Dealer.SelectedItem.Text, cmb_Vul.SelectedItem.Text, txt_N_P.Text, txt_N_C.Text, _
                txt_N_D.Text, txt_N_T.Text, txt_E_P.Text, txt_E_C.Text, txt_E_D.Text, txt_E_T.Text, _
                txt_S_P.Text, txt_S_C.Text, txt_S_D.Text, txt_S_T.Text, txt_W_P.Text, txt_W_C.Text, _
                txt_W_D.Text, txt_W_T.Text)
            ' Response.Redirect with a single argument ends the current response, so nothing after
            ' this line runs on success.
            Response.Redirect("Mano_remate.aspx")
        Else
            ' The table is only made visible when validation fails. A valid deal leaves through
            ' the redirect before this branch.
            tbl_Validacion.Visible = True
        End If

    End Sub
End Class
