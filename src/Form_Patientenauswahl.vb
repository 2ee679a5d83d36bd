Option Compare Text

''' <summary>
''' Looks up a patient (pat5) and a prescription (verordn, billed ones in faktura). After OK the
''' caller takes ReturnT ("Nachname, Vorname\&lt;pat5.id&gt;", at most 25 characters as the T
''' columns of the calendar), ReturnN (the prescription number) and ReturnTD (the duration in
''' minutes of the prescription's appointments booked in the calendar; "" = not known, as the
''' host's prescriptions (verordn) carry no duration, and the callers keep their own).
''' </summary>
Public Class Form_Patientenauswahl

    Private pPatName As String = ""
    Private pRezeptcode As String = ""
    Private T_Return As String = ""
    Private N_Return As String = ""
    Private TD_Return As String = ""

    ''' <summary>Calendar text the search starts from, e.g. "Muster, Max\12".</summary>
    Public WriteOnly Property defaultPatName As String
        Set(value As String)
            If value Is Nothing Then pPatName = "" Else pPatName = value
        End Set
    End Property

    ''' <summary>Prescription code the search starts from; a "\..." suffix is ignored.</summary>
    Public WriteOnly Property defaultRezeptcode As String
        Set(value As String)
            If value Is Nothing Then pRezeptcode = "" Else pRezeptcode = value
        End Set
    End Property

    Public ReadOnly Property ReturnT As String
        Get
            Return T_Return
        End Get
    End Property

    Public ReadOnly Property ReturnN As String
        Get
            Return N_Return
        End Get
    End Property

    Public ReadOnly Property ReturnTD As String
        Get
            Return TD_Return
        End Get
    End Property

    Private Sub Form_Patientenauswahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' "Name, Vorname\12": the name goes into the box, the number after the last "\" is
            ' the patient id.
            Dim vTeile() As String = Split(pPatName, "\")
            Dim vPatID As Integer = 0
            If vTeile.Length > 1 Then vPatID = CInt(Val(vTeile(vTeile.Length - 1)))
            TextBox_Name.Text = Trim(vTeile(0))
            TextBox_Rezeptcode.Text = Trim(Split(pRezeptcode, "\")(0))

            ' First by the prescription, then by the patient id, then by the name.
            If TextBox_Rezeptcode.Text > "" AndAlso PatientenSuchen("", "", TextBox_Rezeptcode.Text) > 0 Then Exit Sub
            If vPatID > 0 AndAlso PatientenSuchen(vPatID.ToString, "", "") > 0 Then Exit Sub
            If TextBox_Name.Text > "" Then PatientenSuchen("", TextBox_Name.Text, "")
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Button_Suchen_Click(sender As Object, e As EventArgs) Handles Button_Suchen.Click
        Try
            If Trim(TextBox_Name.Text) = "" And Trim(TextBox_Rezeptcode.Text) = "" Then
                MessageBox.Show("Bitte einen Namen oder eine Rezeptnummer eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            PatientenSuchen("", TextBox_Name.Text, TextBox_Rezeptcode.Text)
        Catch ex As Exception
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the list with the patients and their prescriptions that match all given parts:
    ''' pPatID exactly, pName as "Nachname[, Vorname]" (beginnings), pRezept (beginning, without
    ''' a "\..." suffix). Returns the number of rows.
    ''' </summary>
    Friend Function PatientenSuchen(pPatID As String, pName As String, pRezept As String) As Integer
        DataGridView1.Rows.Clear()
        Dim vName() As String = Split(Trim(pName), ",", 2)
        Dim vRezept As String = Trim(Split(pRezept, "\")(0))

        Dim MyConnection = newSQLconnection()
        Dim cmd = newSQLcommand()
        cmd.Connection = MyConnection
        Dim myReader = newSQLdataReader()
        Dim sql As String = "SELECT p.id, p.N_NAME, p.V_NAME, p.GEBOREN, p.ORT, r.REZ_NR, r.REZ_DATUM, r.STATUS FROM pat5 p LEFT JOIN " &
            "(SELECT REZ_NR, PAT_INTERN, REZ_DATUM, 'offen' AS STATUS FROM verordn " &
            "UNION ALL SELECT REZ_NR, PAT_INTERN, NULL, 'abgerechnet' FROM faktura) r ON r.PAT_INTERN = p.id WHERE 1=1"
        If Val(pPatID) > 0 Then
            sql &= " AND p.id = @patid"
            cmd.Parameters.AddWithValue("@patid", CInt(Val(pPatID)))
        End If
        If Trim(vName(0)) > "" Then
            sql &= " AND p.N_NAME LIKE @nname"
            cmd.Parameters.AddWithValue("@nname", Trim(vName(0)) & "%")
        End If
        If vName.Length > 1 AndAlso Trim(vName(1)) > "" Then
            sql &= " AND p.V_NAME LIKE @vname"
            cmd.Parameters.AddWithValue("@vname", Trim(vName(1)) & "%")
        End If
        If vRezept > "" Then
            sql &= " AND r.REZ_NR LIKE @rez"
            cmd.Parameters.AddWithValue("@rez", vRezept & "%")
        End If
        sql &= " ORDER BY p.N_NAME, p.V_NAME, p.id, r.REZ_DATUM DESC LIMIT 500"
        cmd.CommandText = sql
        myReader = cmd.ExecuteReader()

        While myReader.Read()
            Dim vPatName As String = myReader("N_NAME").ToString
            If myReader("V_NAME").ToString > "" Then vPatName &= ", " & myReader("V_NAME").ToString
            Dim vGeboren As String = ""
            If myReader("GEBOREN") IsNot DBNull.Value Then vGeboren = Convert.ToDateTime(myReader("GEBOREN")).ToString("dd.MM.yyyy")
            Dim vRezDatum As String = ""
            If myReader("REZ_DATUM") IsNot DBNull.Value Then vRezDatum = Convert.ToDateTime(myReader("REZ_DATUM")).ToString("dd.MM.yyyy")
            DataGridView1.Rows.Add(myReader("id").ToString, vPatName, vGeboren, myReader("ORT").ToString,
                                   myReader("REZ_NR").ToString, vRezDatum, myReader("STATUS").ToString)
        End While
        myReader.Close()
        MyConnection.Close()
        cmd.Dispose()
        MyConnection.Dispose()

        If DataGridView1.Rows.Count = 0 Then
            Label_Hinweis.Text = "Kein Patient / kein Rezept gefunden."
        Else
            Label_Hinweis.Text = DataGridView1.Rows.Count.ToString & " Treffer"
            DataGridView1.Rows(0).Selected = True
            DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(1)
        End If
        Return DataGridView1.Rows.Count
    End Function

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        If DataGridView1.CurrentRow Is Nothing Then
            MessageBox.Show("Bitte einen Patienten aus der Liste auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        AuswahlUebernehmen(DataGridView1.CurrentRow.Index)
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        AuswahlUebernehmen(e.RowIndex)
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The name is shortened so that "Name\id" fits the 25 characters of the calendar text.
    ''' </summary>
    Private Sub AuswahlUebernehmen(pRow As Integer)
        Dim vSuffix As String = "\" & DataGridView1.Rows(pRow).Cells(0).Value.ToString
        Dim vName As String = DataGridView1.Rows(pRow).Cells(1).Value.ToString
        If vName.Length + vSuffix.Length > 25 Then vName = Trim(Strings.Left(vName, 25 - vSuffix.Length))
        T_Return = vName & vSuffix
        N_Return = DataGridView1.Rows(pRow).Cells(4).Value.ToString
        TD_Return = RezeptDauer(N_Return)
    End Sub

    ''' <summary>
    ''' Minutes of the latest appointment booked in the calendar (flexkc) for the prescription
    ''' (N "KG1001" or "KG1001\..."); "" when none is booked.
    ''' </summary>
    Private Function RezeptDauer(pRezept As String) As String
        If pRezept = "" Then Return ""
        Dim vFall As String = ""
        For i As Integer = 1 To 60
            vFall &= " WHEN SUBSTRING_INDEX(N" & i.ToString & ", @bs, 1) = @rez THEN TD" & i.ToString
        Next
        Dim MyConnection = newSQLconnection()
        Dim cmd = newSQLcommand()
        cmd.Connection = MyConnection
        cmd.CommandText = "SELECT d FROM (SELECT DATUM, CASE" & vFall & " END AS d FROM flexkc) t WHERE d > 0 ORDER BY DATUM DESC LIMIT 1"
        cmd.Parameters.AddWithValue("@bs", "\")
        cmd.Parameters.AddWithValue("@rez", pRezept)
        Dim vDauer As Object = cmd.ExecuteScalar()
        MyConnection.Close()
        cmd.Dispose()
        MyConnection.Dispose()
        Return If(vDauer Is Nothing, "", CInt(Val(vDauer.ToString)).ToString)
    End Function

    Private Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox_Name.KeyDown, TextBox_Rezeptcode.KeyDown
        ' Enter in a search box searches instead of closing the dialog.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Button_Suchen.PerformClick()
        End If
    End Sub

    Private Sub Form_Patientenauswahl_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        vTastensperre = True
    End Sub

End Class
