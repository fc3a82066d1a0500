using System;
using System.Windows.Forms;

namespace CSReport
{
    /// <summary>
    /// The short start of the options dialog: shows it, then prints the options it holds, which a
    /// report would hand to GeneratePDF.
    /// </summary>
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            using (PdfOptionDlg dialog = new PdfOptionDlg())
            {
                dialog.ShowDialog();
                GaldaVan.PdfOptions options = dialog.Options;
                foreach (System.Reflection.PropertyInfo property in options.GetType().GetProperties())
                {
                    Console.WriteLine("{0}: {1}", property.Name, property.GetValue(options, null));
                }
            }
        }
    }
}
