Imports Materialinių_vertybių_likučiai

''' <summary>
''' Exercises frmMain, which fixes, shows, edits, saves, exports, prints and deletes per-warehouse
''' stock snapshots kept in mat_likuciai. The constructor reseeds the tables and sets the shared
''' cnConnection1 connection string. It then loads the warehouse box and the archive list for the
''' date picker's month. A snapshot's amounts come from tu_registr rows and are shown in dg1 beside
''' scanned amounts, coloured by their difference. Tests select entries and then call the click
''' handlers by name.
''' </summary>
Public Class FrmMainTests
    Private ReadOnly form As New frmMain
    Private ReadOnly today As String = Date.Today.ToString("yyyy-MM-dd")

    Public Sub New()
        ' Tool 1 has two registrations up to today. Tool 2 has one in the past and one tomorrow,
        ' tool 3 one whose `add` is 2 rather than 3, and tool 4 one in warehouse 2.
        ' FiksuotiFixesBalanceOfChosenDate shows which of these count.
        Db("DELETE FROM sandeliai; DELETE FROM goods_v; DELETE FROM pr_zodynas; DELETE FROM pg_seima; DELETE FROM pg_zodynas; DELETE FROM scd_lipd; DELETE FROM tu_registr; DELETE FROM mat_likuciai;" &
           "INSERT INTO sandeliai VALUES (1, 'Centrinis', NULL), (2, 'Ðiauliai', NULL);" &
           "INSERT INTO pg_zodynas VALUES (1, 'Árankiai'); INSERT INTO pg_seima VALUES (1, 1);" &
           "INSERT INTO pr_zodynas VALUES (1, 'Græþtuvas'), (2, 'Pjûklas'), (3, 'Kaltas'), (4, 'Plaktukas');" &
           "INSERT INTO goods_v VALUES (1, 'GR-1', 1, 3, 'vnt', 1), (2, 'PJ-2', 2, 3, 'vnt', 1), (3, 'KA-3', 3, 3, 'vnt', 1), (4, 'PL-4', 4, 3, 'vnt', 1);" &
           "INSERT INTO scd_lipd VALUES (1, 'B1');" &
           "INSERT INTO tu_registr (darid, prid, date, `add`, user, paid) VALUES (1, 1, '2020-01-01', 3, 1, 1), (1, 1, CURDATE(), 3, 1, 1), (1, 2, '2020-01-01', 3, 1, 1)," &
           " (1, 2, CURDATE() + INTERVAL 1 DAY, 3, 1, 1), (1, 3, '2020-01-01', 2, 1, 1), (1, 4, '2020-01-01', 3, 1, 2)")
        cnConnection1 = Cn
        ' The date picker gives its text once its window exists, as it does on screen.
        Dim handle = form.dtpData.Handle
        ' Tests call archyvas again whenever they insert snapshots directly, so the list shows the
        ' new rows.
        CallPrivate(form, "sandeliai_load")
        CallPrivate(form, "archyvas")
    End Sub

    ''' <summary>A snapshot of warehouse 1 today: amounts 2, 1, 1, 1 against scanned 1, 3, 1, 0.</summary>
    Private Sub LoadSnapshot()
        Db("INSERT INTO mat_likuciai (paid, prid, fixed_date, amount, scanned_amount) VALUES " &
           "(1, 1, CURDATE(), 2, 1), (1, 2, CURDATE(), 1, 3), (1, 3, CURDATE(), 1, 1), (1, 4, CURDATE(), 1, 0)")
        CallPrivate(form, "archyvas")
        ' The grid is filled by the click handler, so it is called after the entry is selected.
        form.lstArchyvas.SelectedIndex = 0
        Click(form, "lstArchyvas_Click")
    End Sub

    Private Function Column(ByVal name As String) As Object()
        ' Skips the grid's empty new-row placeholder, so a cleared grid gives an empty array.
        Return form.dg1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(name).Value).ToArray()
    End Function

    Private Function Archive() As IEnumerable(Of String)
        Return form.lstArchyvas.Items.Cast(Of Object).Select(Function(i) i.ToString())
    End Function

    <Fact>
    Public Sub StartReadsLaunchersArgument()
        ' Picks the first warehouse of the list that frmMain_Load filled: the box beside its label.
        Assert.True(StartShows("Materialinivertybilikuiai.exe", "search --sync --onlyvisible --name ""^Pasirinkite sand"" mousemove --window %1 150 5 click 1 sleep 0.5 key Down", "^Centrinis$"))
    End Sub

    <Fact>
    Public Sub ArchiveFollowsChosenMonth()
        ' Only the Šiauliai snapshot falls in the picker's current month. The 2020-02-29 entry
        ' appears once the picker moves to February 2020 with no archyvas call, so changing the
        ' date reloads the list.
        Db("INSERT INTO mat_likuciai (paid, prid, fixed_date, amount) VALUES (2, 4, CURDATE(), 1), (1, 1, '2020-02-29', 1)")
        CallPrivate(form, "archyvas")
        Assert.Equal({"Šiauliai (" & today & ")"}, Archive())
        form.dtpData.Value = New Date(2020, 2, 1)
        Assert.Equal({"Centrinis (2020-02-29)"}, Archive())
    End Sub

    <Fact>
    Public Sub FiksuotiFixesBalanceOfChosenDate()
        Assert.Equal({"Pasirinkite sandėlį!"}, Answering(Sub() Click(form, "cmdFiksuoti_Click")))
        Assert.Equal(0L, Db("SELECT COUNT(*) FROM mat_likuciai"))
        form.cmbSandelys.SelectedIndex = 0
        Click(form, "cmdFiksuoti_Click")
        ' Warehouse 1 today gives these counts. Tool 1 counts both its rows (2) and tool 2 only
        ' its past row (1). Tool 3, with `add` 2, is left out, and tool 4 belongs to warehouse 2.
        ' Scanned amounts start at 0.
        Assert.Equal("1:2:0 2:1:0", Db("SELECT GROUP_CONCAT(CONCAT_WS(':', prid, amount, scanned_amount) ORDER BY prid SEPARATOR ' ') FROM mat_likuciai WHERE paid = 1 AND fixed_date = CURDATE()"))
        Assert.Equal("Centrinis (" & today & ")", form.lstArchyvas.Items(0).ToString())
        ' Fixing again replaces the snapshot of that day.
        Click(form, "cmdFiksuoti_Click")
        Assert.Equal(2L, Db("SELECT COUNT(*) FROM mat_likuciai"))
    End Sub

    <Fact>
    Public Sub SnapshotShowsDifferencesInColour()
        LoadSnapshot()
        Assert.Equal({"Gręžtuvas", "Pjūklas", "Kaltas", "Plaktukas"}, Column("pr_pavad"))
        Assert.Equal({"Įrankiai", "B1", "Centrinis ", "GR-1", "vnt"}, {"grupe", "pajamavimo", "sandelis", "katalogo_kodas", "mat_vnt"}.Select(Function(c) form.dg1.Rows(0).Cells(c).Value))
        ' rezultatas is scanned minus amount: 1-2=-1, 3-1=2, 1-1=0, 0-1=-1.
        Assert.Equal({-1, 2, 0, -1}, Column("rezultatas"))
        ' Below zero gives MistyRose, above zero PapayaWhip and zero LightGreen.
        Assert.Equal({Color.MistyRose, Color.PapayaWhip, Color.LightGreen, Color.MistyRose}, form.dg1.Rows.Cast(Of DataGridViewRow).Take(4).Select(Function(r) r.DefaultCellStyle.BackColor))

        ' With CheckBox1 ticked and no archive entry selected, Rodyti lists tools 1 to 3 of the
        ' chosen warehouse, one more than Fiksuoti stores. Here the warehouse name has no trailing
        ' space, unlike the snapshot view above.
        form.CheckBox1.Checked = True
        form.cmbSandelys.SelectedIndex = 0
        form.lstArchyvas.SelectedIndex = -1
        Click(form, "Button1_Click")
        Assert.Equal({"Gręžtuvas", "Pjūklas", "Kaltas"}, Column("pr_pavad"))
        Assert.Equal({"Centrinis", "Centrinis", "Centrinis"}, Column("sandelis"))
        ' Rodyti names the chosen warehouse, not that of another warehouse's selected snapshot.
        Db("INSERT INTO mat_likuciai (paid, prid, fixed_date, amount) VALUES (2, 4, CURDATE(), 1)")
        CallPrivate(form, "archyvas")
        form.lstArchyvas.SelectedIndex = 1
        Click(form, "Button1_Click")
        Assert.Equal({"Centrinis", "Centrinis", "Centrinis"}, Column("sandelis"))
    End Sub

    <Fact>
    Public Sub RodytiNeedsWarehouse()
        Assert.Equal({"Pasirinkite sandėlį!"}, Answering(Sub() Click(form, "Button1_Click")))
        ' So does a name typed in, not chosen from the list.
        form.cmbSandelys.Text = "Centr"
        Assert.Equal({"Pasirinkite sandėlį!"}, Answering(Sub() Click(form, "Button1_Click")))
        Assert.Empty(Column("pr_pavad"))
        ' A click on the archive list with no entry in it shows nothing.
        Click(form, "lstArchyvas_Click")
        Assert.Empty(Column("pr_pavad"))
    End Sub

    <Fact>
    Public Sub EditingScannedAmountRecolours()
        LoadSnapshot()
        form.dg1.Rows(0).Cells("nuskan_kiek1").Value = "2"
        ' Column 7 is the edited scanned cell. The handler reads the text '2' and recomputes
        ' 2-2=0, which turns the row green.
        CallPrivate(form, "dg1_CellEndEdit", form.dg1, New DataGridViewCellEventArgs(7, 0))
        Assert.Equal(0, form.dg1.Rows(0).Cells("rezultatas").Value)
        Assert.Equal(Color.LightGreen, form.dg1.Rows(0).DefaultCellStyle.BackColor)
    End Sub

    <Fact>
    Public Sub IssaugotiStoresEditedAmounts()
        LoadSnapshot()
        form.dg1.Rows(3).Cells("nuskan_kiek1").Value = "5"
        ' The stored scanned amounts now match the grid: tool 4's 0 becomes 5, and the others stay
        ' 1, 3, 1.
        Click(form, "btnIssaugoti_Click")
        Assert.Equal("1 3 1 5", Db("SELECT GROUP_CONCAT(scanned_amount ORDER BY prid SEPARATOR ' ') FROM mat_likuciai"))
    End Sub

    <Fact>
    Public Sub TrintiDeletesOnlyAfterYes()
        LoadSnapshot()
        ' Five rows: four for the Centrinis snapshot and one for Šiauliai.
        Db("INSERT INTO mat_likuciai (paid, prid, fixed_date, amount) VALUES (2, 4, CURDATE(), 1)")
        For Each answer In {DialogResult.No, DialogResult.Cancel}
            Assert.Equal({"Ar tikrai norite ištrinti pasirinktą archyvą?"}, Answering(Sub() Click(form, "cmdTrinti_Click"), answer))
            Assert.Equal(5L, Db("SELECT COUNT(*) FROM mat_likuciai"))
        Next
        ' With no entry selected, "Yes" deletes nothing.
        form.lstArchyvas.SelectedIndex = -1
        Answering(Sub() Click(form, "cmdTrinti_Click"), DialogResult.Yes)
        Assert.Equal(5L, Db("SELECT COUNT(*) FROM mat_likuciai"))
        form.lstArchyvas.SelectedIndex = 0
        ' Deleting entry 0 removes its four rows, rebuilds the archive without it and clears the
        ' grid.
        Answering(Sub() Click(form, "cmdTrinti_Click"), DialogResult.Yes)
        Assert.Equal(1L, Db("SELECT COUNT(*) FROM mat_likuciai"))
        Assert.Equal({"Šiauliai (" & today & ")"}, Archive())
        Assert.Empty(Column("pr_pavad"))
    End Sub

    <Fact>
    Public Sub ExportWritesGridAsSpreadsheetML()
        LoadSnapshot()
        Dim file = IO.Path.GetTempFileName()
        ' FlNm holds the target path that ExportToExcel writes to.
        SetPrivate(form, "FlNm", file)
        CallPrivate(form, "ExportToExcel", form.dg1)
        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim rows = XDocument.Load(file).Descendants(ss + "Row").Select(Function(r) r.Descendants(ss + "Data").Select(Function(d) d.Value).ToArray()).ToArray()
        IO.File.Delete(file)
        ' There is one header row plus one row per grid row. Row 3 is Kaltas, which has no
        ' barcode, hence the empty third cell.
        Assert.Equal(5, rows.Length)
        Assert.Equal({"Grupė", "Katalogo kodas", "Barkodas"}, rows(0).Take(3))
        Assert.Equal({"Įrankiai", "KA-3", "", "Centrinis ", "vnt", "Kaltas", "1", "1", "1", "0", "3"}, rows(3).Take(11))
    End Sub

    <Fact>
    Public Sub SpausdintiPrintsGridAsDrawn()
        LoadSnapshot()
        Dim preview As New Printing.PreviewPrintController
        ' The preview controller renders the page to an in-memory image instead of a printer.
        form.PrintDocument1.PrintController = preview
        Click(form, "cmdSpausdinti_Click")
        Dim page = DirectCast(preview.GetPreviewPageInfo().Single().Image, Bitmap)
        ' The MistyRose of the first row reaches the page.
        Assert.Contains(Enumerable.Range(0, 300).SelectMany(Function(x) Enumerable.Range(0, 100).Select(Function(y) page.GetPixel(x, y).ToArgb())), Function(c) c = Color.MistyRose.ToArgb())
    End Sub

    <Fact>
    Public Sub UzdarytiClosesWindow()
        Click(form, "cmdClose_Click")
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ProcessWindowShowsOnItsOwnThreadUntilClosed()
        ' Show returns at once; the window is created on its own thread.
        processThread.Show("Palaukite")
        Assert.True(WindowShows("^Palaukite$"))
        Dim window = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Controls(0).Text = "Palaukite")
        ' InvokeRequired is true because the window's handle belongs to that other thread.
        Assert.True(window.InvokeRequired)
        processThread.Close()
        ' Close takes effect on the window's thread, so the test waits up to 10 seconds for the
        ' disposal.
        Assert.True(Threading.SpinWait.SpinUntil(Function() window.IsDisposed, 10000))
        ' A window closed before its thread shows it never appears.
        processThread.Show("Neparodytas")
        processThread.Close()
        ' The pause gives the window thread time to show the window, had Close not stopped it.
        Threading.Thread.Sleep(1000)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.Controls(0).Text = "Neparodytas")
    End Sub
End Class
