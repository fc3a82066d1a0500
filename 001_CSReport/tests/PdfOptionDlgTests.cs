/*
 * Drives the options dialog through its real handlers: one test runs the program's Main while a UI
 * timer fills in and confirms the modal dialog, then reads the printed options back. The other
 * test shows the dialog modelessly to check the 1 to 100 clamp on the quality box, its link to the
 * compress check box, and that Cancel puts back the values from the last OK. Controls are reached
 * by their names, so renaming a control in the dialog breaks these tests.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace CSReport.Tests
{
    public class PdfOptionDlgTests
    {
        /// <summary>
        /// Searches nested containers too and takes the first match; a name that matches nothing
        /// throws IndexOutOfRangeException here rather than a clearer assertion.
        /// </summary>
        private static Control Find(Form dialog, string name) { return dialog.Controls.Find(name, true)[0]; }

        private static void Press(Form dialog, string name) { ((Button)Find(dialog, name)).PerformClick(); }

        /// A user's click: a check box toggles, then raises Click.
        private static void Click(Control control)
        {
            // OnClick is protected and a check box has no PerformClick, so reflection raises it
            // directly.
            typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { EventArgs.Empty });
        }

        [Fact]
        public void ShortStartPrintsWhatOkKept()
        {
            // A Windows Forms timer ticks on the UI thread through whatever message loop is
            // running, including the modal loop inside ShowDialog, so this handler can reach the
            // dialog while Main is blocked.
            Timer timer = new Timer { Interval = 20 };
            timer.Tick += (sender, e) =>
            {
                // Ticks before the dialog is shown find nothing visible and simply wait for the
                // next 20 ms tick.
                Form dialog = Application.OpenForms.OfType<PdfOptionDlg>().FirstOrDefault(form => form.Visible);
                if (dialog == null)
                    return;
                // Stopped first so a later tick cannot press OK a second time.
                timer.Stop();
                Find(dialog, "_edtTitlete").Text = "Edited";
                // OK ends ShowDialog, letting Main go on to print the options.
                Press(dialog, "bntOk");
            };
            TextWriter console = Console.Out;
            StringWriter output = new StringWriter();
            Console.SetOut(output);
            try
            {
                timer.Start();
                // Main is static and takes no arguments, hence the null target and null argument
                // list.
                typeof(PdfOptionDlg).Assembly.EntryPoint.Invoke(null, null);
            }
            finally
            {
                // Restored in finally so a throwing Main cannot leave later tests writing into
                // this buffer.
                Console.SetOut(console);
            }
            string[] lines = output.ToString().Split(new[] { Environment.NewLine }, StringSplitOptions.RemoveEmptyEntries);
            Assert.Contains("Title: Edited", lines);
            Assert.Contains("JpgQuality: 100", lines);
            // Main prints exactly one line per property, so the count shows that nothing else was
            // written.
            Assert.Equal(typeof(GaldaVan.PdfOptions).GetProperties().Length, lines.Length);
        }

        [Fact]
        public void CancelRestoresTheLastOkValuesAndQualityIsClampedAndFollowsCompressJpg()
        {
            using (PdfOptionDlg dialog = new PdfOptionDlg())
            {
                dialog.Show();
                TextBox quality = (TextBox)Find(dialog, "_edtJpgQuality");
                quality.Text = "250";
                // 250 is above the range and is cut to 100; 0 below it becomes 1.
                Assert.Equal("100", quality.Text);
                quality.Text = "0";
                Assert.Equal("1", quality.Text);

                Control compressJpg = Find(dialog, "_chkCompressJPG");
                // The box starts checked: the first click clears it and disables quality, the
                // second turns it back on.
                Click(compressJpg);
                Assert.False(quality.Enabled);
                Click(compressJpg);
                Assert.True(quality.Enabled);

                Find(dialog, "_edtTitlete").Text = "Kept";
                Press(dialog, "bntOk");
                Assert.False(dialog.Visible);
                Assert.Equal("Kept", dialog.Options.Title);
                // The 1 left by the clamp above is what OK stored.
                Assert.Equal(1u, dialog.Options.JpgQuality);

                dialog.Show();
                Find(dialog, "_edtTitlete").Text = "Dropped";
                Press(dialog, "bntCancel");
                Assert.Equal("Kept", dialog.Options.Title);
                // Cancel resets the edit box as well as the options, so the next Show starts from
                // "Kept".
                Assert.Equal("Kept", Find(dialog, "_edtTitlete").Text);

                // Empty number boxes are rejected on OK: the options keep their last values.
                dialog.Show();
                foreach (string name in new[] { "_edtJpgQuality", "_edtFirstpage", "_edtCustomsize" })
                    Find(dialog, name).Text = "";
                Press(dialog, "bntOk");
                // 1 is the quality kept from the earlier OK; page and magnification keep the
                // values they already held.
                Assert.Equal(new uint[] { 1, 1, 100 }, new[] { dialog.Options.JpgQuality, dialog.Options.PageNo, dialog.Options.CustomMag });

                // The hidden dialog lets an application exit through.
                FormClosingEventArgs exit = new FormClosingEventArgs(CloseReason.ApplicationExitCall, false);
                // Raising OnFormClosing directly runs the closing handlers without closing the
                // form, so Cancel shows only what the dialog decided.
                typeof(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(dialog, new object[] { exit });
                Assert.False(exit.Cancel);
            }
        }
    }
}
