/*
 * The LandsD export (Phase2 type 3): writes the Lands Department figures into the workbook at the
 * given path, the same way as BDExportCommand. An error leaves its text in message.
 */
using Phase2.Model;

namespace Phase2.Core.Commands
{
    public class LandsDExportCommand
    {
        public void Execute(Document document, ref string message, string workbookPath)
        {
            BDExportCommand.Export(document, ref message, workbookPath, viewModel => viewModel.LandsDFigures(document));
        }
    }
}
