/*
 * The BD export (Phase2 type 1): keeps the loaded document in doc, where FamilyInstanceObj and
 * Document reach it, makes the view-model from it and writes the Buildings Department figures
 * into the workbook at the given path. An error leaves its text in message.
 */
using Phase2.Model;
using Phase2.ViewModel;
using System;
using System.Collections.Generic;

namespace Phase2.Core.Commands
{
    public class BDExportCommand
    {
        public static Document doc;

        public void Execute(Document document, ref string message, string workbookPath)
        {
            Export(document, ref message, workbookPath, viewModel => viewModel.BDFigures(document));
        }

        /// <summary>
        /// What the two export commands share: the document, the view-model and the workbook.
        /// </summary>
        internal static void Export(Document document, ref string message, string workbookPath,
            Func<MainViewModel, List<(string Sheet, List<(string, object)> Figures)>> figures)
        {
            doc = document;
            try
            {
                var viewModel = new MainViewModel(document);
                viewModel.ExportToWorkbook(workbookPath, figures(viewModel));
            }
            catch (Exception e)
            {
                message = e.Message;
            }
        }
    }
}
