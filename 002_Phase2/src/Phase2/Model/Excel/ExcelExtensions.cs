/*
 * Writes any sequence of objects to a new workbook file through EPPlus, with one row per item and
 * one column per public property. EPPlus 4.5.3.3 (LGPL) asks for no licence context.
 */
using OfficeOpenXml;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Reflection;

namespace Phase2.Model.Excel
{
    public static class ExcelExtensions
    {
        public static void ExportToExcel<T>(this IEnumerable<T> data, string filePath)
        {
            using (var package = new ExcelPackage())
            {
                var worksheet = package.Workbook.Worksheets.Add("Sheet1");

                // Write headers
                // Row 1 holds the property names in the order reflection returns them, and each
                // data row uses that same order, so headers and values stay aligned.
                var props = typeof(T).GetProperties();
                for (int i = 0; i < props.Length; i++)
                {
                    worksheet.Cells[1, i + 1].Value = props[i].Name;
                }
                // Data starts under the header, so with two items rows 2 and 3 are filled.
                int row = 2;
                foreach (var item in data)
                {
                    int colIndex = 1;
                    foreach (var prop in props)
                    {
                        
                        // Ensure the property is indexable or accessible directly
                        if (prop.GetIndexParameters().Length == 0) // Check if it's not an indexed property
                        {
                            var val = prop.GetValue(item);
                            // Every value is written as text, and null becomes an empty cell, so
                            // numbers appear as strings in the sheet.
                            worksheet.Cells[row, colIndex].Value = val?.ToString() ?? "";
                        }
                        else
                        {
                            worksheet.Cells[row, colIndex].Value = ""; // Handle indexed properties
                        }
                        colIndex++;
                    }
                    row++;
                }

                var fileInfo = new FileInfo(filePath);
                package.SaveAs(fileInfo);
            }
        }
    }
}
