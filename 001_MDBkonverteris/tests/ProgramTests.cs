/*
 * Runs the converter end to end against a SQLite database built from example.sql and a one-row
 * type table. Each test uses its own temporary directory as the current directory, because
 * importInfo looks for Priedu_lentele.xlsx there. The tests check every written cell, check that a
 * missing input leaves no workbook, and start the built program with too few arguments.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using ClosedXML.Excel;
using Mono.Data.Sqlite;
using Xunit;

public class ProgramTests : IDisposable
{
    /// <summary>
    /// xUnit makes a new instance for each test, so each test gets a fresh random directory.
    /// </summary>
    private readonly string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
    private readonly string database;
    private readonly string previousDirectory = Environment.CurrentDirectory;

    public ProgramTests()
    {
        // The README's example database, and a table of types that knows type 10 only.
        database = Path.Combine(dir, "projektas.db");
        using (SqliteConnection connection = new SqliteConnection("Data Source=" + database))
        {
            connection.Open();
            new SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example.sql")), connection).ExecuteNonQuery();
        }
        using (XLWorkbook table = new XLWorkbook())
        {
            IXLWorksheet sheet = table.AddWorksheet();
            sheet.Cell(1, 1).Value = "ID";
            // Only ID 10 is listed, so elevations of any other type get empty tipas, grupe and
            // pavad cells.
            sheet.Cell(2, 1).Value = 10;
            sheet.Cell(2, 2).Value = "Langas";
            sheet.Cell(2, 3).Value = "Plastikiniai";
            sheet.Cell(2, 4).Value = "Langas PVC";
            table.SaveAs(Path.Combine(dir, "Priedu_lentele.xlsx"));
        }
        Environment.CurrentDirectory = dir;
    }

    public void Dispose()
    {
        // The old directory is restored before deleting, so later tests do not run inside a
        // removed directory.
        Environment.CurrentDirectory = previousDirectory;
        Directory.Delete(dir, true);
    }

    private static void Main(params string[] args)
    {
        // Main is private, so it is reached by reflection. args is wrapped in an object array so
        // it fills the single string[] parameter.
        typeof(Program).GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, new object[] { args });
    }

    private static string[] Row(IXLWorksheet sheet, int row)
    {
        // Columns 1 to 28 match the 28 Column members. The invariant culture keeps "1.5" from
        // becoming "1,5".
        return sheet.Row(row).Cells(1, 28).Select(c => c.Value.ToString(CultureInfo.InvariantCulture)).ToArray();
    }

    [Fact]
    public void ConvertsEveryElevationAndTotals()
    {
        Main(database, "uab");
        using (XLWorkbook book = new XLWorkbook(database + ".xlsx"))
        {
            IXLWorksheet sheet = book.Worksheet(1);
            Assert.Equal(new[] { "eile", "prikl", "tipas", "grupe", "pavad", "kodas", "spalva", "sistema", "tiekejas", "vnt", "matas", "ilgis", "kaina",
                "plotis", "aukstis", "plotas", "perimetras", "gsvoris", "ssvoris", "bsvoris", "uw", "com1", "com2", "com3", "com4", "com5", "pav1", "pav2" }, Row(sheet, 1));
            Assert.Equal(new[] { "1", "UAB", "Langas", "Plastikiniai", "Langas PVC", "L-01", "Balta", "S-70", "UAB Langas", "2", "vnt", "1.5", "250.5",
                "1.2", "1.5", "1.8", "5.4", "19.75", "30.5", "50.25", "1.1", "k1", "k2", "k3", "k4", "k5", "Langas", "Virtuvė" }, Row(sheet, 2));
            // This type is missing from the table and the elevation has no glass, so gsvoris is 0
            // and bsvoris equals its weight of 10.
            Assert.Equal(new[] { "2", "UAB", "", "", "", "D-02", "", "S-80", "", "1", "vnt", "0", "400",
                "0.9", "2.1", "1.89", "6", "0", "10", "10", "0", "", "", "", "", "", "", "" }, Row(sheet, 3));
            // vnt is 2 + 1 = 3, plotas is 1.8 + 1.89 = 3.69, perimetras is 5.4 + 6 = 11.4, and
            // ssvoris is 30.5 + 10 = 40.5.
            Assert.Equal(new[] { "", "", "", "", "Iš viso", "", "", "S-70 S-80", "", "3", "", "", "",
                "", "", "3.69", "11.4", "19.75", "40.5", "60.25", "", "", "", "", "", "", "", "" }, Row(sheet, 4));
            Assert.True(sheet.Row(5).IsEmpty());
        }
    }

    [Fact]
    public void FailuresWriteNoWorkbook()
    {
        // Opening a missing database must not create the file, and the call must return without
        // throwing.
        Main(Path.Combine(dir, "nera.db"), "uab");
        Assert.False(File.Exists(Path.Combine(dir, "nera.db")));
        // Without the type table, importInfo fails after the database is open, and no .xlsx may
        // appear.
        File.Delete("Priedu_lentele.xlsx");
        Main(database, "uab");
        Assert.Empty(Directory.GetFiles(dir, "*.xlsx"));
    }

    [Fact]
    public void TooFewArgumentsEndWithoutOutput()
    {
        foreach (string arguments in new[] { "", " \"" + database + "\"" })
        {
            ProcessStartInfo start = new ProcessStartInfo("mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MDB_konverteris.exe") + "\"" + arguments) { UseShellExecute = false, RedirectStandardOutput = true };
            using (Process program = Process.Start(start))
            {
                // Output is read to the end before waiting, so a full pipe cannot stall the
                // process.
                Assert.Equal("", program.StandardOutput.ReadToEnd());
                Assert.True(program.WaitForExit(30000));
                Assert.Equal(0, program.ExitCode);
            }
        }
        Assert.False(File.Exists(database + ".xlsx"));
    }
}
