// Stand-in for GrapeCity ElTabelleSheet (commercial, not available): a small working replacement written
// from the project's calls. This file: the cell editors, which say how a cell shows and takes its value.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;

namespace GrapeCity.Win.ElTabelleSheet.Editors {
    public enum Visibility { Always, Never }

    public class DropOpenEventArgs : CancelEventArgs { }

    public abstract class Editor : ICloneable {
        public virtual object Clone() => MemberwiseClone();
    }

    /// <summary>Free text.</summary>
    public class TextEditor : Editor {
        public Visibility ShowDropDown { get; set; }
        public int MaxLength { get; set; }
        public bool LengthAsByte { get; set; }
    }

    /// <summary>Decimal values kept between MinValue and MaxValue; shown with DisplayFormat.</summary>
    public class NumberEditor : Editor {
        public NumberEditor() {
            DecimalPoint = '.'; Separator = ',';
            MinValue = decimal.MinValue; MaxValue = decimal.MaxValue;
        }
        public Visibility ShowDropDown { get; set; }
        public char DecimalPoint { get; set; }
        public char Separator { get; set; }
        public NumberFormat Format { get; set; }
        public NumberFormat DisplayFormat { get; set; }
        public string CurrencySymbol { get; set; }
        public decimal MaxValue { get; set; }
        public decimal MinValue { get; set; }
        public bool SpinOnKeys { get; set; }

        /// <summary>The text shown for a value (null when the value is not a number).</summary>
        internal string Show(object value) {
            NumberFormat f = DisplayFormat ?? new NumberFormat("0.##########", "", "", "-");
            if (value == null || value is string && ((string)value).Length == 0) return NumberFormat.Plain(f.nullText);
            decimal d;
            try { d = Convert.ToDecimal(value, CultureInfo.InvariantCulture); }
            catch (Exception) { return null; }
            if (d == 0 && !string.IsNullOrEmpty(f.zeroText)) return NumberFormat.Plain(f.zeroText);
            string s = Math.Abs(d).ToString(f.pattern, CultureInfo.InvariantCulture)
                .Replace(',', '\u0001').Replace('.', DecimalPoint).Replace('\u0001', Separator);
            return Symbol(d < 0 ? f.negPrefix : f.posPrefix) + s + Symbol(d < 0 ? f.negSuffix : f.posSuffix);
        }

        /// <summary>Reads typed text; false when it holds no number. The result is kept inside the limits.</summary>
        internal bool TryRead(string text, out decimal? value) {
            value = null;
            var b = new System.Text.StringBuilder();
            foreach (char ch in text ?? "") {
                if (ch == DecimalPoint) b.Append('.');
                else if (char.IsDigit(ch) || ch == '-') b.Append(ch);
            }
            if (b.Length == 0) return true;
            decimal d;
            if (!decimal.TryParse(b.ToString(), NumberStyles.Number, CultureInfo.InvariantCulture, out d)) return false;
            value = Math.Min(MaxValue, Math.Max(MinValue, d));
            return true;
        }

        /// <summary>The text put into the edit box: the plain number with the decimal point.</summary>
        internal string EditText(object value) {
            try { return value == null ? "" : Convert.ToDecimal(value, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture).Replace('.', DecimalPoint); }
            catch (Exception) { return value.ToString(); }
        }

        private string Symbol(string s) => CurrencySymbol == null ? s : s.Replace("$", CurrencySymbol);
    }

    /// <summary>A .NET custom pattern ("###,##0.00": ',' groups and '.' marks decimals, shown with the
    /// editor's Separator and DecimalPoint), prefixes and suffixes ('$' stands for the currency symbol),
    /// and the texts shown for zero and for no value ('\' escapes the next character).</summary>
    public class NumberFormat {
        internal readonly string pattern, posPrefix, posSuffix, negPrefix, negSuffix, zeroText, nullText;

        public NumberFormat(string pattern, string positivePrefix, string positiveSuffix, string negativePrefix)
            : this(pattern, positivePrefix, positiveSuffix, negativePrefix, "", "", "") { }

        public NumberFormat(string pattern, string positivePrefix, string positiveSuffix, string negativePrefix,
                            string negativeSuffix, string zeroText, string nullText) {
            this.pattern = pattern; posPrefix = positivePrefix ?? ""; posSuffix = positiveSuffix ?? "";
            negPrefix = negativePrefix ?? ""; negSuffix = negativeSuffix ?? "";
            this.zeroText = zeroText; this.nullText = nullText;
        }

        internal static string Plain(string s) {
            if (string.IsNullOrEmpty(s)) return "";
            var b = new System.Text.StringBuilder();
            for (int i = 0; i < s.Length; i++) {
                if (s[i] == '\\' && i + 1 < s.Length) i++;
                b.Append(s[i]);
            }
            return b.ToString();
        }
    }

    /// <summary>Dates typed as text.</summary>
    public class DateEditor : Editor {
        public Visibility ShowDropDown { get; set; }
    }

    /// <summary>Typed as text.</summary>
    public class MaskEditor : Editor { }

    /// <summary>Shows the value (or Text when there is none); not editable.</summary>
    public class LabelEditor : Editor {
        public string Text { get; set; }
    }

    public class LinkLabelEditor : LabelEditor { }

    /// <summary>A button; a click raises CellNotify OnUserButtonClicked.</summary>
    public class ButtonEditor : Editor {
        public string Text { get; set; }
    }

    /// <summary>A check box with Text beside it; the value is Boolean.</summary>
    public class CheckBoxEditor : Editor {
        public CheckBoxEditor() { CheckAlign = ContentAlignment.MiddleCenter; }
        public string Text { get; set; }
        public ContentAlignment CheckAlign { get; set; }
    }

    /// <summary>A list of texts; typed as text.</summary>
    public class ComboBoxEditor : Editor {
        private List<string> _items = new List<string>();
        public List<string> Items => _items;
        public int MaxLength { get; set; }
        public bool LengthAsByte { get; set; }
        public override object Clone() {
            var e = (ComboBoxEditor)base.Clone();
            e._items = new List<string>(_items);
            return e;
        }
    }

    /// <summary>Texts to choose from; only its Items are used (by the plug-in's resource texts).</summary>
    public class RadioGroupEditor : Editor {
        private List<string> _items = new List<string>();
        public List<string> Items => _items;
        public override object Clone() {
            var e = (RadioGroupEditor)base.Clone();
            e._items = new List<string>(_items);
            return e;
        }
    }

    /// <summary>Items shown by their Content; the value is an item's Value (typed as its Content).</summary>
    public class SuperiorComboEditor : Editor {
        private List<ComboItem> _items = new List<ComboItem>();
        public List<ComboItem> Items => _items;
        public override object Clone() {
            var e = (SuperiorComboEditor)base.Clone();
            e._items = new List<ComboItem>(_items);
            return e;
        }
    }

    public class ComboItem {
        public ComboItem(int imageIndex, Image image, string content, string description, object value) {
            Content = content; Description = description; Value = value; Enabled = true; Visible = true;
        }
        public string Content { get; set; }
        public string Description { get; set; }
        public object Value { get; set; }
        public bool Enabled { get; set; }
        public bool Visible { get; set; }
    }
}
