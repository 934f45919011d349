/*
 * Groups everything about one Office Interop worksheet used for reports: its name, the sheet
 * object, its headers, and lists of extra values for subtotals, flat-size areas, types and sizes.
 */
using Microsoft.Office.Interop.Excel;
using System;
using System.Collections.Generic;
using Worksheet = Microsoft.Office.Interop.Excel.Worksheet;

namespace Phase2.Model.Excel
{
    public class ExcelSheetData
    {
        public string Name { get; set; }
        public Worksheet Worksheet { get; set; }

        /// <summary>
        /// Unlike the other lists, this one has no initializer and stays null until it is assigned.
        /// </summary>
        public List<string> HeaderNames { get; set; }

        /// <summary>
        /// The collections start empty, so callers can add to them without checking for null.
        /// </summary>
        public List<Tuple<int, int, int, string>> HeadersCell { get; set; } = new List<Tuple<int, int, int, string>>();

        public List<double> AdditionalValuesForSubtotal { get; set; } = new List<double>();

        public List<double> AdditionalValuesForUfs { get; set; } = new List<double>();

        public List<string> AdditionalValuesForTypes { get; set; } = new List<string>();

        public List<Tuple<string, double, double>> AdditionalValuesForTrelliSize { get; set; } = new List<Tuple<string, double, double>>();


        public List<List<object>> AdditionalValues { get; set; } = new List<List<object>>();

        public List<string> AdditionalHeader { get; set; } = new List<string>();
    }
}
