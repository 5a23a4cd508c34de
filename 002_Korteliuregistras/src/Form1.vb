' Lets an operator link scanned codes to workers and tools in a MySQL database and record where a
' tool is stored. At load, the connection string and the operator's id are cut out of the command
' line. Three combo boxes are then filled from the dar, goods_v and sandeliai tables as id-to-name
' dictionaries. Codes are read from tu_registr_reg by prefix, written to dar or scd_lipd, and then
' tu_registr_reg is emptied. Every query opens its own connection in a Using block and shares the
' sql field for its text, and database text passes through charc before display while search input
' passes through charg.
Imports MySql.Data.MySqlClient
Public Class Form1

    ''' <summary>
    ''' Connection string for every query, set once by Form1_Load; all later database calls depend
    ''' on it being filled first.
    ''' </summary>
    Public cn As String
    ''' <summary>
    ''' Operator's id from the command line, written into the user column when sandelys inserts a
    ''' new tu_registr row.
    ''' </summary>
    Private user_darid As String
    ''' <summary>
    ''' Statement text of whichever query runs next; each method overwrites it right before building
    ''' its command.
    ''' </summary>
    Private sql As String

    ''' <summary>
    ''' Stays False until Form1_Load has the connection string, so the SelectedIndexChanged handlers
    ''' skip their queries before then; it is set before the lists load so that binding them does
    ''' run those handlers.
    ''' </summary>
    Dim pasileido As Boolean = False

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cn = ""
        Dim arr As String()
        Dim strCmdLineAll As String = System.Environment.CommandLine
        ' Splitting on apostrophes puts the quoted pieces at odd indexes: for prog.exe 'A' 'B' the
        ' array is "prog.exe ", "A", " ", "B", "", so arr(1) is A and arr(3) is B; fewer than four
        ' pieces makes the indexing throw.
        arr = strCmdLineAll.Split(New Char() {"'"c})
        cn = arr(1).Replace("""", "")
        ' Strips these exact ODBC-style substrings so the rest can be handed to MySqlConnection;
        ' any other keywords are left as they are.
        cn = cn.Replace("Provider=MSDataShape.1;Extended Properties=DRIVER={MySQL ODBC 3.51 Driver};", "")
        cn = cn.Replace("OPTION=149515;Persist Security Info=True;", "")
        cn = cn.Replace("Data Provider=MSDASQL", "")
        user_darid = arr(3)
        pasileido = True

        ' Binding cmbdarb and cmbirank fires their SelectedIndexChanged handlers, which fill
        ' Label9 and Label10 for the first entry of each list.
        load_darb()
        load_search()
        load_sandelys()

    End Sub

    ''' <summary>
    ''' Fills cmbSandelys with warehouses whose del_date is null, sorted by name, keyed by paid and
    ''' showing the name after charc.
    ''' </summary>
    Private Sub load_sandelys()

        cmbSandelys.Items.Clear()

        Dim d As New Dictionary(Of String, String)

        sql = "SELECT paid, pavad FROM sandeliai WHERE del_date is null order by pavad asc"
        Using conn As New MySqlConnection(cn), _
        comm As New MySqlCommand(sql, conn)
            conn.Open()
            Using reader As MySqlDataReader = comm.ExecuteReader()
                While reader.Read()
                    ' Dictionary.Add throws on a repeated key, so each paid in the result must be
                    ' unique.
                    d.Add(reader("paid"), charc(reader("pavad") & ""))
                End While
            End Using
        End Using

        ' A BindingSource over the dictionary exposes KeyValuePair items, which is why the rest of
        ' the form casts SelectedItem to KeyValuePair(Of String, String) and reads Key as the id.
        Me.cmbSandelys.DataSource = New BindingSource(d, Nothing)
        Me.cmbSandelys.DisplayMember = "Value"
        Me.cmbSandelys.ValueMember = "Key"

    End Sub

    ''' <summary>
    ''' Fills cmbdarb with workers whose del_date is null, keyed by darid and shown as d_pav and
    ''' d_var joined by a space, both passed through charc.
    ''' </summary>
    Private Sub load_darb()

        cmbdarb.Items.Clear()

        Dim d As New Dictionary(Of String, String)

        sql = "SELECT d_pav, d_var, darid FROM dar WHERE del_date is null order by d_pav asc"
        Using conn As New MySqlConnection(cn), _
        comm As New MySqlCommand(sql, conn)
            conn.Open()
            Using reader As MySqlDataReader = comm.ExecuteReader()
                While reader.Read()
                    d.Add(reader("darid"), charc(reader("d_pav") & "") & " " & charc(reader("d_var") & ""))
                End While
            End Using
        End Using

        Me.cmbdarb.DataSource = New BindingSource(d, Nothing)
        Me.cmbdarb.DisplayMember = "Value"
        Me.cmbdarb.ValueMember = "Key"

    End Sub

    ''' <summary>
    ''' Replaces 18 specific accented characters with Lithuanian letters, one Replace at a time; for
    ''' example Ð becomes Š.
    ''' </summary>
    Public Function charc(ByVal s As String) As String
        s = s.Replace("Ð", "Š")
        s = s.Replace("ð", "š")
        s = s.Replace("È", "Č")
        s = s.Replace("è", "č")
        s = s.Replace("Ë", "Ė")
        s = s.Replace("ë", "ė")
        s = s.Replace("Û", "Ū")
        s = s.Replace("û", "ū")
        s = s.Replace("Æ", "Ę")
        s = s.Replace("æ", "ę")
        s = s.Replace("Þ", "Ž")
        s = s.Replace("þ", "ž")
        s = s.Replace("Ø", "Ų")
        s = s.Replace("ø", "ų")
        s = s.Replace("Á", "Į")
        s = s.Replace("á", "į")
        s = s.Replace("À", "Ą")
        s = s.Replace("à", "ą")
        Return s
    End Function

    ''' <summary>
    ''' Inverse of charc, for example Š becomes Ð, so that typed text matches the stored form in the
    ''' LIKE search of load_search.
    ''' </summary>
    Public Function charg(ByVal s As String) As String
        s = s.Replace("Š", "Ð")
        s = s.Replace("š", "ð")
        s = s.Replace("Č", "È")
        s = s.Replace("č", "è")
        s = s.Replace("Ė", "Ë")
        s = s.Replace("ė", "ë")
        s = s.Replace("Ū", "Û")
        s = s.Replace("ū", "û")
        s = s.Replace("Ę", "Æ")
        s = s.Replace("ę", "æ")
        s = s.Replace("Ž", "Þ")
        s = s.Replace("ž", "þ")
        s = s.Replace("Ų", "Ø")
        s = s.Replace("ų", "ø")
        s = s.Replace("Į", "Á")
        s = s.Replace("į", "á")
        s = s.Replace("Ą", "À")
        s = s.Replace("ą", "à")
        Return s
    End Function

    ''' <summary>
    ''' Shows the prefiksas 1 code in Label2. When several rows match, the loop keeps the last one,
    ''' and when none match Label2 stays "...".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Label2.Text = "..."
        ' rasti kodą ir jį rodyti Label2
        sql = "SELECT kodas FROM tu_registr_reg WHERE prefiksas='1'"
        Using conn As New MySqlConnection(cn), _
        comm As New MySqlCommand(sql, conn)
            conn.Open()
            Using reader As MySqlDataReader = comm.ExecuteReader()
                While reader.Read()
                    Label2.Text = reader("kodas") & ""
                End While
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Saves the code in Label2 as the selected worker's dask, then empties tu_registr_reg. A
    ''' Label2 of "..." or empty counts as no code and stops here.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If Label2.Text = "..." Or Label2.Text = "" Then
            MessageBox.Show("Nepasirinktas kodas!")
            Exit Sub
        End If

        Dim darid As String
        Dim darb As String
        If cmbdarb.Items.Count > 0 Then
            Dim item As KeyValuePair(Of String, String)
            item = cmbdarb.SelectedItem
            darid = item.Key
            darb = item.Value
        End If

        sql = "UPDATE dar SET dask=@dask WHERE darid=@darid"
        Using conn As New MySqlConnection(cn), _
               comm As New MySqlCommand(sql, conn)
            comm.Parameters.AddWithValue("@dask", Label2.Text)
            comm.Parameters.AddWithValue("@darid", darid & "")
            conn.Open()
            ' ExecuteReader runs the UPDATE; the reader is only opened to execute it and is closed
            ' at once.
            Using reader As MySqlDataReader = comm.ExecuteReader()

            End Using
        End Using

        ' trinti kortelių registrą
        sql = "DELETE FROM tu_registr_reg"
        ' Deletes every row, not only the prefix 1 one, so a pending tool code fetched by Button4
        ' is cleared as well.
        Using conn As New MySqlConnection(cn), _
               comm As New MySqlCommand(sql, conn)
            conn.Open()
            Using reader As MySqlDataReader = comm.ExecuteReader()

            End Using
        End Using

        MessageBox.Show("Darbuotojui: " & darb & ", priskirtas kodas: " & Label2.Text)
        ' Resetting to "..." makes a repeat click stop at the guard until Button1 fetches a new
        ' code.
        Label2.Text = "..."

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        load_search()

    End Sub

    ''' <summary>
    ''' Fills cmbirank with tipas 3 goods and their dictionary names. An empty TextBox1 lists all of
    ''' them; otherwise only rows whose name or code contains the text are listed.
    ''' </summary>
    Private Sub load_search()

        Dim d As New Dictionary(Of String, String)

        If TextBox1.Text = "" Then
            sql = "SELECT prid, g_kodas, pr_pavad FROM goods_v LEFT JOIN pr_zodynas ON pr_zodynas.pr_id=goods_v.pr_id WHERE tipas=3 "
        Else
            sql = "SELECT prid, g_kodas, pr_pavad FROM goods_v LEFT JOIN pr_zodynas ON pr_zodynas.pr_id=goods_v.pr_id WHERE tipas=3 and (pr_pavad LIKE @pavad or g_kodas LIKE @kodas)"
        End If

        Using conn As New MySqlConnection(cn), _
        comm As New MySqlCommand(sql, conn)
            If TextBox1.Text <> "" Then
                ' The input goes through charg to match stored text, then % on both sides makes it
                ' a contains match; typing Šr gives the pattern %Ðr%.
                comm.Parameters.AddWithValue("@pavad", "%" & charg(TextBox1.Text) & "%")
                comm.Parameters.AddWithValue("@kodas", "%" & charg(TextBox1.Text) & "%")
            End If
            conn.Open()
            Using reader As MySqlDataReader = comm.ExecuteReader()
                While reader.Read()
                    d.Add(reader("prid"), charc(reader("pr_pavad") & ""))
                End While
            End Using
        End Using

        ' With no matches the old list stays bound, so an empty search leaves the previous choices
        ' in place.
        If d.Count > 0 Then
            Me.cmbirank.DataSource = New BindingSource(d, Nothing)
            Me.cmbirank.DisplayMember = "Value"
            Me.cmbirank.ValueMember = "Key"
        End If

        AdjustComboBoxWidth(cmbirank)

    End Sub

    ''' <summary>
    ''' Saves the code in Label5 as the selected tool's barcode in scd_lipd, records the tool in a
    ''' warehouse through sandelys, then empties tu_registr_reg.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        If Label5.Text = "..." Or Label5.Text = "" Then
            MessageBox.Show("Nepasirinktas kodas!")
            Exit Sub
        End If

        Dim prod As String
        Dim prodname As String

        If cmbirank.Items.Count > 0 Then
            Dim item As KeyValuePair(Of String, String)
            item = cmbirank.SelectedItem
            prod = item.Key
            prodname = item.Value
        End If

        ' Label10 holds the tool's stored barcode from cmbirank_SelectedIndexChanged. Any value
        ' other than "..." means a row exists, so overwriting needs confirmation; "..." leads to
        ' an insert.
        If Label10.Text <> "..." Then
            Dim atsakymas As DialogResult
            atsakymas = MessageBox.Show("Ar tikrai norite perrašyti įrankio barokdą?", "Klausimas", MessageBoxButtons.YesNoCancel)

            ' Cancel and No both leave without writing anything, so sandelys does not run and the
            ' register is not cleared.
            If atsakymas = DialogResult.Cancel Then Exit Sub

            If atsakymas = DialogResult.No Then Exit Sub

            If atsakymas = DialogResult.Yes Then
                sql = "UPDATE scd_lipd SET barkod=@barkod WHERE prid=@prid"
                Using conn As New MySqlConnection(cn), _
                comm As New MySqlCommand(sql, conn)
                    comm.Parameters.AddWithValue("@barkod", Label5.Text)
                    comm.Parameters.AddWithValue("@prid", prod & "")
                    conn.Open()
                    Using reader As MySqlDataReader = comm.ExecuteReader()
                    End Using
                End Using
            End If

        Else
            sql = "INSERT INTO scd_lipd (prid, barkod) VALUES(@prid, @barkod )"
            Using conn As New MySqlConnection(cn), _
           comm As New MySqlCommand(sql, conn)
                comm.Parameters.AddWithValue("@prid", prod & "")
                comm.Parameters.AddWithValue("@barkod", Label5.Text)
                conn.Open()
                Using reader As MySqlDataReader = comm.ExecuteReader()
                End Using
            End Using
        End If

        ' 3 kortelių registras

        sandelys()

        ' trinti kortelių registrą
        sql = "DELETE FROM tu_registr_reg"
        ' The register is cleared only after both the barcode write and sandelys finish; an
        ' exception in either leaves the scanned code in tu_registr_reg.
        Using conn As New MySqlConnection(cn), _
               comm As New MySqlCommand(sql, conn)
            conn.Open()
            Using reader As MySqlDataReader = comm.ExecuteReader()

            End Using
        End Using

        MessageBox.Show("Įrankiui " & prodname & ", priskirtas kodas: " & Label5.Text)
        Label5.Text = "..."

    End Sub

    ''' <summary>
    ''' Places the selected tool in the selected warehouse. It looks up the tool's tu_registr row
    ''' with add 3, then updates that row's warehouse and date if found, or inserts a new row if
    ''' not.
    ''' </summary>
    Private Sub sandelys()
        Dim datef, paid, prid, sandfpav, prodname As String
        ' Four-digit year, then two-digit month and day, joined by hyphens, sent as text.
        datef = DateTime.Now().ToString("yyyy-MM-dd")

        If cmbSandelys.Items.Count > 0 Then
            Dim item As KeyValuePair(Of String, String)
            item = cmbSandelys.SelectedItem
            paid = item.Key
            sandfpav = item.Value
        End If

        If cmbirank.Items.Count > 0 Then
            Dim item As KeyValuePair(Of String, String)
            item = cmbirank.SelectedItem
            prid = item.Key
            prodname = item.Value
        End If

        Dim tu_id As String = ""
        ' Only rows with add 3 count. When several match, the last one read wins; when none match,
        ' tu_id stays empty.
        sql = "SELECT tu_id FROM tu_registr WHERE tu_registr.`add` = '3' and prid = @prid"
        Using conn As New MySqlConnection(cn), _
        comm As New MySqlCommand(sql, conn)
            comm.Parameters.AddWithValue("@prid", prid & "")
            conn.Open()
            Using reader As MySqlDataReader = comm.ExecuteReader()
                While reader.Read()
                    tu_id = reader("tu_id") & ""
                End While
            End Using
        End Using

        ' An empty tu_id fails IsNumeric, which selects the insert branch.
        If IsNumeric(tu_id) Then
            sql = "UPDATE tu_registr SET paid=@paid, date=@date WHERE tu_id=@tu_id"
            Using conn As New MySqlConnection(cn), _
                comm As New MySqlCommand(sql, conn)
                comm.Parameters.AddWithValue("@paid", paid & "")
                comm.Parameters.AddWithValue("@date", datef)
                comm.Parameters.AddWithValue("@tu_id", tu_id)
                conn.Open()
                Using reader As MySqlDataReader = comm.ExecuteReader()

                End Using
            End Using
        Else
            ' 0 - išsiųsta į tiekėją; 1 - Remontas; 2 Nurašytas; 3 - sandėlyje, 4 - realizuotas
            sql = "INSERT INTO tu_registr (darid, prid, date, `add`, user, paid) VALUES('1', @prid, @date,'3', @user, @paid )"
            ' A new row gets darid 1 and add 3, with the operator from the command line as user.
            Using conn As New MySqlConnection(cn), _
           comm As New MySqlCommand(sql, conn)
                comm.Parameters.AddWithValue("@prid", prid & "")
                comm.Parameters.AddWithValue("@date", datef)
                comm.Parameters.AddWithValue("@user", user_darid & "")
                comm.Parameters.AddWithValue("@paid", paid & "")
                conn.Open()
                Using reader As MySqlDataReader = comm.ExecuteReader()
                End Using
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Shows the prefiksas 2 code in Label5 for Button3. The last matching row wins, and with no
    ''' match Label5 keeps its current text.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Atnaujinti įrankio kodą

        ' rasti kodą ir jį rodyti Label5
        sql = "SELECT kodas FROM tu_registr_reg WHERE prefiksas='2'"
        Using conn As New MySqlConnection(cn), _
        comm As New MySqlCommand(sql, conn)
            conn.Open()
            Using reader As MySqlDataReader = comm.ExecuteReader()
                While reader.Read()
                    Label5.Text = reader("kodas") & ""
                End While
            End Using
        End Using


    End Sub

    ''' <summary>
    ''' Shows the selected worker's stored dask in Label9, which stays "..." when no row matches.
    ''' </summary>
    Private Sub cmbdarb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbdarb.SelectedIndexChanged


        If pasileido = True Then

            Label9.Text = "..."

            Dim darid, darb As String
            If cmbdarb.Items.Count > 0 Then
                Dim item As KeyValuePair(Of String, String)
                item = cmbdarb.SelectedItem
                darid = item.Key
                darb = item.Value
            End If

            sql = "SELECT dask FROM dar WHERE darid=@darid"
            Using conn As New MySqlConnection(cn), _
            comm As New MySqlCommand(sql, conn)
                comm.Parameters.AddWithValue("@darid", darid & "")
                conn.Open()
                Using reader As MySqlDataReader = comm.ExecuteReader()
                    While reader.Read()
                        Label9.Text = reader("dask") & ""
                    End While
                End Using
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Shows the selected tool's stored barcode in Label10. It stays "..." when scd_lipd has no
    ''' row, which Button3 then treats as an insert.
    ''' </summary>
    Private Sub cmbirank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbirank.SelectedIndexChanged
        Dim prod As String
        If pasileido = True Then

            Dim prodname As String
            If cmbirank.Items.Count > 0 Then
                Dim item As KeyValuePair(Of String, String)
                item = cmbirank.SelectedItem
                prod = item.Key
                prodname = item.Value
            End If

            Label10.Text = "..."

            sql = "SELECT barkod FROM scd_lipd WHERE prid=@prid"
            Using conn As New MySqlConnection(cn), _
            comm As New MySqlCommand(sql, conn)
                comm.Parameters.AddWithValue("@prid", prod & "")
                conn.Open()
                Using reader As MySqlDataReader = comm.ExecuteReader()
                    While reader.Read()
                        Label10.Text = reader("barkod") & ""
                    End While
                End Using
            End Using


        End If
    End Sub

    ''' <summary>
    ''' Widens the drop-down to fit the longest item text measured in the box's font, plus the
    ''' scroll bar width when there are more items than MaxDropDownItems; with 10 items and
    ''' MaxDropDownItems 8 that width is added. It never narrows below the current DropDownWidth and
    ''' always returns False.
    ''' </summary>
    Public Shared Function AdjustComboBoxWidth(ByVal sender As Object) As Object

        Dim senderComboBox As ComboBox = DirectCast(sender, ComboBox)

        Dim width As Integer = senderComboBox.DropDownWidth

        Dim g As Graphics = senderComboBox.CreateGraphics()
        Dim font As Font = senderComboBox.Font

        Dim vertScrollBarWidth As Integer = If(senderComboBox.Items.Count > senderComboBox.MaxDropDownItems, SystemInformation.VerticalScrollBarWidth, 0)

        Dim newWidth As Integer
        Dim item As String
        Dim i As Integer
        For i = 0 To senderComboBox.Items.Count - 1
            item = senderComboBox.GetItemText(senderComboBox.Items(i))
            newWidth = CInt(g.MeasureString(item, font).Width) + vertScrollBarWidth
            If width < newWidth Then
                width = newWidth
            End If
        Next
        ' The Graphics from CreateGraphics is released once every item has been measured.
        g.Dispose()

        senderComboBox.DropDownWidth = width

        Return False
    End Function

End Class
