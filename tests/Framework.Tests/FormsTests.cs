/*
 * Tests the framework's formatting text boxes and labels, form validators, list controls,
 * list-view sorting, marquee, bindable tool-strip items, resource loading through ControlManager
 * and splash form. Each test builds its own controls, sets properties in a fixed order and checks
 * the resulting Text, Value or validity. Members that are not public are reached through
 * reflection. The expected strings depend on the culture fixed in the constructor.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using VALRIVIA.Framework.Globalization.Formatter;
using VALRIVIA.Framework.Globalization.Localizer;
using VALRIVIA.Framework.UI.Forms;
using VALRIVIA.Framework.UI.Forms.Control;
using Xunit;

namespace Framework.Tests
{
    public class FormsTests
    {
        public FormsTests()
        {
            // xUnit creates a new instance for each test, so every test runs under the invariant
            // culture. That culture's comma group separator, period decimal point and ¤ currency
            // symbol produce expected strings such as "1,234.50" and "¤12.00".
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
        }

        [Fact]
        public void TextBoxesFormatAssignedText()
        {
            using (NumericTextBox numeric = new NumericTextBox())
            using (CurrencyTextBox currency = new CurrencyTextBox())
            using (DateTimeTextBox date = new DateTimeTextBox())
            using (BasicTextBox basic = new BasicTextBox())
            {
                numeric.NumericFormatter.FormatPattern = "#,##0.00";
                numeric.Text = "1234.5";
                Assert.Equal("1,234.50", numeric.Text);
                // Text that does not parse as a number is expected back unchanged rather than
                // cleared.
                numeric.Text = "abc";
                Assert.Equal("abc", numeric.Text);

                currency.Text = "12";
                // No pattern is set here, so "¤12.00" is what the default currency formatting
                // gives under the invariant culture.
                Assert.Equal("¤12.00", currency.Text);

                date.DateTimeFormatter.FormatPattern = "yyyy/MM/dd";
                // A month-name date is parsed and re-emitted in the assigned pattern, so Text
                // holds "2009/01/31" and not the input.
                date.Text = "Jan 31 2009";
                Assert.Equal("2009/01/31", date.Text);
                // The test expects that setting BeginDateControl afterwards leaves
                // FinalDateControl null. It also expects that naming the box as its own begin
                // control throws ArgumentException.
                date.FinalDateControl = new DateTimeTextBox();
                date.BeginDateControl = new DateTimeTextBox();
                Assert.Null(date.FinalDateControl);
                Assert.Throws<ArgumentException>(() => date.BeginDateControl = date);

                // The pattern is a composite format in which {0} stands for the assigned text.
                basic.CustomFormatter.FormatPattern = "[{0}]";
                basic.Text = "x";
                Assert.Equal("[x]", basic.Text);
            }
        }

        [Fact]
        public void LabelsFormatTheirValues()
        {
            using (BasicLabel basic = new BasicLabel())
            using (NumericLabel numeric = new NumericLabel())
            using (CurrencyLabel currency = new CurrencyLabel())
            using (TimerLabel clock = new TimerLabel() { TimerInterval = 10 })
            {
                basic.Text = "Tanaka";
                // The formatter is assigned after Text, yet Text is reformatted while Value keeps
                // the raw string.
                basic.CustomFormatter = new CustomFormatter() { FormatPattern = "Hello, {0}!" };
                Assert.Equal("Hello, Tanaka!", basic.Text);
                Assert.Equal("Tanaka", basic.Value);

                // Value is set before FormatPattern and the expected Text uses the later pattern,
                // so changing the pattern reformats the current value.
                numeric.Value = 1234.5;
                numeric.FormatPattern = "#,##0.0";
                Assert.Equal("1,234.5", numeric.Text);
                currency.Value = 12;
                Assert.Equal("¤12.00", currency.Text);

                // "yyyy" keeps the assertion independent of the exact tick, and the 300 ms sleep
                // spans many 10 ms intervals before the timer is stopped.
                clock.FormatPattern = "yyyy";
                clock.TimerEnabled = true;
                Thread.Sleep(300);
                clock.TimerEnabled = false;
                Assert.Equal(DateTime.Now.Year.ToString(), clock.Text);
            }
        }

        [Fact]
        public void ValidatorsOnAbstractFormCheckTheirControls()
        {
            using (AbstractForm form = new AbstractForm())
            {
                // Validators find their target by the Name given in ControlToValidate. txtCount
                // sits inside a Panel rather than directly on the form, and range and compare
                // still judge its value, so the lookup reaches nested controls.
                BasicTextBox name = new BasicTextBox() { Name = "txtName" };
                BasicTextBox count = new BasicTextBox() { Name = "txtCount" };
                BasicListBox city = new BasicListBox() { Name = "lstCity" };
                city.Items.Add("Tokyo");
                Panel panel = new Panel();
                panel.Controls.Add(count);
                RequiredFieldValidator required = new RequiredFieldValidator() { ControlToValidate = "txtName" };
                RangeValidator range = new RangeValidator() { ControlToValidate = "txtCount", Type = ValidationDataType.Integer, MinimumValue = "1", MaximumValue = "10" };
                CompareValidator compare = new CompareValidator() { ControlToValidate = "txtCount", Type = ValidationDataType.Integer, Operator = ValidationCompareOperator.LessThan, ValueToCompare = "8" };
                RegularExpressionValidator letters = new RegularExpressionValidator() { ControlToValidate = "txtName", ValidationExpression = "[A-Za-z]+" };
                CustomValidator custom = new CustomValidator() { ControlToValidate = "txtName" };
                custom.CustomValidate += (sender, e) => e.IsValid = e.Value != "Tokyo";
                RequiredFieldValidator pick = new RequiredFieldValidator() { ControlToValidate = "lstCity" };
                // Nine controls are added but Validators is expected to hold six, one per
                // validator, so the text boxes, list box and panel are not counted.
                form.Controls.AddRange(new Control[] { name, city, panel, required, range, compare, letters, custom, pick });
                form.Show();

                Assert.Equal(6, form.Validators.Count);

                // First pass: 9 is inside 1–10, so range passes, but 9 < 8 is false, so compare
                // fails. The empty name fails required while letters and custom pass on it, and
                // pick fails with nothing selected.
                count.Text = "9";
                Assert.False(form.ValidateForm());
                Assert.False(required.IsValid);
                Assert.True(letters.IsValid);
                Assert.True(custom.IsValid);
                Assert.False(pick.IsValid);
                Assert.True(range.IsValid);
                Assert.False(compare.IsValid);

                // Second pass: "Tokyo 2" contains a run of letters, yet letters is expected to
                // fail, so the expression must match the whole text. 11 is above MaximumValue 10,
                // so range fails.
                name.Text = "Tokyo 2";
                city.SelectedIndex = 0;
                count.Text = "11";
                Assert.False(form.ValidateForm());
                Assert.True(required.IsValid);
                Assert.False(letters.IsValid);
                Assert.True(pick.IsValid);
                Assert.False(range.IsValid);

                // Third pass: every rule holds except the custom handler, which rejects exactly
                // "Tokyo"; 5 is within range and below 8.
                name.Text = "Tokyo";
                count.Text = "5";
                Assert.False(form.ValidateForm());
                Assert.False(custom.IsValid);

                // With a name made only of letters, all six validators pass.
                name.Text = "Tanaka";
                Assert.True(form.ValidateForm());
            }
        }

        [Fact]
        public void CheckBoxListFindsItems()
        {
            using (CheckBoxList list = new CheckBoxList())
            {
                // Each item gets a BasicCheckBox child at the same index, as the IsType check on
                // Controls[1] expects.
                list.Items.Add(new ListItem("Heating", 1));
                list.Items.Add(new ListItem("Cooling", 2));

                Assert.Equal("Cooling", list.Items.FindByValue(2).Text);
                Assert.Equal(1, list.Items.FindByText("Heating").Value);
                // FindByValue returns null when no item holds the value.
                Assert.Null(list.Items.FindByValue(3));
                Assert.IsType<BasicCheckBox>(list.Controls[1]);

                // Replacing an item through the indexer also updates the text of its matching
                // child control.
                list.Items[0] = new ListItem("Hot water", 3);
                Assert.Equal("Hot water", list.Controls[0].Text);
            }
        }

        [Fact]
        public void RadioButtonListFollowsClicksAndEdits()
        {
            using (Form form = new Form())
            {
                RadioButtonList list = new RadioButtonList();
                form.Controls.Add(list);
                list.Items.Add(new ListItem("Celsius", "C"));
                list.Items.Add(new ListItem("Kelvin", "K"));
                // Inserting at index 1 places Fahrenheit between the others, and its button is
                // expected at Controls[1], so items and buttons keep one order.
                list.Items.Insert(1, new ListItem("Fahrenheit", "F"));
                form.Show();

                ((RadioButton)list.Controls[1]).PerformClick();
                // Clicking the second button selects the value of the item at that index.
                Assert.Equal("F", list.SelectedValue);
                list.SelectedValue = "K";
                Assert.Equal("Kelvin", list.SelectedItem.Text);
                Assert.Equal("Fahrenheit", list.Controls[1].Text);
                // The third button's Top is twice a button's height, so the buttons are stacked
                // with no gap.
                Assert.Equal(2 * list.Controls[2].Height, list.Controls[2].Top);

                // Remove is given the item text. Afterwards the Kelvin button moves to index 1 and
                // no item keeps the value "F".
                list.Items.Remove("Fahrenheit");
                Assert.Equal("Kelvin", list.Controls[1].Text);
                Assert.Null(list.Items.FindByValue("F"));
            }
        }

        [Fact]
        public void ListViewItemComparerSortsByColumnType()
        {
            ListViewItemComparer comparer = new ListViewItemComparer();
            // Items holds one CompareTypes entry per column, so column 0 compares as strings and
            // column 1 as integers.
            comparer.Items.AddRange(new[] { CompareTypes.String, CompareTypes.Integer });
            comparer.ColumnIndex = 1;

            List<ListViewItem> items = new List<ListViewItem> { new ListViewItem(new[] { "a", "0x1F" }), new ListViewItem(new[] { "b", "0x2" }), new ListViewItem(new[] { "c", "0xA" }) };
            // The expected order b, c, a matches 0x2 = 2, 0xA = 10, 0x1F = 31 ascending, so
            // Integer comparison reads the 0x prefix as hexadecimal.
            items.Sort(comparer);
            Assert.Equal(new[] { "b", "c", "a" }, items.ConvertAll(item => item.Text));

            items = new List<ListViewItem> { new ListViewItem(new[] { "a", "10" }), new ListViewItem(new[] { "b", "9" }), new ListViewItem(new[] { "c", "100" }) };
            // The same column index is assigned again. The expected c, a, b is 100, 10, 9,
            // descending, so repeating the column reverses the direction.
            comparer.ColumnIndex = 1;
            items.Sort(comparer);
            Assert.Equal(new[] { "c", "a", "b" }, items.ConvertAll(item => item.Text));
        }

        [Fact]
        public void MarqueeScrollsItsItemsUpInOneChain()
        {
            // Rectangle is not public, so each item's position is read through reflection.
            PropertyInfo rectangle = typeof(MarqueeItem).GetProperty("Rectangle", BindingFlags.NonPublic | BindingFlags.Instance);
            // Scrolling starts off so the starting position can be read before any tick moves it.
            using (Marquee marquee = new Marquee() { Size = new Size(100, 40), ScrollEnabled = false })
            {
                marquee.Items.Add("Heat");
                marquee.Items.Add("Cool");
                Func<int, RectangleF> at = i => (RectangleF)rectangle.GetValue(marquee.Items[i], null);
                // The first item starts at Y 40, the control's height, just below the visible
                // area.
                Assert.Equal(40, at(0).Y);

                // The timer moves the items on the thread that made the control, through its messages.
                Action wait = () =>
                {
                    for (int i = 0; i < 30; i++)
                    {
                        Thread.Sleep(10);
                        Application.DoEvents();
                    }
                };
                marquee.ScrollEnabled = true;
                wait();
                marquee.ScrollEnabled = false;
                wait();
                // After scrolling runs and is stopped, the first item has moved up and the second
                // begins at the first one's Bottom.
                Assert.True(at(0).Y < 40);
                Assert.Equal(at(0).Bottom, at(1).Y);

                // A click while scrolling is off leaves it off.
                float stopped = at(0).Y;
                // OnMouseDown and OnMouseUp are protected on Control, so a left click at (5, 5) is
                // delivered through reflection.
                MouseEventArgs click = new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0);
                foreach (string handler in new[] { "OnMouseDown", "OnMouseUp" })
                {
                    typeof(Control).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(marquee, new object[] { click });
                }
                wait();
                Assert.Equal(stopped, at(0).Y);
            }
        }

        [Fact]
        public void BindableToolStripItemsFollowTheirSource()
        {
            using (CheckBox source = new CheckBox() { Checked = true })
            {
                // The separator is included so that all four bindable item kinds are checked
                // through IBindableComponent.
                ToolStripItem[] items = { new BindableToolStripButton(), new BindableToolStripMenuItem(), new BindableToolStripSeparator(), new BindableToolStripStatusLabel() };
                foreach (IBindableComponent item in items)
                {
                    // Each item's Available follows the check box's Checked, so unchecking the
                    // source must make all four report false.
                    item.DataBindings.Add("Available", source, "Checked");
                }
                source.Checked = false;
                Assert.All(items, item => Assert.False(item.Available));
            }
        }

        [Fact]
        public void ControlManagerLoadsAndSavesResource()
        {
            using (Form form = new Form() { Name = "Main" })
            {
                Button button = new Button() { Name = "btnOk", Text = "OK" };
                Label label = new Label() { Name = "lblTitle", Text = "Title" };
                form.Controls.AddRange(new Control[] { button, label });
                ControlMappingCollection mappings = new ControlMappingCollection();
                mappings.Add(new ControlMapping("btnOk", button));
                mappings.Add(new ControlMapping("lblTitle", label));

                ResourceCollection resource = new ResourceCollection();
                // Entities are keyed by form name, then control name; "Main" must match form.Name
                // for Load to find them.
                resource.Add(new ResourceEntity("Main", "lblTitle") { Text = "Titel", Visible = false });
                resource.Add(new ResourceEntity("Main", "btnOk") { Text = "Gut", Enabled = false });
                ControlManager manager = new ControlManager(mappings, resource);

                // Load writes each entity's Text, Enabled and Visible into the control mapped
                // under that name.
                manager.Load();
                Assert.Equal("Gut", button.Text);
                Assert.False(button.Enabled);
                Assert.Equal("Titel", label.Text);

                label.Text = "Edited";
                manager.Save();
                // The count stays 2, so Save updates existing entities instead of adding new ones,
                // and a key-only ResourceEntity is enough to look one up.
                Assert.Equal(2, resource.Count);
                Assert.Equal("Edited", resource.GetResourceEntity(new ResourceEntity("Main", "lblTitle")).Text);
            }
        }

        [Fact]
        public void SplashShowsOnItsOwnThreadAndCloses()
        {
            SplashForm launcher = new SplashForm();
            // ShowSplash takes the type of form to display, and Version is expected to be filled
            // once CloseSplash returns.
            launcher.ShowSplash(typeof(SplashForm));
            launcher.CloseSplash();
            Assert.False(string.IsNullOrEmpty(launcher.Version));
        }
    }
}
