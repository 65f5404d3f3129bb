using System;
using System.Drawing;
using System.Windows.Forms;
using selsaRio;

namespace selsaRio_example
{
    /// <summary>
    /// A window with one ExtendedTextbox for each KeystrokeOption to type into. Spaces are trimmed
    /// on leaving a box; on closing, what each box holds is printed.
    /// </summary>
    internal static class Program
    {
        [STAThread]
        private static void Main()
        {
            var form = new Form { Text = "ExtendedTextbox", ClientSize = new Size(320, 180) };
            var boxes = new ExtendedTextbox[5];
            int row = 0;
            foreach (ExtendedTextbox.KeystrokeOption option in Enum.GetValues(typeof(ExtendedTextbox.KeystrokeOption)))
            {
                form.Controls.Add(new Label { Text = option.ToString(), Location = new Point(10, 14 + row * 32), AutoSize = true });
                boxes[row] = new ExtendedTextbox { belnezaKeyStrokes = option, belnezaTrimSpaces = true, Location = new Point(120, 10 + row * 32), Width = 180 };
                form.Controls.Add(boxes[row]);
                row++;
            }
            Application.Run(form);
            foreach (ExtendedTextbox box in boxes)
            {
                Console.WriteLine(box.belnezaKeyStrokes.ToString().PadRight(14) + "[" + box.Text + "]");
            }
        }
    }
}
