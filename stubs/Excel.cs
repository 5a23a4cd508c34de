// Stand-in for Microsoft Excel's interop types. It is not Excel: a small replacement, with only the
// members that MDB konverteris calls, that reads and writes real .xlsx files through ClosedXML.
using ClosedXML.Excel;

namespace Microsoft.Office.Interop.Excel
{
    public class Application
    {
        public Workbooks Workbooks { get; } = new Workbooks();

        // There is no Excel process to end.
        public void Quit()
        {
        }
    }

    public class Workbooks
    {
        public Workbook Add()
        {
            XLWorkbook book = new XLWorkbook();
            book.AddWorksheet();
            return new Workbook(book);
        }

        public Workbook Open(string Filename, object UpdateLinks, object ReadOnly, object Format, object Password,
            object WriteResPassword, object IgnoreReadOnlyRecommended, object Origin, object Delimiter, object Editable,
            object Notify, object Converter, object AddToMru, object Local, object CorruptLoad)
        {
            return new Workbook(new XLWorkbook(Filename));
        }
    }

    public class Workbook
    {
        private readonly XLWorkbook book;

        public Workbook(XLWorkbook book)
        {
            this.book = book;
        }

        public Sheets Sheets => new Sheets(book);
        public Sheets Worksheets => Sheets;

        public void SaveAs(string Filename)
        {
            book.SaveAs(Filename);
        }

        public void Close(object SaveChanges, object Filename, object RouteWorkbook)
        {
            book.Dispose();
        }
    }

    public class Sheets
    {
        private readonly XLWorkbook book;

        public Sheets(XLWorkbook book)
        {
            this.book = book;
        }

        // 1-based, as in Excel.
        public Worksheet this[int index] => new Worksheet(book.Worksheet(index));
    }

    public class Worksheet
    {
        private readonly IXLWorksheet sheet;

        public Worksheet(IXLWorksheet sheet)
        {
            this.sheet = sheet;
        }

        public Range Cells => new Range(sheet, null, false);

        // Like Excel's, it starts at the first cell in use; an empty sheet has no rows.
        public Range UsedRange => new Range(sheet, sheet.RangeUsed(), false);
    }

    public class Range
    {
        private readonly IXLWorksheet sheet;
        private readonly IXLRange range;
        private readonly bool rows;

        public Range(IXLWorksheet sheet, IXLRange range, bool rows)
        {
            this.sheet = sheet;
            this.range = range;
            this.rows = rows;
        }

        // Cells[row, column]: reading gives the cell as a Range, assigning sets its value.
        public object this[int row, int column]
        {
            get => new Range(sheet, sheet.Cell(row, column).AsRange(), false);
            set => sheet.Cell(row, column).Value = XLCellValue.FromObject(value);
        }

        public Range Rows => new Range(sheet, range, true);

        public int Count => range == null ? 0 : rows ? range.RowCount() : range.RowCount() * range.ColumnCount();

        public object get_Value(object RangeValueDataType) => Value;

        // The first cell's value: a number as double, text as string, an empty cell as null.
        public object Value
        {
            get
            {
                XLCellValue value = range.FirstCell().Value;
                if (value.IsBlank) return null;
                if (value.IsNumber) return value.GetNumber();
                if (value.IsBoolean) return value.GetBoolean();
                if (value.IsDateTime) return value.GetDateTime();
                return value.ToString();
            }
        }
    }
}
