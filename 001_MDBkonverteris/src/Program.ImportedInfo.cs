/*
 * Loads the rows of the first sheet of an Excel workbook into importedInfoDict, keyed by the
 * integer in the first column, and sums a "suma" field over an Access recordset opened through the
 * shared accessApp. importInfo clears the dictionary before reading, so each call rebuilds it from
 * the workbook alone. Excel is always quit and released in the finally block, even when opening or
 * reading fails.
 */
using System;
using System.Collections.Generic;
using Microsoft.Office.Interop.Excel;

public partial class Program
{
    #region Methods

    /// <summary>
    /// Walks every row of the recordset the query returns and adds its "suma" field. A null, empty
    /// or non-numeric value adds 0 because TryParse leaves value at zero, and an empty result
    /// returns 0.
    /// </summary>
    private decimal getDecimalSum(string sql)
    {
        dynamic rs = accessApp.CurrentDb().OpenRecordset(sql);
        decimal sum = 0;
        while (!rs.EOF)
        {
            decimal value;
            decimal.TryParse(Convert.ToString(rs.Fields["suma"].Value), out value);
            sum += value;
            rs.MoveNext();
        }
        rs.Close();
        return sum;
    }

    private void importInfo()
    {
        importedInfoDict.Clear();

        // Excel is made through its interop class (on Windows the same activation by CLSID).
        dynamic excelApp = new Microsoft.Office.Interop.Excel.Application();
        dynamic workbook = null;
        dynamic InfoWorksheet = null;
        try
        {
            // The path is built from the process's current working directory, which is not
            // necessarily the folder of the executable.
            string strFilename = System.IO.Directory.GetCurrentDirectory() + "\\Priedu_lentele.xlsx";
            workbook = excelApp.Workbooks.Open(strFilename,
                System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing,
                System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing,
                System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing,
                System.Type.Missing, System.Type.Missing);

            InfoWorksheet = workbook.Sheets[1];
            Microsoft.Office.Interop.Excel.Range range = InfoWorksheet.UsedRange;
            int iLastRow = range.Rows.Count;

            // Row 1 is skipped as a header row, so a sheet with only one used row adds nothing.
            for (int i = 2; i <= iLastRow; i++)
            {
                int id;
                // A blank or non-numeric id cell yields id 0, so all such rows share key 0.
                int.TryParse(Convert.ToString(((Microsoft.Office.Interop.Excel.Range)InfoWorksheet.Cells[i, 1]).get_Value(System.Type.Missing)), out id);
                string type = Convert.ToString(((Microsoft.Office.Interop.Excel.Range)InfoWorksheet.Cells[i, 2]).get_Value(System.Type.Missing));
                string group = Convert.ToString(((Microsoft.Office.Interop.Excel.Range)InfoWorksheet.Cells[i, 3]).get_Value(System.Type.Missing));
                string name = Convert.ToString(((Microsoft.Office.Interop.Excel.Range)InfoWorksheet.Cells[i, 4]).get_Value(System.Type.Missing));

                // For a repeated id only the first row is kept, and later rows with that id are
                // dropped.
                if (!importedInfoDict.ContainsKey(id))
                    importedInfoDict.Add(id, new ImportedInfo(type, group, name));
            }
        }
        finally
        {
            // The workbook is closed without saving before Quit, and those objects that are COM objects
            // are released afterwards, so no Excel process is left running after an error.
            if (workbook != null)
                workbook.Close(false, System.Type.Missing, System.Type.Missing);
            excelApp.Quit();
            if (InfoWorksheet != null && System.Runtime.InteropServices.Marshal.IsComObject(InfoWorksheet))
                System.Runtime.InteropServices.Marshal.ReleaseComObject(InfoWorksheet);
            if (workbook != null && System.Runtime.InteropServices.Marshal.IsComObject(workbook))
                System.Runtime.InteropServices.Marshal.ReleaseComObject(workbook);
            if (System.Runtime.InteropServices.Marshal.IsComObject(excelApp))
                System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp);
        }
    }

    /// <summary>
    /// Holds the second, third and fourth column values of one sheet row.
    /// </summary>
    public class ImportedInfo
    {
        public ImportedInfo(string type, string group, string name)
        {
            Type = type;
            Group = group;
            Name = name;
        }

        public string Type { get; set; }
        public string Group { get; set; }
        public string Name { get; set; }
    }

    #endregion

    #region Fields

    /// <summary>
    /// Filled by importInfo and keyed by the first-column id.
    /// </summary>
    public Dictionary<int, ImportedInfo> importedInfoDict = new();
    public Dictionary<int, decimal> glassWeightsDictionary = new();

    #endregion
}
