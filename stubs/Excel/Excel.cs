/*
 * Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel); there is no COM and no
 * Excel here. It holds only the members Phase2 calls: open or create a workbook at a path, find or
 * add a worksheet by name, write cell values, name a block of cells and save. The real
 * work is handed on to EPPlus 4.5.3.3, so what it saves is an ordinary .xlsx file.
 */
using OfficeOpenXml;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Microsoft.Office.Interop.Excel
{
    public class Application
    {
        public Workbooks Workbooks { get; } = new Workbooks();
    }

    public class Workbooks
    {
        /// <summary>Opens the .xlsx file at the path.</summary>
        public Workbook Open(string filename) => new Workbook(new ExcelPackage(new FileInfo(filename)));

        /// <summary>A new, empty workbook.</summary>
        public Workbook Add() => new Workbook(new ExcelPackage());
    }

    public class Workbook
    {
        internal readonly ExcelPackage Package;

        internal Workbook(ExcelPackage package)
        {
            Package = package;
            Worksheets = new Sheets(this);
            Names = new Names(this);
        }

        public Sheets Worksheets { get; }
        public Names Names { get; }

        public void SaveAs(string filename) => Package.SaveAs(new FileInfo(filename));

        public void Close() => Package.Dispose();
    }

    public class Sheets : IEnumerable
    {
        private readonly Workbook workbook;

        internal Sheets(Workbook workbook) { this.workbook = workbook; }

        /// <summary>Adds a worksheet with a free name such as "Sheet1"; the caller may rename it.</summary>
        public Worksheet Add()
        {
            var sheets = workbook.Package.Workbook.Worksheets;
            int n = sheets.Count + 1;
            while (sheets.Any(s => s.Name == "Sheet" + n)) n++;
            return new Worksheet(sheets.Add("Sheet" + n));
        }

        public IEnumerator GetEnumerator() =>
            workbook.Package.Workbook.Worksheets.Select(s => new Worksheet(s)).ToList().GetEnumerator();
    }

    public class Worksheet
    {
        internal readonly ExcelWorksheet Sheet;

        internal Worksheet(ExcelWorksheet sheet)
        {
            Sheet = sheet;
            Cells = new Range(sheet, 1, 1, ExcelPackage.MaxRows, ExcelPackage.MaxColumns);
        }

        public string Name { get => Sheet.Name; set => Sheet.Name = value; }

        /// <summary>All cells of the sheet; Cells[row, column] is one cell, 1-based.</summary>
        public Range Cells { get; }

        /// <summary>Range[first, last] is the block from the first cell to the last one.</summary>
        public Range Range => Cells;
    }

    public class Range
    {
        private readonly ExcelWorksheet sheet;
        public int Row { get; }
        public int Column { get; }
        internal readonly int LastRow, LastColumn;

        internal Range(ExcelWorksheet sheet, int row, int column, int lastRow, int lastColumn)
        {
            this.sheet = sheet;
            Row = row;
            Column = column;
            LastRow = lastRow;
            LastColumn = lastColumn;
        }

        internal ExcelRange Cells => sheet.Cells[Row, Column, LastRow, LastColumn];

        public Range this[int row, int column] => new Range(sheet, Row + row - 1, Column + column - 1, Row + row - 1, Column + column - 1);

        public Range this[Range first, Range last] => new Range(sheet, first.Row, first.Column, last.LastRow, last.LastColumn);

        public object Value2 { set => Cells.Value = value; }
    }

    public class Names
    {
        private readonly Workbook workbook;

        internal Names(Workbook workbook) { this.workbook = workbook; }

        /// <summary>A name that exists already is given the new cells, as Excel does.</summary>
        public void Add(string Name, Range RefersTo)
        {
            var names = workbook.Package.Workbook.Names;
            if (names.ContainsKey(Name)) names.Remove(Name);
            names.Add(Name, RefersTo.Cells);
        }
    }
}
