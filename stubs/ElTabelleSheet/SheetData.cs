// Stand-in for GrapeCity ElTabelleSheet (commercial, not available): a small working replacement written
// from the project's calls. This file: SheetData, a sheet layout in plain text.
//
// Layout text: entries "key=value", one per line or separated by ';'. Lists inside a value are separated
// by '|'; a list of one item applies to every column. Keys not given keep their defaults. Example:
//   cols=3;rows=2;head=Use|Name|Price;widths=40|120|80;edit=check|label|number(0,99999,2)
// Keys:
//   cols=N            columns (default 4)
//   rows=N            rows (default 0)
//   hrows=N           lines of column headers (default 1)
//   head=a|b|…        captions of header line 0; head1=…, head2=… for the next lines
//   rowhead=a|b|…     row header captions (default: row numbers)
//   corner=text       corner caption
//   merge=l,t,r,b|…   merged column-header blocks, in header coordinates (column, header line)
//   widths=N|…        column widths in pixels (default 64)
//   height=N          row height (default 20)
//   hheight=N|…       header line heights (default 20; 0 hides the column headers)
//   hwidth=N          row header width (default 40; 0 hides the row headers)
//   edit=e|…          column editors: text, text(maxLength), number(min,max), number(min,max,decimals),
//                     check, check(text), label, label(text), button(text), combo(a,b,…), date
//   tags=t|…          column tags (text)
//   lock=N|…          columns locked against editing (1) or not (0)
//   select=row        a click selects the whole row (default: cells)
//   cells=c,r,text|…  cell values, typed as text into the cell's editor
// Values cannot hold ';', '|' or line breaks. Sheet.Save writes this form too.
// In a .resx the entry needs its type, as the designers cast the object they get:
//   <data name="shtX.Data" type="GrapeCity.Win.ElTabelleSheet.SheetData, ElTabelleSheet"><value>…</value></data>
// (the SDK build then wants GenerateResourceUsePreserializedResources and System.Resources.Extensions).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using GrapeCity.Win.ElTabelleSheet.Editors;

namespace GrapeCity.Win.ElTabelleSheet {
    [TypeConverter(typeof(SheetDataConverter))]
    public class SheetData {
        private readonly string _text;
        private Dictionary<string, string> _items;

        public SheetData(string text) { _text = text ?? ""; }

        public override string ToString() { return _text; }

        internal string this[string key] {
            get {
                if (_items == null) {
                    _items = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    foreach (string entry in _text.Split(new[] { ';', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries)) {
                        int i = entry.IndexOf('=');
                        if (i > 0) _items[entry.Substring(0, i).Trim()] = entry.Substring(i + 1).Trim();
                    }
                }
                string v;
                return _items.TryGetValue(key, out v) ? v : null;
            }
        }

        internal int Int(string key, int deflt) => ToInt(new[] { this[key] }, 0, deflt);

        /// <summary>The key's list, or null; a single item is repeated to <paramref name="count"/> items.</summary>
        internal string[] List(string key, int count) {
            string v = this[key];
            if (v == null) return null;
            string[] items = v.Split('|');
            if (items.Length == 1 && count > 1) {
                items = new string[count];
                for (int i = 0; i < count; i++) items[i] = v;
            }
            return items;
        }

        /// <summary>Item i of a list as a number, or deflt.</summary>
        internal static int ToInt(string[] list, int i, int deflt) =>
            list != null && i < list.Length && int.TryParse(list[i], NumberStyles.Integer, CultureInfo.InvariantCulture, out int v) ? v : deflt;

        internal static Editor ToEditor(string spec) {
            spec = (spec ?? "").Trim();
            string name = spec, arg = null;
            int p = spec.IndexOf('(');
            if (p >= 0) {
                name = spec.Substring(0, p).Trim();
                arg = spec.Substring(p + 1).TrimEnd(')');
            }
            string[] a = arg == null ? new string[0] : arg.Split(',');
            switch (name.ToLowerInvariant()) {
                case "text":
                    return new TextEditor { MaxLength = ToInt(a, 0, 0) };
                case "number":
                    var n = new NumberEditor();
                    if (a.Length > 1) {
                        n.MinValue = decimal.Parse(a[0], CultureInfo.InvariantCulture);
                        n.MaxValue = decimal.Parse(a[1], CultureInfo.InvariantCulture);
                    }
                    if (a.Length > 2) {
                        int dec = ToInt(a, 2, 0);
                        n.DisplayFormat = new NumberFormat(dec > 0 ? "#,##0." + new string('0', dec) : "#,##0", "", "", "-");
                    }
                    return n;
                case "check":
                    return new CheckBoxEditor { Text = arg };
                case "label":
                    return new LabelEditor { Text = arg };
                case "button":
                    return new ButtonEditor { Text = arg };
                case "combo":
                    var c = new ComboBoxEditor();
                    c.Items.AddRange(a);
                    return c;
                case "date":
                    return new DateEditor();
            }
            return null;
        }
    }

    /// <summary>Turns layout text (e.g. a .resx value) into SheetData and back.</summary>
    public class SheetDataConverter : TypeConverter {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) {
            return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value) {
            string s = value as string;
            return s != null ? new SheetData(s) : base.ConvertFrom(context, culture, value);
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType) {
            return destinationType == typeof(string) || base.CanConvertTo(context, destinationType);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) {
            return destinationType == typeof(string) && value is SheetData ? value.ToString() : base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
