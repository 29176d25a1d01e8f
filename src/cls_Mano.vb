Namespace Bridge
    ''' <summary>
    ''' A bridge deal: game type, dealer, vulnerability and the four hands. Each hand is four suit
    ''' strings, in player order N, E, S, W and suit order P, C, D, T.
    ''' </summary>
    Public Class cls_Mano
        Public Tipo As String
        Public Dealer As String
        Public Vul As String
        Public Palos() As String

        Private Const Rangos As String = "AKQJT98765432"
        Private Const Letras As String = "NESW"
        Private ReadOnly Jugadores() As String = {"Norte", "Este", "Sur", "Oeste"}
        Private ReadOnly Nombres_Palos() As String = {"Picas", "Corazones", "Diamantes", "Tréboles"}

        ''' <summary>
        ''' The cards of one suit, cleaned: upper case, blanks dropped, "10" written as "T".
        ''' </summary>
        Public Function Limpiar(ByVal str_Palo As String) As String
            Return System.Text.RegularExpressions.Regex.Replace(UCase(str_Palo), "\s", "").Replace("10", "T")
        End Function

        ''' <summary>
        ''' True only for a whole deal. Each fault adds a row to tbl_Validacion, and each label shows
        ''' its player's letter and card count.
        ''' </summary>
        Public Function Validar(ByVal N_P As String, ByVal N_C As String, ByVal N_D As String, ByVal N_T As String, _
                                ByVal E_P As String, ByVal E_C As String, ByVal E_D As String, ByVal E_T As String, _
                                ByVal S_P As String, ByVal S_C As String, ByVal S_D As String, ByVal S_T As String, _
                                ByVal W_P As String, ByVal W_C As String, ByVal W_D As String, ByVal W_T As String, _
                                ByVal tbl_Validacion As Table, ByVal lbl_N As Label, ByVal lbl_E As Label, ByVal lbl_S As Label, ByVal lbl_W As Label) As Boolean
            Dim Manos() As String = {N_P, N_C, N_D, N_T, E_P, E_C, E_D, E_T, S_P, S_C, S_D, S_T, W_P, W_C, W_D, W_T}
            Dim Etiquetas() As Label = {lbl_N, lbl_E, lbl_S, lbl_W}
            Dim Vistas As New Dictionary(Of String, String)
            Dim bln_Valida As Boolean = True
            For int_Jugador As Integer = 0 To 3
                Dim int_Cartas As Integer = 0
                For int_Palo As Integer = 0 To 3
                    Dim str_Donde As String = Jugadores(int_Jugador) & ", " & Nombres_Palos(int_Palo)
                    For Each chr_Carta As Char In Manos(int_Jugador * 4 + int_Palo)
                        int_Cartas += 1
                        Dim str_Clave As String = int_Palo & chr_Carta
                        If InStr(Rangos, chr_Carta) = 0 Then
                            bln_Valida = Agregar_Fila(tbl_Validacion, str_Donde & ": """ & System.Web.HttpUtility.HtmlEncode(chr_Carta) & """ no es una carta")
                        ElseIf Vistas.ContainsKey(str_Clave) Then
                            bln_Valida = Agregar_Fila(tbl_Validacion, str_Donde & ": el " & chr_Carta & " ya está en " & Vistas(str_Clave))
                        Else
                            Vistas.Add(str_Clave, Jugadores(int_Jugador))
                        End If
                    Next
                Next
                Etiquetas(int_Jugador).Text = Letras.Chars(int_Jugador) & " (" & int_Cartas & ")"
                If int_Cartas <> 13 Then
                    bln_Valida = Agregar_Fila(tbl_Validacion, Jugadores(int_Jugador) & ": tiene " & int_Cartas & " cartas, no 13")
                End If
            Next
            Return bln_Valida
        End Function

        ''' <summary>
        ''' Adds a row with one fault to the table and returns False, the deal's state after it.
        ''' </summary>
        Private Function Agregar_Fila(ByVal tbl_Validacion As Table, ByVal str_Falta As String) As Boolean
            Dim Celda As New TableCell
            Celda.Text = str_Falta
            Dim Fila As New TableRow
            Fila.Cells.Add(Celda)
            tbl_Validacion.Rows.Add(Fila)
            Return False
        End Function

        ''' <summary>
        ''' Keeps the deal and returns it, for the bidding page.
        ''' </summary>
        Public Function Add(ByVal Tipo As String, ByVal Dealer As String, ByVal Vul As String, ByVal ParamArray Palos() As String) As cls_Mano
            Me.Tipo = Tipo
            Me.Dealer = Dealer
            Me.Vul = Vul
            Me.Palos = Palos
            Return Me
        End Function
    End Class
End Namespace
