/*
 * Extension helper that selects the whole text of one line in a RichTextBox, ignoring line indexes
 * outside its lines.
 */
using System.Windows.Forms;

namespace Braretia {
    public static class Extensions {
        // Highlights line n of the text box
        public static void SelectLine(this RichTextBox tb, int n) {
            if (n < 0 || n >= tb.Lines.Length) {
                return;
            }

            var start = tb.GetFirstCharIndexFromLine(n);
            tb.Select(start, tb.Lines[n].Length);
        }
    }
}
