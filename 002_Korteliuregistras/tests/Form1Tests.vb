Imports Korteliu_registras

''' <summary>
''' Exercises Form1 against the MySQL test database. The constructor reseeds every table the form
''' touches and gives the form its connection string, the current user id and the started flag. It
''' then runs the three loaders, so each test starts from the same filled boxes. Tests call private
''' handlers by name, answer message boxes through Answering, and check labels, the messages shown
''' and the rows left behind.
''' </summary>
Public Class Form1Tests
    Private ReadOnly form As New Form1

    Public Sub New()
        ' Warehouse 3 has a date in its third column, and tool 3 differs from the others only in
        ' its fourth goods_v value; ListsFillFromDatabase expects both of them left out. Tool 2
        ' starts with barcode OLD. The two tu_registr_reg rows are the pending codes that
        ' Button1_Click (K1, employees) and Button4_Click (T1, tools) pick up.
        Db("DELETE FROM sandeliai; DELETE FROM dar; DELETE FROM tu_registr_reg; DELETE FROM goods_v; DELETE FROM pr_zodynas; DELETE FROM scd_lipd; DELETE FROM tu_registr;" &
           "INSERT INTO sandeliai VALUES (1, 'Centrinis', NULL), (2, 'Ðiauliai', NULL), (3, 'Uždarytas', '2020-01-01');" &
           "INSERT INTO dar VALUES (1, 'Antanas', 'A', 'D1', NULL), (2, 'Bronius', 'B', 'D2', NULL);" &
           "INSERT INTO pr_zodynas VALUES (1, 'Græþtuvas'), (2, 'Pjûklas'), (3, 'Varþtai');" &
           "INSERT INTO goods_v VALUES (1, 'GR-1', 1, 3, 'vnt', 1), (2, 'PJ-2', 2, 3, 'vnt', 1), (3, 'VA-3', 3, 1, 'vnt', 1);" &
           "INSERT INTO scd_lipd VALUES (2, 'OLD');" &
           "INSERT INTO tu_registr_reg VALUES ('K1', '1'), ('T1', '2')")
        form.cn = Cn
        ' The tu_registr row written in ToolPriskirtiGivesNewCodeAndRegistersInWarehouse records
        ' this 7 as its user.
        SetPrivate(form, "user_darid", "7")
        ' As Form1_Load does once it has read the connection from the command line.
        SetPrivate(form, "pasileido", True)
        ' Without these loaders the boxes stay empty, and the tests' SelectedIndex assignments
        ' would throw ArgumentOutOfRangeException.
        CallPrivate(form, "load_darb")
        CallPrivate(form, "load_search")
        CallPrivate(form, "load_sandelys")
    End Sub

    <Fact>
    Public Sub StartReadsLaunchersArgument()
        ' The first employee's barcode shows once Form1_Load has connected and filled the lists.
        Assert.True(StartShows("Korteliuregistras.exe", "", "^D1$"))
    End Sub

    <Fact>
    Public Sub ListsFillFromDatabase()
        Assert.Equal(2, form.cmbdarb.Items.Count)
        Assert.Equal({"Gręžtuvas", "Pjūklas"}, form.cmbirank.Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(i) i.Value))
        Assert.Equal({"Centrinis", "Šiauliai"}, form.cmbSandelys.Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(i) i.Value))
    End Sub

    <Fact>
    Public Sub ChoosingEmployeeShowsBarcode()
        ' The first employee is already selected after loading, so the label shows that barcode
        ' with no click.
        Assert.Equal("D1", form.Label9.Text)
        form.cmbdarb.SelectedIndex = 1
        Assert.Equal("D2", form.Label9.Text)
    End Sub

    <Fact>
    Public Sub EmployeePriskirtiStoresReadCode()
        ' Button1_Click only reads the pending code into Label2. Button2_Click then stores it for
        ' whichever employee is selected at that moment, here Bronius (id 2).
        Click(form, "Button1_Click")
        Assert.Equal("K1", form.Label2.Text)
        form.cmbdarb.SelectedIndex = 1
        Dim shown = Answering(Sub() Click(form, "Button2_Click"))
        Assert.Equal({"Darbuotojui: Bronius B, priskirtas kodas: K1"}, shown)
        Assert.Equal("K1", Db("SELECT dask FROM dar WHERE darid = 2"))
        ' Assigning clears the whole pending table, T1 included, and not just the code it used.
        Assert.Equal(0L, Db("SELECT COUNT(*) FROM tu_registr_reg"))
        Assert.Equal("...", form.Label2.Text)
    End Sub

    <Fact>
    Public Sub PriskirtiWithoutCodeWritesNothing()
        ' If no code was fetched first, both assignment buttons stop at the same message and leave
        ' the barcode, the pending codes and tu_registr as seeded.
        Assert.Equal({"Nepasirinktas kodas!"}, Answering(Sub() Click(form, "Button2_Click")))
        Assert.Equal({"Nepasirinktas kodas!"}, Answering(Sub() Click(form, "Button3_Click")))
        Assert.Equal("D1", Db("SELECT dask FROM dar WHERE darid = 1"))
        Assert.Equal(2L, Db("SELECT COUNT(*) FROM tu_registr_reg"))
        Assert.Equal(0L, Db("SELECT COUNT(*) FROM tu_registr"))
    End Sub

    <Fact>
    Public Sub IeskotiFiltersToolsAndKeepsListWithoutMatch()
        Dim tools = form.cmbirank
        form.TextBox1.Text = "pjū"
        Click(form, "Button5_Click")
        Assert.Equal("2", tools.SelectedValue)
        Assert.Equal(1, tools.Items.Count)
        form.TextBox1.Text = "GR-"
        ' 'GR-' matches catalog code GR-1 even though the list now holds only Pjūklas, so each
        ' search queries all tools again.
        Click(form, "Button5_Click")
        Assert.Equal("1", tools.SelectedValue)
        form.TextBox1.Text = "nėra"
        ' A search with no match keeps the previous list and selection: one item, tool 1.
        Click(form, "Button5_Click")
        Assert.Equal("1", tools.SelectedValue)
        Assert.Equal(1, tools.Items.Count)
    End Sub

    <Fact>
    Public Sub ChoosingToolShowsBarcode()
        Assert.Equal("...", form.Label10.Text)
        form.cmbirank.SelectedIndex = 1
        Assert.Equal("OLD", form.Label10.Text)
    End Sub

    <Fact>
    Public Sub ToolPriskirtiGivesNewCodeAndRegistersInWarehouse()
        Click(form, "Button4_Click")
        Assert.Equal("T1", form.Label5.Text)
        ' Index 1 is Šiauliai, warehouse id 2. It becomes paid in the written row, next to `add`
        ' 3, user 7 and today's date.
        form.cmbSandelys.SelectedIndex = 1
        Dim shown = Answering(Sub() Click(form, "Button3_Click"))
        Assert.Equal({"Įrankiui Gręžtuvas, priskirtas kodas: T1"}, shown)
        Assert.Equal("T1", Db("SELECT GROUP_CONCAT(barkod) FROM scd_lipd WHERE prid = 1"))
        Assert.Equal("2 3 7 " & Date.Today.ToString("yyyy-MM-dd"), Db("SELECT CONCAT_WS(' ', paid, `add`, user, date) FROM tu_registr WHERE prid = 1"))
        Assert.Equal(0L, Db("SELECT COUNT(*) FROM tu_registr_reg"))
        Assert.Equal("...", form.Label5.Text)
    End Sub

    <Fact>
    Public Sub ToolOverwriteNeedsYes()
        Db("INSERT INTO tu_registr (darid, prid, date, `add`, user, paid) VALUES (1, 2, '2020-01-01', 3, 1, 1)")
        Click(form, "Button4_Click")
        form.cmbirank.SelectedIndex = 1
        form.cmbSandelys.SelectedIndex = 1
        ' No leaves the old barcode, the registration and both pending codes untouched.
        Assert.Equal({"Ar tikrai norite perrašyti įrankio barokdą?"}, Answering(Sub() Click(form, "Button3_Click"), DialogResult.No))
        Assert.Equal("OLD", Db("SELECT barkod FROM scd_lipd WHERE prid = 2"))
        Assert.Equal(1, Db("SELECT paid FROM tu_registr"))
        Assert.Equal(2L, Db("SELECT COUNT(*) FROM tu_registr_reg"))

        Answering(Sub() Click(form, "Button3_Click"), DialogResult.Yes)
        Assert.Equal("T1", Db("SELECT barkod FROM scd_lipd WHERE prid = 2"))
        ' Yes replaces the barcode and updates the existing registration in place: it is still one
        ' row, now warehouse 2 with today's date.
        Assert.Equal("1 2 " & Date.Today.ToString("yyyy-MM-dd"), Db("SELECT CONCAT_WS(' ', COUNT(*), paid, date) FROM tu_registr"))
        Assert.Equal(0L, Db("SELECT COUNT(*) FROM tu_registr_reg"))
    End Sub
End Class
