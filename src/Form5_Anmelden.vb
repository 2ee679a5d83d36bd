Option Compare Text

''' <summary>
''' Login and logout. The password (TextBox1, also filled from the start argument -U:) finds the
''' host user (sucheTPuser); its rights become UserLevelAktiv, which Userlevel shows. The same
''' rights come from the host lookup at the start, so Userlevel is valid without this window.
''' </summary>
Public Class Form5_Anmelden

    ''' <summary>Highest right index used by the program (20 = groups).</summary>
    Private Const cMaxUserlevel As Integer = 20
    ' Shared: the window is also closed and built anew (default instance), the login stays.
    Private Shared pReturnPassword As String = ""

    ''' <summary>
    ''' Rights of the logged-in user: 0 logged in, 2 edit and lock, 3 move, 4 clear calendar/WAZ,
    ''' 6 merge, 7 drag and drop, 20 groups. All False when nobody is logged in.
    ''' </summary>
    Public ReadOnly Property Userlevel As Boolean()
        Get
            Dim vRechte(cMaxUserlevel) As Boolean
            Dim vAktiv As Boolean() = TryCast(UserLevelAktiv, Boolean())
            If vAktiv IsNot Nothing Then
                For i = 0 To Math.Min(cMaxUserlevel, vAktiv.Length - 1)
                    vRechte(i) = vAktiv(i)
                Next
            End If
            Return vRechte
        End Get
    End Property

    ''' <summary>
    ''' Password of the logged-in user; the key with which log texts are masked
    ''' (tpVerschluesseln). Empty when nobody is logged in, so the default key is used.
    ''' </summary>
    Public ReadOnly Property ReturnPassword As String
        Get
            Return pReturnPassword
        End Get
    End Property

    ''' <summary>
    ''' The default instance is shown again for every login, so the state is shown each time the
    ''' window becomes visible.
    ''' </summary>
    Private Sub Form5_Anmelden_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        TextBox1.Clear()
        StatusAnzeigen()
        TextBox1.Select()
    End Sub

    Private Sub StatusAnzeigen()
        If Userlevel(0) Then
            Label_Status.Text = "Angemeldet: " & UserAktiv
        Else
            Label_Status.Text = "Nicht angemeldet"
        End If
        Button2.Enabled = Userlevel(0)
    End Sub

    ''' <summary>
    ''' Logs in with the password in TextBox1. Works the same when the window is only shown (start
    ''' argument -U:): the window then closes itself, so that the login dialog can still be opened
    ''' (the login is kept in UserLevelAktiv and the shared fields, not in the window).
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim vKennwort As String = TextBox1.Text
            TextBox1.Clear()
            If Anmelden(vKennwort) Then
                If Me.Modal Then
                    DialogResult = DialogResult.OK
                Else
                    Me.Close()
                End If
            Else
                StatusAnzeigen()
                If Not Me.Modal Then Me.Close()
                MessageBox.Show("Das Kennwort ist nicht bekannt. Sie sind nicht angemeldet.", "Anmelden", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Abmelden()
        StatusAnzeigen()
        If Me.Modal Then DialogResult = DialogResult.OK Else Me.Close()
    End Sub

    ''' <summary>
    ''' Looks the password up as a host user. A known password sets rights, user name and the
    ''' masking key; an unknown (or empty) one logs out. Returns True when logged in.
    ''' </summary>
    Friend Function Anmelden(pKennwort As String) As Boolean
        Dim vRechte As Object = Nothing
        If pKennwort > "" Then vRechte = sucheTPuser("", pKennwort)
        If vRechte Is Nothing Then
            Abmelden()
            WriteLogging(cTexte(1), "Anmeldung abgelehnt", 23, TraceEventType.Warning)
            Return False
        End If
        UserLevelAktiv = vRechte
        UserAktiv = BenutzerName(pKennwort)
        pReturnPassword = pKennwort
        WriteLogging(cTexte(1), "Angemeldet: " & UserAktiv, 24, TraceEventType.Information)
        Return True
    End Function

    Friend Sub Abmelden()
        If UserLevelAktiv IsNot Nothing Then WriteLogging(cTexte(1), "Abgemeldet: " & UserAktiv, 25, TraceEventType.Information)
        UserLevelAktiv = Nothing
        UserAktiv = ""
        pReturnPassword = ""
    End Sub

    ''' <summary>Name of the host user with this password (table benutzer, as sucheTPuser reads it).</summary>
    Private Function BenutzerName(pKennwort As String) As String
        Dim vName As String = ""
        Dim MyConnection = newSQLconnection()
        Dim cmd = newSQLcommand()
        cmd.Connection = MyConnection
        cmd.CommandText = "SELECT name FROM benutzer WHERE passwort = @passwort LIMIT 1"
        cmd.Parameters.AddWithValue("@passwort", tpVerschluesseln(pKennwort))
        Dim vWert As Object = cmd.ExecuteScalar()
        If vWert IsNot Nothing AndAlso vWert IsNot DBNull.Value Then vName = vWert.ToString
        cmd.Dispose()
        MyConnection.Close()
        MyConnection.Dispose()
        Return vName
    End Function

    Private Sub Form5_Anmelden_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vTastensperre = True
    End Sub

End Class
