/*
 * Names a rectangular block of cells in a workbook, and picks the longest comfort-check message
 * among areas.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using Phase2.Model.Report;
using Excel = Microsoft.Office.Interop.Excel;
using Workbook = Microsoft.Office.Interop.Excel.Workbook;
using Worksheet = Microsoft.Office.Interop.Excel.Worksheet;

namespace Phase2.ViewModel
{
    public partial class MainViewModel : INotifyPropertyChanged
    {
        public void AddingNameForRange(Workbook workbook, Worksheet worksheet, int startRow, int endRow, int startColumn, int endColumn, String rangeName)
        {
            // Corners are 1-based and inclusive, so rows 2–4 and columns 1–3 give A2:C4.
            Excel.Range range = worksheet.Range[worksheet.Cells[startRow, startColumn], worksheet.Cells[endRow, endColumn]];
            workbook.Names.Add(rangeName, range);
        }

        /// <summary>
        /// A null or empty collection yields null; missing checks or messages count as length zero,
        /// and ties keep the earliest area because OrderByDescending is stable.
        /// </summary>
        internal static string GetLongestComfortableCheckMessage(IEnumerable<AreaObject> collection)
=> collection?.Select(s => s.ComfortableCheck?.Message)
                    .OrderByDescending(or => or?.Length ?? 0)
                    .FirstOrDefault();
    }
}
