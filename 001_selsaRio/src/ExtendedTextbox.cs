/*
 * Restricts what can be typed into a TextBox according to the selected KeystrokeOption. A rejected
 * key is marked handled and usually beeps. OnKeyDown records whether the physical key was the
 * number-pad decimal key or the space bar, and OnKeyPress then sends each character to one filter
 * method chosen by the option. The NumbersOnly filter uses that record to swap in the culture's
 * decimal or group separator: it silently swallows the original key, sets a flag and re-sends the
 * culture string through SendKeys, and the flag lets that synthesized keystroke through unchecked.
 * The control can also select its text on focus and trim spaces when focus leaves.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;

namespace selsaRio
{
    public class ExtendedTextbox : TextBox
    {
        /// <summary>
        /// Never set in the constructor, so it starts at the enum's zero value, All, which leaves
        /// typing unfiltered.
        /// </summary>
        private ExtendedTextbox.KeystrokeOption _meKeystrokeOption;
        private bool _mbDecimalPoint;
        private bool _mbHighlightText;
        private bool _mbMinusSign;
        private bool _mbThousandsSeparator;
        private bool _mbTrimSpaces;
        /// <summary>
        /// The decimal separator, group separator and negative sign strings are read once in the
        /// constructor, so a later change of the thread culture does not affect an existing
        /// instance.
        /// </summary>
        private string mtDecimal;
        private string mtMinus;
        private const string mtLOWER_A = "a";
        private const string mtUPPER_A = "A";
        private const string mtLOWER_Z = "z";
        private const string mtUPPER_Z = "Z";
        private const string mtZERO = "0";
        private const string mtNINE = "9";
        private const string mtDASH = "-";
        private const string mtLEFT_PAREN = "(";
        private const string mtRIGHT_PAREN = ")";
        private const string mtSPACE = " ";
        /// <summary>
        /// Backspace and Enter character codes; OnKeyPress lets both through under every option so
        /// editing and submitting keep working.
        /// </summary>
        private const int miKEY_BACKSPACE = 8;
        private const int miKEY_ENTER = 13;
        private string mtSeparator;
        /// <summary>
        /// Set just before SendKeys re-sends a substituted separator, so that the resulting
        /// KeyPress skips the NumbersOnly checks; the next AllowNumbersOnly call clears it.
        /// </summary>
        private bool mbIgnoreKeystroke;
        /// <summary>
        /// Written on every KeyDown and read by AllowNumbersOnly during the KeyPress that follows
        /// for the same key.
        /// </summary>
        private ExtendedTextbox.KeyPressed meLastKeystroke;

        [Description("Extension Property: Sets whether or not one decimal point is accepted when the _Keystrokes property is set to NumbersOnly")]
        public bool belnezaDecimalPoint
        {
            get
            {
                return this._mbDecimalPoint;
            }
            set
            {
                this._mbDecimalPoint = value;
            }
        }

        [Description("Extension Property: Sets whether or not text in the textbox is highlighted when the textbox receives the focus")]
        public bool belnezaHighlightText
        {
            get
            {
                return this._mbHighlightText;
            }
            set
            {
                this._mbHighlightText = value;
            }
        }

        [Description("Extension Property: Sets which subset of keystrokes is accepted by the textbox\r\n\r\nAll - all keystrokes like standard textbox\r\nLettersOnly - a-z, A-Z, space\r\nNumbersOnly - 0-9 plus minus sign, decimal point, thousands separator when allowed\r\nNoSpecialChar - a-z, A-Z, 0-9, space\r\nPhoneChar - 0-9, (), -, space")]
        public ExtendedTextbox.KeystrokeOption belnezaKeyStrokes
        {
            get
            {
                return this._meKeystrokeOption;
            }
            set
            {
                this._meKeystrokeOption = value;
            }
        }

        [Description("Extension Property: Sets whether or not one minus sign is accepted in the first character position when the _Keystrokes property is set to NumbersOnly")]
        public bool belnezaMinusSign
        {
            get
            {
                return this._mbMinusSign;
            }
            set
            {
                this._mbMinusSign = value;
            }
        }

        [Description("Extension Property: Sets whether or not thousands separators are accepted when the _Keystrokes property is set to NumbersOnly")]
        public bool belnezaThousandsSeparator
        {
            get
            {
                return this._mbThousandsSeparator;
            }
            set
            {
                this._mbThousandsSeparator = value;
            }
        }

        [Description("Extension Property: Sets whether or not leading and trailing spaces are removed from the text when the textbox loses the focus")]
        public bool belnezaTrimSpaces
        {
            get
            {
                return this._mbTrimSpaces;
            }
            set
            {
                this._mbTrimSpaces = value;
            }
        }

        /// <summary>
        /// Defaults allow the decimal point, minus sign and thousands separator, highlight on
        /// focus, and do not trim.
        /// </summary>
        public ExtendedTextbox()
        {
            base.HandleCreated += new EventHandler(this.ExtendedTextbox_HandleCreated);
            this.mbIgnoreKeystroke = false;
            this._mbDecimalPoint = true;
            this._mbHighlightText = true;
            this._mbMinusSign = true;
            this._mbThousandsSeparator = true;
            this._mbTrimSpaces = false;
            CultureInfo cultureInfo = new CultureInfo(Thread.CurrentThread.CurrentCulture.ToString());
            NumberFormatInfo numberFormat = cultureInfo.NumberFormat;
            this.mtDecimal = numberFormat.NumberDecimalSeparator;
            this.mtSeparator = numberFormat.NumberGroupSeparator;
            this.mtMinus = numberFormat.NegativeSign;
        }

        /// <summary>
        /// Runs each time the window handle is created, so any text assigned before then is
        /// replaced with an empty string.
        /// </summary>
        private void ExtendedTextbox_HandleCreated(object sender, EventArgs e)
        {
            this.Text = "";
        }

        /// <summary>
        /// With highlighting off, the caret goes to the end of the text with nothing selected
        /// instead of keeping the default selection.
        /// </summary>
        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            if (this._mbHighlightText)
            {
                this.SelectAll();
            }
            else
            {
                this.SelectionLength = 0;
                this.SelectionStart = this.Text.Length;
            }
        }

        /// <summary>
        /// Compares the lower-cased Keys name, so "decimal" matches only the number-pad decimal key
        /// and "space" matches only the space bar. This works because WinForms raises KeyDown
        /// before KeyPress for the same key.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            string text = e.KeyCode.ToString().ToLower();
            if (Operators.CompareString(text, "decimal", false) == 0)
            {
                this.meLastKeystroke = ExtendedTextbox.KeyPressed.NumberPadDecimal;
            }
            else if (Operators.CompareString(text, "space", false) == 0)
            {
                this.meLastKeystroke = ExtendedTextbox.KeyPressed.SpaceBar;
            }
            else
            {
                this.meLastKeystroke = ExtendedTextbox.KeyPressed.NothingSpecial;
            }
            base.OnKeyDown(e);
        }

        /// <summary>
        /// The filters run before base.OnKeyPress, so KeyPress subscribers already see e.Handled
        /// set for a rejected character.
        /// </summary>
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            switch (Strings.Asc(e.KeyChar))
            {
                case miKEY_BACKSPACE:
                case miKEY_ENTER:
                    break;
                default:
                    switch (this._meKeystrokeOption)
                    {
                        case ExtendedTextbox.KeystrokeOption.All:
                            break;
                        case ExtendedTextbox.KeystrokeOption.LettersOnly:
                            this.AllowLettersOnly(e);
                            break;
                        case ExtendedTextbox.KeystrokeOption.NumbersOnly:
                            this.AllowNumbersOnly(e);
                            break;
                        case ExtendedTextbox.KeystrokeOption.NoSpecialChar:
                            this.AllowNoSpecialChar(e);
                            break;
                        case ExtendedTextbox.KeystrokeOption.PhoneChar:
                            this.AllowPhoneChar(e);
                            break;
                    }
                    break;
            }
            base.OnKeyPress(e);
        }

        /// <summary>
        /// Trims before base.OnLeave so that Leave handlers see the trimmed text.
        /// </summary>
        protected override void OnLeave(EventArgs e)
        {
            if (this._mbTrimSpaces)
            {
                this.Text = this.Text.Trim();
            }
            base.OnLeave(e);
        }

        /// <summary>
        /// CompareString with false compares ordinally, so only ASCII a–z, A–Z and space pass. For
        /// example, 'é' sorts after both 'z' and 'Z' and is rejected.
        /// </summary>
        private void AllowLettersOnly(KeyPressEventArgs e)
        {
            if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtLOWER_A, false) < 0 | Operators.CompareString(Conversions.ToString(e.KeyChar), mtLOWER_Z, false) > 0)
            {
                if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtUPPER_A, false) < 0 | Operators.CompareString(Conversions.ToString(e.KeyChar), mtUPPER_Z, false) > 0)
                {
                    if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtSPACE, false) != 0)
                    {
                        this.DumpKeystroke(e, true);
                    }
                }
            }
        }

        /// <summary>
        /// Checks the minus sign, then the decimal separator, then the group separator, and finally
        /// digits. The first three are matched against keyText, which may have been substituted,
        /// while the digit test uses the raw character.
        /// </summary>
        private void AllowNumbersOnly(KeyPressEventArgs e)
        {
            if (this.mbIgnoreKeystroke)
            {
                this.mbIgnoreKeystroke = false;
                return;
            }
            bool rejectKey;
            string keyText = Conversions.ToString(e.KeyChar);
            bool keySubstituted = false;

            // The number-pad decimal key always stands for the culture's decimal string, whatever
            // character it produced. The space bar stands for the group separator only when that
            // separator's first character has code 160 under Strings.Asc; otherwise the space
            // falls through to the digit test and is rejected.
            switch (this.meLastKeystroke)
            {
                case ExtendedTextbox.KeyPressed.NumberPadDecimal:
                    keyText = this.mtDecimal;
                    keySubstituted = true;
                    break;
                case ExtendedTextbox.KeyPressed.SpaceBar:
                    if (Strings.Asc(this.mtSeparator) == 160)
                    {
                        keyText = this.mtSeparator;
                        keySubstituted = true;
                    }
                    break;
            }
            rejectKey = false;
            if (Operators.CompareString(keyText, this.mtMinus, false) == 0)
            {
                // Traces: caret at 0 in "12" with no selection accepts, giving "-12". Caret at 0
                // in "-12" with no selection rejects. Caret at 0 with the existing "-" selected
                // accepts, because typing replaces the selection.
                if (this._mbMinusSign)
                {
                    // A minus sign is rejected unless the caret is at the first position, and there
                    // only when the keyText starts with no minus or the selection replaces it.
                    if (this.SelectionStart > 0 || (this.SelectionLength == 0 && this.Text.StartsWith(this.mtMinus)))
                    {
                        rejectKey = true;
                    }
                }
                else
                {
                    rejectKey = true;
                }
            }
            else if (Operators.CompareString(keyText, this.mtDecimal, false) == 0)
            {
                if (this._mbDecimalPoint)
                {
                    // Searches the whole text for the separator's first character, so "3.5"
                    // rejects a second "." even when the existing point is selected.
                    if (this.Text.IndexOf(Conversions.ToChar(this.mtDecimal)) > -1)
                    {
                        rejectKey = true;
                    }
                    else if (keySubstituted)
                    {
                        // Swallows the key silently and re-types the culture separator. The
                        // re-sent key arrives as a new KeyPress, and the flag lets it skip these
                        // checks.
                        this.DumpKeystroke(e, false);
                        this.mbIgnoreKeystroke = true;
                        SendKeys.Send(this.mtDecimal);
                    }
                }
                else
                {
                    rejectKey = true;
                }
            }
            else if (Operators.CompareString(keyText, this.mtSeparator, false) == 0)
            {
                // Group separators carry no position or count check; any number can be typed
                // anywhere.
                if (this._mbThousandsSeparator)
                {
                    if (keySubstituted)
                    {
                        this.DumpKeystroke(e, false);
                        this.mbIgnoreKeystroke = true;
                        SendKeys.Send(this.mtSeparator);
                    }
                }
                else
                {
                    rejectKey = true;
                }
            }
            else if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtZERO, false) < 0 || Operators.CompareString(Conversions.ToString(e.KeyChar), mtNINE, false) > 0)
            {
                rejectKey = true;
            }
            if (rejectKey)
            {
                this.DumpKeystroke(e, true);
            }
        }

        /// <summary>
        /// The same ordinal range tests as AllowLettersOnly, with ASCII digits also allowed.
        /// </summary>
        private void AllowNoSpecialChar(KeyPressEventArgs e)
        {
            if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtLOWER_A, false) < 0 | Operators.CompareString(Conversions.ToString(e.KeyChar), mtLOWER_Z, false) > 0)
            {
                if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtUPPER_A, false) < 0 | Operators.CompareString(Conversions.ToString(e.KeyChar), mtUPPER_Z, false) > 0)
                {
                    if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtZERO, false) < 0 | Operators.CompareString(Conversions.ToString(e.KeyChar), mtNINE, false) > 0)
                    {
                        if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtSPACE, false) != 0)
                        {
                            this.DumpKeystroke(e, true);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Digits, dash, both parentheses and space are accepted in any order and count; no phone
        /// format is checked.
        /// </summary>
        private void AllowPhoneChar(KeyPressEventArgs e)
        {
            if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtZERO, false) < 0 | Operators.CompareString(Conversions.ToString(e.KeyChar), mtNINE, false) > 0)
            {
                if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtDASH, false) != 0)
                {
                    if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtLEFT_PAREN, false) != 0)
                    {
                        if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtRIGHT_PAREN, false) != 0)
                        {
                            if (Operators.CompareString(Conversions.ToString(e.KeyChar), mtSPACE, false) != 0)
                            {
                                this.DumpKeystroke(e, true);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Setting Handled stops the TextBox from inserting the character. The beep is skipped when
        /// a key is only being replaced by a re-sent one.
        /// </summary>
        private void DumpKeystroke(KeyPressEventArgs e, bool soundBeep = true)
        {
            e.Handled = true;
            if (soundBeep)
            {
                Interaction.Beep();
            }
        }

        /// <summary>
        /// Selects which filter OnKeyPress applies; All is also the value a new control starts
        /// with.
        /// </summary>
        public enum KeystrokeOption
        {
            All,
            LettersOnly,
            NumbersOnly,
            NoSpecialChar,
            PhoneChar
        }

        /// <summary>
        /// What OnKeyDown saw for the current key, used only to decide separator substitution in
        /// NumbersOnly mode.
        /// </summary>
        private enum KeyPressed
        {
            NumberPadDecimal,
            SpaceBar,
            NothingSpecial
        }
    }
}
