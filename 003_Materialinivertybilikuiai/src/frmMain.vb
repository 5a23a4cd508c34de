' Records, reviews, edits, prints and exports stock snapshots of a warehouse held in mat_likuciai.
' On load the form builds a MySQL connection string from the command line, fills the warehouse
' combo and lists the snapshots for the picked month in lstArchyvas. The shared fields paid and
' data hold the warehouse id and snapshot date. Each button or list click sets them before
' info_load reads that snapshot into dg1, and result() then colours each row by the gap between
' scanned and recorded amounts. Edited scanned amounts can be written back, and a snapshot can be
' deleted, printed or exported as Excel XML.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing

Public Class frmMain
    ''' <summary>
    ''' Shared command text, overwritten by each method that runs a query.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' Warehouse id of the snapshot in use, set by cmdFiksuoti, Button1, lstArchyvas_Click and
    ''' cmdTrinti and read by info_load.
    ''' </summary>
    Dim paid As Integer
    ''' <summary>
    ''' Snapshot date, taken from the date picker text or parsed out of an archive entry, then
    ''' passed to the queries as text.
    ''' </summary>
    Dim data As Date
    Dim selected_date As Date
    ''' <summary>
    ''' Target path chosen in btnExport_Click and read by ExportToExcel.
    ''' </summary>
    Dim FlNm As String

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'For the connection with db
        Dim cmdLine() As String
        ' Splitting on the apostrophe puts the first quoted segment of the command line at index
        ' 1, so a command line without an apostrophe throws here.
        cmdLine = Environment.CommandLine.Split("'")
        cnConnection1 = cmdLine(1).Replace("""", "")
        ' These three Replace calls remove the ODBC and ADO provider fragments, so that only the
        ' parts that MySqlConnection is given remain.
        cnConnection1 = cnConnection1.Replace("Provider=MSDataShape.1;Extended Properties=DRIVER={MySQL ODBC 3.51 Driver};", "")
        cnConnection1 = cnConnection1.Replace("OPTION=149515;Persist Security Info=True;", "")
        cnConnection1 = cnConnection1.Replace("Data Provider=MSDASQL", "")

        ' The combo is filled before archyvas, which lists snapshots for the month shown in
        ' dtpData.
        sandeliai_load()
        archyvas()
      
    End Sub

    ''' <summary>
    ''' Lists one entry per distinct warehouse and date whose fixed_date lies in the month of
    ''' dtpData. Each entry is "name (date)", with paid as ItemData. For any day in February of a
    ''' leap year, the range runs from the 1st to the 29th.
    ''' </summary>
    Private Sub archyvas()
        Dim fromDate As Date
        Dim toDate As Date

        fromDate = FirstDayOfMonth(dtpData.Value)
        toDate = LastDayOfMonth(dtpData.Value)

        lstArchyvas.Items.Clear()
        sql = "SELECT DISTINCT mat_likuciai.paid, pavad, fixed_date " & _
        "FROM mat_likuciai INNER JOIN sandeliai ON sandeliai.paid=mat_likuciai.paid " & _
        " WHERE fixed_date BETWEEN @fromDate AND @toDate"

        Using cn As New MySqlConnection(cnConnection1)
            Using cmd As New MySqlCommand(sql, cn)
                ' CStr formats the dates with the current culture, and MySQL compares that text
                ' with fixed_date.
                cmd.Parameters.AddWithValue("@fromDate", CStr(fromDate))
                cmd.Parameters.AddWithValue("@toDate", CStr(toDate))

                cn.Open()
                Using dr As MySqlDataReader = cmd.ExecuteReader

                    Do While dr.Read
                        ' lstArchyvas_Click and cmdTrinti read the date between the first "(" and
                        ' the next ")", and info_load keeps the text before the first "(".
                        lstArchyvas.Items.Add(New MyList(charc(dr("pavad")) & " (" & dr("fixed_date") & ")", dr("paid")))
                    Loop
                End Using
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Adds warehouses whose del_date is null to the combo without clearing it first, so it relies
    ''' on running once, from Load.
    ''' </summary>
    Private Sub sandeliai_load()
        sql = "SELECT paid, pavad  FROM sandeliai WHERE sandeliai.del_date is null"

        Using cn As New MySqlConnection(cnConnection1)
            Using cmd As New MySqlCommand(sql, cn)
                cn.Open()
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    Do While dr.Read
                        cmbSandelys.Items.Add(New MyList(charc(dr("pavad")), dr("paid")))
                    Loop
                End Using
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Runs dev_prc_rests for the chosen warehouse and picker date to record a snapshot, then
    ''' refreshes the archive list so the new entry appears.
    ''' </summary>
    Private Sub cmdFiksuoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiksuoti.Click
        ' The picker text is converted back to a Date under the current culture.
        data = dtpData.Text
        If cmbSandelys.SelectedIndex = -1 Then
            MessageBox.Show("Pasirinkite sandėlį!")
            Exit Sub
        End If
        Dim selected_sand As MyList = cmbSandelys.Items(cmbSandelys.SelectedIndex)
        paid = selected_sand.ItemData

        sql = "call `dev_prc_rests`(@paid, @data, '0');"
        processThread.Show("Fiksuojami likučiai, palaukite...")

        Using cn As New MySqlConnection(cnConnection1)
            Using cmd As New MySqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@paid", CStr(paid))
                cmd.Parameters.AddWithValue("@data", CStr(data))
                cn.Open()
                Using dr As MySqlDataReader = cmd.ExecuteScalar
                End Using
            End Using
        End Using
        archyvas()
        processThread.Close()
    End Sub

    ''' <summary>
    ''' Fills dg1 with one row per prid of the snapshot given by paid and data, hiding the grid
    ''' while rows are added. Colouring is applied before the grid is shown again.
    ''' </summary>
    Private Sub info_load()
        Dim sand As String
        Dim and_s As String

        dg1.Visible = False
        dg1.Rows.Clear()
        ' The warehouse name shown in the grid is read from the selected archive item when it is
        ' the loaded warehouse's, else from the chosen warehouse.
        If lstArchyvas.SelectedItem IsNot Nothing AndAlso lstArchyvas.SelectedItem.ItemData = paid Then
            sand = lstArchyvas.SelectedItem.ToString
        Else
            sand = cmbSandelys.Text
        End If
        ' Drops the " (date)" suffix that archive entries carry, so only the warehouse name goes
        ' into the sandelis column.
        sand = sand.Split("(")(0)

        ' With CheckBox1 ticked, only rows with a positive scanned amount are loaded.
        If CheckBox1.Checked = True Then
            and_s = "and scanned_amount > 0"
        Else
            and_s = ""
        End If

        ' The left join on scd_lipd keeps products that have no barcode row. Their barkod comes
        ' back null.
        sql = "select pr_pavad, g_kodas, gvnt, amount, pavad, barkod, scanned_amount, post_num, mat_likuciai.prid as prid, mat_likuciai.id as pa_id  " & _
        "from mat_likuciai inner join goods_v as g on g.prid=mat_likuciai.prid inner join pr_zodynas as p on p.pr_id=g.pr_id " & _
        " inner join pg_seima as pg on pg.pgs_id=g.pgs_id " & _
        " inner join pg_zodynas as pz on pz.pg_id=pg.pg_id_v left join scd_lipd on scd_lipd.prid=mat_likuciai.prid " & _
        " where mat_likuciai.paid = @paid and mat_likuciai.fixed_date = @data " & and_s & _
        " group by mat_likuciai.prid"
        processThread.Show("Kraunami duomenys, palaukite...")

        Using cn As New MySqlConnection(cnConnection1)
            Using cmd As New MySqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@paid", CStr(paid))
                cmd.Parameters.AddWithValue("@data", CStr(data))

                cn.Open()
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    Do While dr.Read
                        ' With AllowUserToAddRows on, the grid keeps a blank new-row entry last,
                        ' and Rows.Add inserts before it. The added row is therefore at Count - 2.
                        dg1.Rows.Add()
                        dg1.Rows(dg1.Rows.Count - 2).Cells("pr_pavad").Value = charc(dr("pr_pavad"))
                        dg1.Rows(dg1.Rows.Count - 2).Cells("kiekis").Value = dr("amount")
                        dg1.Rows(dg1.Rows.Count - 2).Cells("pajamavimo").Value = dr("barkod")
                        dg1.Rows(dg1.Rows.Count - 2).Cells("mat_vnt").Value = dr("gvnt")
                        dg1.Rows(dg1.Rows.Count - 2).Cells("sandelis").Value = sand
                        dg1.Rows(dg1.Rows.Count - 2).Cells("katalogo_kodas").Value = dr("g_kodas")
                        dg1.Rows(dg1.Rows.Count - 2).Cells("grupe").Value = charc(dr("pavad"))
                        dg1.Rows(dg1.Rows.Count - 2).Cells("nuskan_kiek1").Value = dr("scanned_amount")
                        ' Both scanned columns start equal. result() compares, and btnIssaugoti
                        ' saves, the edited nuskan_kiek1.
                        dg1.Rows(dg1.Rows.Count - 2).Cells("nuskanuota_viso").Value = dr("scanned_amount")
                        dg1.Rows(dg1.Rows.Count - 2).Cells("prid").Value = charc(dr("prid"))
                        ' The mat_likuciai id stored here is the key that btnIssaugoti uses in its
                        ' UPDATE.
                        dg1.Rows(dg1.Rows.Count - 2).Cells("id").Value = charc(dr("pa_id"))

                    Loop
                End Using
            End Using
        End Using

        result()
        processThread.Close()
        dg1.Visible = True
    End Sub

    ''' <summary>
    ''' For each data row (RowCount - 2 stops before the blank new row), sets rezultatas to scanned
    ''' minus recorded and colours the row. For example, recorded 10 and scanned 7 gives -3
    ''' (MistyRose), 10 gives 0 (LightGreen), and 12 gives 2 (PapayaWhip).
    ''' </summary>
    Private Sub result()
        Dim j As Long
        Dim rez As Integer
        For j = 0 To dg1.RowCount - 2
            rez = dg1.Rows(j).Cells("nuskan_kiek1").Value - dg1.Rows(j).Cells("kiekis").Value
            dg1.Rows(j).Cells("rezultatas").Value = rez
            If rez < 0 Then
                dg1.Rows(j).DefaultCellStyle.BackColor = Color.MistyRose
            ElseIf rez = 0 Then
                dg1.Rows(j).DefaultCellStyle.BackColor = Color.LightGreen
            ElseIf rez > 0 Then
                dg1.Rows(j).DefaultCellStyle.BackColor = Color.PapayaWhip
            End If

        Next
    End Sub

    ''' <summary>
    ''' Loads the chosen warehouse at the picker date. The grid stays empty unless a snapshot was
    ''' recorded for exactly that date.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If cmbSandelys.SelectedIndex = -1 Then
            MessageBox.Show("Pasirinkite sandėlį!")
            Exit Sub
        End If

        Dim selected_sand As MyList = cmbSandelys.Items(cmbSandelys.SelectedIndex)
        paid = selected_sand.ItemData
        data = dtpData.Text

        info_load()
    End Sub

    Private Sub cmdSpausdinti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpausdinti.Click
        ' Any printing error is caught and shown as a message instead of being thrown.
        On Error Resume Next
        PrintDocument1.Print()
        If Err.Number <> 0 Then MessageBox.Show(Err.Description)
    End Sub

    ''' <summary>
    ''' A new date clears the grid and lists the snapshots of the new month.
    ''' </summary>
    Private Sub dtpData_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpData.ValueChanged
        dg1.Rows.Clear()
        archyvas()
    End Sub

    Function FirstDayOfMonth(ByVal sourceDate As DateTime) As DateTime
        Dim firstDay As New DateTime(sourceDate.Year, sourceDate.Month, 1)
        Return firstDay
    End Function
    ''' <summary>
    ''' Goes to the first of the next month and steps back one day, which handles 28, 29, 30 and 31
    ''' day months alike.
    ''' </summary>
    Function LastDayOfMonth(ByVal sourceDate As DateTime) As DateTime
        Dim firstDay As New DateTime(sourceDate.Year, sourceDate.Month, 1)
        Return firstDay.AddMonths(1).AddDays(-1)

    End Function

    ''' <summary>
    ''' Opens the clicked archive entry by taking paid from its ItemData and the date from its text.
    ''' </summary>
    Private Sub lstArchyvas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstArchyvas.Click
        If lstArchyvas.SelectedItem Is Nothing Then Exit Sub
        Dim sel As String = lstArchyvas.SelectedItem.ToString

        ' The substring runs from after the first "(" up to the next ")". For "Ab (12)", "(" is at
        ' index 3 and ")" is at index 6, so Substring(4, 2) gives "12".
        Dim dta As String = sel.Substring(sel.IndexOf("(") + 1, sel.IndexOf(")", sel.IndexOf("(")) - sel.IndexOf("(") - 1)

        Dim selected_sand As MyList = lstArchyvas.Items(lstArchyvas.SelectedIndex)
        paid = selected_sand.ItemData

        data = dta
        info_load()
    End Sub

    ''' <summary>
    ''' Cancel and No both end without changes. Yes deletes the selected snapshot, if one is
    ''' selected, and then refreshes the list in either case.
    ''' </summary>
    Private Sub cmdTrinti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrinti.Click

        Dim result As Integer
        result = MessageBox.Show("Ar tikrai norite ištrinti pasirinktą archyvą?", _
        "Informacija", MessageBoxButtons.YesNoCancel)

        If result = DialogResult.Cancel Then

        ElseIf result = DialogResult.No Then
            Exit Sub
        Else
            If result = DialogResult.Yes AndAlso lstArchyvas.SelectedIndex <> -1 Then
                Dim selected_sand As MyList = lstArchyvas.Items(lstArchyvas.SelectedIndex)
                paid = selected_sand.ItemData
                Dim selected_date As String
                selected_date = lstArchyvas.SelectedItem.ToString
                ' The date is parsed from the entry text the same way as in lstArchyvas_Click.
                ' Here it is passed on as text, without going through a Date.
                Dim dat = selected_date.Substring(selected_date.IndexOf("(") + 1, selected_date.IndexOf(")", selected_date.IndexOf("(")) - selected_date.IndexOf("(") - 1)

                sql = "DELETE FROM mat_likuciai WHERE paid=@paid AND fixed_date=@dat"

                Using cn As New MySqlConnection(cnConnection1)
                    Using cmd As New MySqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@paid", CStr(paid))
                        cmd.Parameters.AddWithValue("@dat", dat)
                        cn.Open()

                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                ' The grid is cleared after the delete, since it may have shown the removed
                ' snapshot.
                dg1.Rows.Clear()
            End If

            archyvas()
        End If

    End Sub

    ''' <summary>
    ''' Draws the grid as it looks on screen, at its control size, onto the page origin. Rows
    ''' scrolled out of view are not in the bitmap.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Using bitmapToPrint As New Bitmap(dg1.Width, dg1.Height)
            dg1.DrawToBitmap(bitmapToPrint, New Rectangle(0, 0, dg1.Width, dg1.Height))
            e.Graphics.DrawImage(bitmapToPrint, 0, 0)
        End Using
    End Sub

    Private Sub lstArchyvas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstArchyvas.SelectedIndexChanged

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ' The chosen path is stored in FlNm before ExportToExcel runs, because that method reads
        ' the field rather than a parameter.
        SaveFileDialog1.Filter = "Excel failai (*.xls*)|*.xls"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            FlNm = SaveFileDialog1.FileName
            ExportToExcel(dg1)
            MessageBox.Show("Eksportas baigtas!")
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid as an Excel 2003 XML spreadsheet, overwriting any existing file. The header
    ''' row takes HeaderText from each column, and the data rows skip the blank new row. Every value
    ''' is written as a String cell.
    ''' </summary>
    Private Sub ExportToExcel(ByVal DGV As DataGridView)
        Using SW As StreamWriter = New StreamWriter(FlNm, False)
        Dim k As Integer
        With SW
            .WriteLine("<?xml version=""1.0""?>")
            .WriteLine("<?mso-application progid=""Excel.Sheet""?>")
            .WriteLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")
            .WriteLine("    <Styles>")
            .WriteLine("        <Style ss:ID=""hdr"">")
            .WriteLine("            <Alignment ss:Horizontal=""Center""/>")
            .WriteLine("            <Borders>")
            .WriteLine("                <Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>")
            .WriteLine("                <Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>")
            .WriteLine("                <Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>")
            .WriteLine("            </Borders>")
            .WriteLine("            <Font ss:FontName=""Calibri"" ss:Size=""11"" ss:Bold=""1""/>")
            .WriteLine("        </Style>")
            .WriteLine("        <Style ss:ID=""ksg"">")
            .WriteLine("            <Alignment ss:Vertical=""Bottom""/>")
            .WriteLine("            <Borders/>")
            .WriteLine("            <Font ss:FontName=""Calibri""/>")
            .WriteLine("        </Style>")
            .WriteLine("        <Style ss:ID=""isi"">")
            .WriteLine("            <Borders>")
            .WriteLine("                <Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>")
            .WriteLine("                <Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>")
            .WriteLine("                <Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>")
            .WriteLine("                <Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>")
            .WriteLine("            </Borders>")
            .WriteLine("            <Font ss:FontName=""Calibri"" ss:Size=""10""/>")
            .WriteLine("        </Style>")
            .WriteLine("    </Styles>")
            .WriteLine("    <Worksheet ss:Name=""Export"">")
            .WriteLine("        <Table>")
            ' Ten fixed column widths are declared, applied in order to the grid's columns.
            .WriteLine("            <Column ss:Width=""27.75""/>")
            .WriteLine("            <Column ss:Width=""93""/>")
            .WriteLine("            <Column ss:Width=""84""/>")
            .WriteLine("            <Column ss:Width=""100""/>")
            .WriteLine("            <Column ss:Width=""84""/>")
            .WriteLine("            <Column ss:Width=""100""/>")
            .WriteLine("            <Column ss:Width=""100""/>")
            .WriteLine("            <Column ss:Width=""100""/>")
            .WriteLine("            <Column ss:Width=""100""/>")
            .WriteLine("            <Column ss:Width=""100""/>")

            'Loop for the Column Header Row.
            .WriteLine("            <Row ss:StyleID=""ksg"">")

            For k = 0 To DGV.Columns.Count - 1
                ' DoEvents keeps the form responsive while a long grid is written.
                System.Windows.Forms.Application.DoEvents()
                .WriteLine("            <Cell ss:StyleID=""hdr"">")
                .WriteLine("                <Data ss:Type=""String"">{0}</Data>", DGV.Columns(k).HeaderText)
                .WriteLine("            </Cell>")
            Next
            .WriteLine("            </Row>")

            'Loop for each Data Row.
            For i As Integer = 0 To DGV.RowCount - 2
                System.Windows.Forms.Application.DoEvents()
                .WriteLine("        <Row ss:StyleID=""ksg"" ss:AutoFitHeight =""0"">")
                'Loop for each Data Cell
                For j As Integer = 0 To DGV.Columns.Count - 1
                    System.Windows.Forms.Application.DoEvents()
                    .WriteLine("        <Cell ss:StyleID=""isi"">")
                    ' Cell values are XML-escaped, so characters such as "&" or "<" in product
                    ' names don't break the file.
                    .WriteLine("            <Data ss:Type=""String"">{0}</Data>", System.Security.SecurityElement.Escape(DGV(j, i).Value.ToString()))
                    .WriteLine("        </Cell>")
                Next
                .WriteLine("        </Row>")
            Next
            .WriteLine("        </Table>")
            .WriteLine("    </Worksheet>")
            .WriteLine("</Workbook>")
        End With
        End Using
    End Sub

    Private Sub dg1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellContentClick

    End Sub

    ''' <summary>
    ''' Recomputes differences and colours after every edited cell, so rezultatas follows changes to
    ''' nuskan_kiek1.
    ''' </summary>
    Private Sub dg1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellEndEdit
        result()
    End Sub

    ''' <summary>
    ''' Builds a single UPDATE whose CASE maps each grid id to its nuskan_kiek1 value, converted to
    ''' Integer. All other rows keep scanned_amount through the ELSE branch. For ids 5 and 8 holding
    ''' 3 and 0, the text becomes "CASE WHEN id = 5 THEN 3 WHEN id = 8 THEN 0 ELSE scanned_amount
    ''' END".
    ''' </summary>
    Private Sub btnIssaugoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIssaugoti.Click
        Dim sql1 As String = "UPDATE mat_likuciai SET scanned_amount = CASE "
        Dim sql2 As String = ""
        Dim sql3 As String
        Dim id As Integer
        Dim kiekis As Integer

        For i As Integer = 0 To dg1.Rows.Count - 1
            id = dg1.Rows(i).Cells("id").Value
            kiekis = dg1.Rows(i).Cells("nuskan_kiek1").Value
            sql2 = sql2 & " WHEN id = " & id & " THEN " & kiekis
        Next
        sql3 = " ELSE scanned_amount END"
        sql = sql1 & sql2 & sql3

        Using cn As New MySqlConnection(cnConnection1)
            Using cmd As New MySqlCommand(sql, cn)
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Using

    End Sub
End Class
