/*
 * Exports the Access database named by par[0] to a workbook saved as par[0] + ".xlsx".
 * ConvertToExcel opens the database and has importInfo fill importedInfoDict and getGlassWeights
 * fill glassWeightsDictionary. It then writes a header row, one row per Elevations record and a
 * totals row. The Column enum fixes each cell's position, so the header, textFields and
 * decimalFields all depend on its order.
 */
using System;
using System.Collections.Generic;
using Microsoft.Office.Interop.Excel;

public partial class Program
{
    #region Methods

    /// <summary>
    /// Writes par[0]'s elevations into par[0] + ".xlsx": the column names, one row per elevation and
    /// the "Iš viso" row.
    /// </summary>
    private void ConvertToExcel()
    {
        accessApp = new Microsoft.Office.Interop.Access.Application();
        // getGlassWeights queries through accessApp, so the database must be open before it runs.
        accessApp.OpenCurrentDatabase(par[0]);
        // If importInfo throws, for example because Priedu_lentele.xlsx is absent, the method
        // stops before SaveAs and no workbook is written.
        importInfo();
        getGlassWeights();

        dynamic excelApp = new Microsoft.Office.Interop.Excel.Application();
        dynamic workbook = excelApp.Workbooks.Add();
        dynamic worksheet = workbook.Worksheets[1];
        // A column's place in the sheet is its Column value plus one.
        Action<int, Column, object> setCell = (row, column, value) => worksheet.Cells[row, (int)column + 1] = value;

        foreach (Column column in Enum.GetValues(typeof(Column)))
            setCell(1, column, column.ToString());

        // Row 1 is the header. iRow is raised before each record, so the first record lands in row
        // 2 and eile counts from 1.
        int iRow = 1;
        dynamic rs = accessApp.CurrentDb().OpenRecordset("SELECT * FROM Elevations ORDER BY ElevationID");
        while (!rs.EOF)
        {
            iRow++;
            ImportedInfo info;
            // A TypeID missing from the table leaves info null and the three type cells empty; a
            // null TypeID becomes key 0.
            importedInfoDict.TryGetValue((int)isDecimalNull(rs.Fields["TypeID"].Value), out info);
            decimal glassWeight;
            // Elevations with no glass are absent from the dictionary, so glassWeight stays 0.
            glassWeightsDictionary.TryGetValue((int)isDecimalNull(rs.Fields["ElevationID"].Value), out glassWeight);
            decimal weight = isDecimalNull(rs.Fields["Weight"].Value);

            setCell(iRow, Column.eile, iRow - 1);
            setCell(iRow, Column.prikl, company);
            setCell(iRow, Column.tipas, info == null ? "" : info.Type);
            setCell(iRow, Column.grupe, info == null ? "" : info.Group);
            setCell(iRow, Column.pavad, info == null ? "" : info.Name);
            foreach (KeyValuePair<Column, string> field in textFields)
                setCell(iRow, field.Key, isStringNull(rs.Fields[field.Value].Value));
            foreach (KeyValuePair<Column, string> field in decimalFields)
                setCell(iRow, field.Key, isDecimalNull(rs.Fields[field.Value].Value));
            setCell(iRow, Column.gsvoris, glassWeight);
            setCell(iRow, Column.ssvoris, weight);
            setCell(iRow, Column.bsvoris, glassWeight + weight);
            rs.MoveNext();
        }
        rs.Close();

        // The totals row follows the last record, or is row 2 when Elevations is empty.
        iRow++;
        // glassSum adds every Glass row, so it matches the sum of the gsvoris column only when
        // each glass row joins to an elevation.
        decimal glassSum = getDecimalSum("SELECT Weight AS suma FROM Glass");
        decimal weightSum = getDecimalSum("SELECT Weight AS suma FROM Elevations");
        setCell(iRow, Column.pavad, "Iš viso");
        // concatStrings joins the distinct systems with single spaces, for example "S-70 S-80", in
        // the order the query returns them.
        setCell(iRow, Column.sistema, concatStrings("SELECT DISTINCT System AS result FROM Elevations"));
        setCell(iRow, Column.vnt, getDecimalSum("SELECT Amount AS suma FROM Elevations"));
        setCell(iRow, Column.plotas, getDecimalSum("SELECT Area AS suma FROM Elevations"));
        setCell(iRow, Column.perimetras, getDecimalSum("SELECT Perimeter AS suma FROM Elevations"));
        setCell(iRow, Column.gsvoris, glassSum);
        setCell(iRow, Column.ssvoris, weightSum);
        setCell(iRow, Column.bsvoris, glassSum + weightSum);

        // A database at projektas.db gives projektas.db.xlsx.
        workbook.SaveAs(par[0] + ".xlsx");
        workbook.Close(false, System.Type.Missing, System.Type.Missing);
        excelApp.Quit();
        accessApp.CloseCurrentDatabase();
        accessApp.Quit();
    }

    #endregion

    #region Fields

    // The Elevations fields copied into their columns as they are, through isStringNull and isDecimalNull.
    private static readonly Dictionary<Column, string> textFields = new()
    {
        { Column.kodas, "Name" }, { Column.spalva, "Color" }, { Column.sistema, "System" }, { Column.tiekejas, "Supplier" },
        { Column.matas, "Unit" }, { Column.com1, "Comment1" }, { Column.com2, "Comment2" }, { Column.com3, "Comment3" },
        { Column.com4, "Comment4" }, { Column.com5, "Comment5" }, { Column.pav1, "Description1" }, { Column.pav2, "Description2" },
    };
    /// <summary>
    /// Each value passes through isDecimalNull, so a null or unparsable field is written as 0.
    /// </summary>
    private static readonly Dictionary<Column, string> decimalFields = new()
    {
        { Column.vnt, "Amount" }, { Column.ilgis, "Length" }, { Column.kaina, "Price" }, { Column.plotis, "Width" },
        { Column.aukstis, "Height" }, { Column.plotas, "Area" }, { Column.perimetras, "Perimeter" }, { Column.uw, "Uw" },
    };

    #endregion
}

/// <summary>
/// Values are implicit, from 0 in declaration order; inserting or reordering members renumbers
/// later ones.
/// </summary>
internal enum Column
{
    /// <summary>
    /// eile is 0, pav2 is 27.
    /// </summary>
    eile,
    prikl,
    tipas,
    grupe,
    pavad,
    kodas,
    spalva,
    sistema,
    tiekejas,
    vnt,
    matas,
    ilgis,
    kaina,
    plotis,
    aukstis,
    plotas,
    perimetras,
    /// <summary>
    /// gsvoris, ssvoris and bsvoris are filled with glassWeight, the Elevations Weight and their
    /// sum.
    /// </summary>
    gsvoris,
    ssvoris,
    bsvoris,
    uw,
    com1,
    com2,
    com3,
    com4,
    com5,
    pav1,
    pav2,
}
