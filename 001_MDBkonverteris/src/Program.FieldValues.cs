/*
 * Helpers that turn Access recordset values into plain text and decimals, mapping DBNull to an
 * empty string or zero.
 */
using System;

public partial class Program
{

    private string concatStrings(string sql)
    {
        // The query must return a column named "result", and each row's value is appended followed
        // by a space.
        dynamic rst = accessApp.CurrentDb().OpenRecordset(sql);
        string fieldValues = "";

        while (!rst.EOF)
        {
            fieldValues += Convert.ToString(rst.Fields["result"].Value) + " ";
            rst.MoveNext();
        }

        rst.Close();

        // Remove the trailing space
        if (fieldValues != "")
        {
            // Rows "a" and "b" build "a b ", which becomes "a b"; no rows returns "".
            fieldValues = fieldValues.Substring(0, fieldValues.Length - 1);
        }

        return fieldValues;
    }

    private decimal isDecimalNull(dynamic d)
    {
        decimal tempDec = 0;

        if (!(d is DBNull))
        {
            // On a parse failure TryParse sets tempDec to 0, so unparsable input also yields 0.
            Decimal.TryParse(Convert.ToString(d), out tempDec);
        }

        return tempDec;
    }

    private string isStringNull(dynamic d)
    {
        string tempStr = "";

        if (!(d is DBNull))
        {
            tempStr = Convert.ToString(d);
        }

        return tempStr;
    }
}
