/*
 * Checks ExtendedTextbox by driving its protected handlers directly, with no window or real
 * keyboard. TypingBox plays each keystroke as KeyDown then KeyPress and inserts the character only
 * if the press was not marked handled. The tests cover which keys each KeystrokeOption lets
 * through, the sign, point and separator rules of NumbersOnly and their culture, selection on
 * focus, the order events reach subscribers, and trimming on leave.
 */
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using selsaRio;
using Xunit;

namespace cstests
{
    /// <summary>
    /// Types into an ExtendedTextbox as the keyboard does: KeyDown, then KeyPress, and the
    /// character goes in at the caret unless the box refused it.
    /// </summary>
    internal class TypingBox : ExtendedTextbox
    {
        public TypingBox(KeystrokeOption option)
        {
            belnezaKeyStrokes = option;
        }

        /// <summary>
        /// KeyDown runs first because the box decides some presses from the key code, such as the
        /// number-pad decimal key. Characters below space, like backspace and Enter, are never
        /// inserted. SelectedText puts the character at the caret, replacing any selection. The
        /// result is true when the box accepted the key.
        /// </summary>
        public bool Type(char character, Keys key = Keys.None)
        {
            OnKeyDown(new KeyEventArgs(key));
            var press = new KeyPressEventArgs(character);
            OnKeyPress(press);
            if (!press.Handled && character >= ' ')
            {
                SelectedText = character.ToString();
            }
            return !press.Handled;
        }

        /// <summary>
        /// Every character goes in with Keys.None, so only the character itself decides; refused
        /// characters are simply left out of the returned text.
        /// </summary>
        public string TypeAll(string text)
        {
            foreach (char character in text)
            {
                Type(character);
            }
            return Text;
        }

        /// <summary>
        /// Calling the protected handlers also raises GotFocus and Leave to subscribers, as
        /// SubscribersHearKeysFocusAndLeave relies on.
        /// </summary>
        public void GetFocus() => OnGotFocus(System.EventArgs.Empty);

        public void LeaveBox() => OnLeave(System.EventArgs.Empty);
    }

    public class ExtendedTextboxTests
    {
        [Theory]
        [InlineData(ExtendedTextbox.KeystrokeOption.All, "aZ5 -(%", "")]
        [InlineData(ExtendedTextbox.KeystrokeOption.LettersOnly, "aZ ", "5-(%")]
        [InlineData(ExtendedTextbox.KeystrokeOption.NoSpecialChar, "aZ5 ", "-(%.")]
        [InlineData(ExtendedTextbox.KeystrokeOption.PhoneChar, "5-() ", "aZ%.")]
        [InlineData(ExtendedTextbox.KeystrokeOption.NumbersOnly, "5", "aZ (%")]
        public void EachOptionLetsThroughOnlyItsKeys(ExtendedTextbox.KeystrokeOption option, string passes, string refused)
        {
            // Accepted characters pile up in the box, so later keys are judged with earlier ones
            // already in the text.
            var box = new TypingBox(option);
            foreach (char key in passes)
            {
                Assert.True(box.Type(key), option + " refused '" + key + "'");
            }
            foreach (char key in refused)
            {
                Assert.False(box.Type(key), option + " let '" + key + "' through");
            }
        }

        [Fact]
        public void BackspaceAndEnterAlwaysPass()
        {
            var box = new TypingBox(ExtendedTextbox.KeystrokeOption.NumbersOnly);
            // Both are accepted even under NumbersOnly, but neither is inserted, since Type skips
            // characters below space.
            Assert.True(box.Type('\b', Keys.Back));
            Assert.True(box.Type('\r', Keys.Enter));
        }

        [Fact]
        public void NumbersOnlyTakesOneMinusAtTheStartOneDecimalPointAndGroupSeparators()
        {
            var box = new TypingBox(ExtendedTextbox.KeystrokeOption.NumbersOnly);
            // Trace: the leading minus, digits, the comma and the first point pass; the second
            // point is refused as a second decimal point and the last minus because it is not at
            // the start, leaving -1,234.5.
            Assert.Equal("-1,234.5", box.TypeAll("-1,234.5.-"));

            box.Text = "12";
            // With the caret moved back to position 0 a minus is accepted again even though digits
            // already follow, so the rule depends on the caret, not on an empty box.
            box.SelectionStart = 0;
            Assert.True(box.Type('-'));
        }

        [Fact]
        public void NumbersOnlyRefusesWhatItsPropertiesTurnOff()
        {
            var box = new TypingBox(ExtendedTextbox.KeystrokeOption.NumbersOnly)
            {
                belnezaMinusSign = false,
                belnezaDecimalPoint = false,
                belnezaThousandsSeparator = false
            };
            // With all three switched off, the minus, comma and point are refused and only the
            // digits stay.
            Assert.Equal("1234", box.TypeAll("-1,23.4"));
        }

        [Fact]
        public void NumberPadDecimalKeyStandsForTheCultureSeparator()
        {
            CultureInfo before = Thread.CurrentThread.CurrentCulture;
            // German uses a comma as decimal separator and a point as group separator, the reverse
            // of the earlier test.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                var box = new TypingBox(ExtendedTextbox.KeystrokeOption.NumbersOnly);
                box.TypeAll("12");
                // The point from the number pad is dropped and the culture's comma sent in its place.
                Assert.False(box.Type('.', Keys.Decimal));
                // Type does not capture what the box sends in place of the dropped point, so the
                // comma is typed here to stand for it.
                Assert.True(box.Type(',', Keys.Oemcomma));
                Assert.Equal("12,", box.Text);
                // A point typed on the main keyboard is the German group separator.
                Assert.True(box.Type('.', Keys.OemPeriod));
                // The text already holds a decimal comma, so a second one is refused.
                Assert.False(box.Type(',', Keys.Oemcomma));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = before;
            }
        }

        [Fact]
        public void FocusSelectsAllOrPutsTheCaretAtTheEnd()
        {
            var box = new TypingBox(ExtendedTextbox.KeystrokeOption.All) { Text = "hello" };
            box.GetFocus();
            // By default focus selects all five characters of hello.
            Assert.Equal(5, box.SelectionLength);

            // With highlighting off, focus drops the selection made by Select(1, 2) and moves the
            // caret to the end, position 5.
            box.belnezaHighlightText = false;
            box.Select(1, 2);
            box.GetFocus();
            Assert.Equal(0, box.SelectionLength);
            Assert.Equal(5, box.SelectionStart);
        }

        [Fact]
        public void SubscribersHearKeysFocusAndLeave()
        {
            var box = new TypingBox(ExtendedTextbox.KeystrokeOption.NumbersOnly) { belnezaTrimSpaces = true };
            var heard = new System.Collections.Generic.List<string>();
            box.KeyDown += (sender, e) => heard.Add("KeyDown");
            box.KeyPress += (sender, e) => heard.Add("KeyPress refused " + e.Handled);
            box.GotFocus += (sender, e) => heard.Add("GotFocus");
            box.Leave += (sender, e) => heard.Add("Leave " + box.Text);
            box.Type('x');
            box.GetFocus();
            box.Text = " 1 ";
            box.LeaveBox();
            // The KeyPress subscriber already sees Handled true, and the Leave subscriber sees the
            // trimmed text, so the box does its own work before each event is raised.
            Assert.Equal(new[] { "KeyDown", "KeyPress refused True", "GotFocus", "Leave 1" }, heard);
        }

        [Fact]
        public void LeaveTrimsSpacesOnlyWhenSet()
        {
            var box = new TypingBox(ExtendedTextbox.KeystrokeOption.All) { Text = "  name  " };
            box.LeaveBox();
            // Trimming is off by default, so leaving keeps the spaces.
            Assert.Equal("  name  ", box.Text);
            box.belnezaTrimSpaces = true;
            box.LeaveBox();
            Assert.Equal("name", box.Text);
        }
    }
}
