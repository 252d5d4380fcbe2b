// A caller's use of the VALRIVIA control library on one form: formatted text boxes and labels, the
// validators, the list controls, the marquee, the bindable tool-strip items and two grids (BasicSheet).
using System;
using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelleSheet;
using VALRIVIA.Framework.Globalization.Localizer;
using VALRIVIA.Framework.UI.Forms;
using VALRIVIA.Framework.UI.Forms.Control;

namespace ControlsExample
{
    /// <summary>
    /// Builds the whole window in code in its constructor; the fields are the controls that the
    /// click and drop handlers read later.
    /// </summary>
    public class MainForm : AbstractForm
    {
        private readonly BasicTextBox txtName = new BasicTextBox { Name = "txtName" };
        private readonly NumericTextBox txtCount = new NumericTextBox { Name = "txtCount" };
        private readonly CurrencyTextBox txtPrice = new CurrencyTextBox { Name = "txtPrice" };
        private readonly DateTimeTextBox txtBegin = new DateTimeTextBox { Name = "txtBegin" }, txtFinal = new DateTimeTextBox { Name = "txtFinal" };
        private readonly BasicLabel lblResult = new BasicLabel(), lblHello = new BasicLabel(), lblChoice = new BasicLabel();
        private readonly NumericLabel lblCount = new NumericLabel();
        private readonly CurrencyLabel lblTotal = new CurrencyLabel();
        private readonly DateTimeLabel lblBegin = new DateTimeLabel();
        private readonly TimerLabel lblClock = new TimerLabel { TimerInterval = 1000 };
        private readonly CheckBoxList chkUses = new CheckBoxList();
        private readonly RadioButtonList rdoUnit = new RadioButtonList();
        private readonly BasicListBox lstCities = new BasicListBox { Name = "lstCities" };
        private readonly BasicListView lvUnits = new BasicListView { View = View.Details, FullRowSelect = true };
        /// <summary>
        /// This grid is the drag source; only shtPicked also sets AllowDrop, which makes it the
        /// drop target.
        /// </summary>
        private readonly BasicSheet shtUnits = new BasicSheet { Name = "shtUnits", AllowDragDropRange = true };
        private readonly BasicSheet shtPicked = new BasicSheet { Name = "shtPicked", AllowDragDropRange = true, AllowDrop = true };
        /// <summary>
        /// A plain check box whose Checked state drives the Save items through the bindings below.
        /// </summary>
        private readonly CheckBox chkSave = new CheckBox { Text = "Saving allowed", Checked = true };

        public MainForm()
        {
            Name = "ControlsExample";
            Text = "VALRIVIA controls";
            ClientSize = new Size(1000, 680);

            // Menu, tool bar and status bar: the Save items are enabled through bindings to the check box,
            // the status label shows the name as it is typed.
            BindableToolStripMenuItem mnuSave = new BindableToolStripMenuItem { Text = "Save" };
            BindableToolStripButton btnSave = new BindableToolStripButton { Text = "Save" }, btnClone = new BindableToolStripButton { Text = "Clone grid" };
            BindableToolStripSeparator separator = new BindableToolStripSeparator();
            BindableToolStripStatusLabel stsName = new BindableToolStripStatusLabel();
            // Each binding copies chkSave.Checked into the item whenever it changes, so unticking
            // the box disables both Save items and hides the separator.
            mnuSave.DataBindings.Add("Enabled", chkSave, "Checked");
            btnSave.DataBindings.Add("Enabled", chkSave, "Checked");
            separator.DataBindings.Add("Available", chkSave, "Checked");
            stsName.DataBindings.Add("Text", txtName, "Text");
            MenuStrip menu = new MenuStrip();
            menu.Items.Add(new ToolStripMenuItem("File", null, mnuSave));
            ToolStrip tools = new ToolStrip();
            tools.Items.AddRange(new ToolStripItem[] { btnSave, separator, btnClone });
            StatusStrip status = new StatusStrip();
            status.Items.Add(stsName);
            // Docking goes from the last added control back to the first, so the menu takes the
            // top edge first, the tool strip sits under it and the status strip takes the bottom.
            Controls.AddRange(new Control[] { tools, menu, status });

            // Input, checked by the validators when Check or Save is clicked.
            Caption("Name", 10, 63); At(txtName, 85, 60, 180);
            Caption("Count", 10, 93); At(txtCount, 85, 90, 180);
            Caption("Price", 10, 123); At(txtPrice, 85, 120, 180);
            Caption("From", 10, 153); At(txtBegin, 85, 150, 180);
            Caption("To", 10, 183); At(txtFinal, 85, 180, 180);
            // Both date boxes share one pattern, which is the same form as the since dates, such
            // as 2011/04/01.
            txtBegin.DateTimeFormatter.FormatPattern = txtFinal.DateTimeFormatter.FormatPattern = "yyyy/MM/dd";
            txtBegin.FinalDateControl = txtFinal;
            txtFinal.BeginDateControl = txtBegin;
            At(chkSave, 85, 208, 180);
            BasicButton btnCheck = new BasicButton { Name = "btnCheck" };
            // At returns the placed control, so the Click handler can be hooked in the same
            // statement.
            At(btnCheck, 85, 235, 100, 25).Click += Check;
            // Save has no handler of its own here; a click on it from the tool strip or the menu
            // runs the same checks and output as the Check button.
            btnSave.Click += Check;
            mnuSave.Click += Check;
            At(lblResult, 10, 265, 260, 80).ForeColor = Color.DarkRed;
            // Validators are placed as controls and name their targets by string, so changing a
            // field's Name breaks the link. txtName gets two rules here and a third one below.
            Controls.AddRange(new Control[] {
                new RequiredFieldValidator { ControlToValidate = "txtName", ErrorMessage = "Enter a name." },
                new RegularExpressionValidator { ControlToValidate = "txtName", ValidationExpression = "[A-Za-z ]+", ErrorMessage = "A name has letters and spaces only." },
                new RangeValidator { ControlToValidate = "txtCount", Type = ValidationDataType.Integer, MinimumValue = "1", MaximumValue = "100", ErrorMessage = "Count is a whole number from 1 to 100." },
                new CompareValidator { ControlToValidate = "txtFinal", ControlToCompare = "txtBegin", Type = ValidationDataType.Date, Operator = ValidationCompareOperator.GreaterThanEqual, ErrorMessage = "'To' comes before 'From'." },
                new RequiredFieldValidator { ControlToValidate = "lstCities", ErrorMessage = "Pick a city." } });
            CustomValidator notCity = new CustomValidator { ControlToValidate = "txtName", ErrorMessage = "A name may not be a city." };
            // Contains compares whole items by equality with e.Value, so a value of "Tokyo" is
            // rejected while "tokyo" passes.
            notCity.CustomValidate += (sender, e) => e.IsValid = !lstCities.Items.Contains(e.Value);
            Controls.Add(notCity);

            // Output labels, each with its own format.
            Caption("Hello", 10, 350); At(lblHello, 85, 350, 180);
            Caption("Count", 10, 375); At(lblCount, 85, 375, 180);
            Caption("Total", 10, 400); At(lblTotal, 85, 400, 180);
            Caption("Starts", 10, 425); At(lblBegin, 85, 425, 180);
            Caption("Clock", 10, 450); At(lblClock, 85, 450, 180);
            lblHello.CustomFormatter.FormatPattern = "Hello, {0}!";
            lblCount.FormatPattern = "#,##0";
            lblBegin.FormatPattern = "dddd d MMMM yyyy";
            lblBegin.Value = DateTime.Today;
            lblClock.FormatPattern = "HH:mm:ss";
            Shown += (sender, e) => lblClock.TimerEnabled = true;

            // Lists: ticks, one choice, a city and a list view sorted by the clicked column's type.
            Caption("Uses", 290, 60); At(chkUses, 290, 80, 150, 80);
            Caption("Unit", 450, 60); At(rdoUnit, 450, 80, 140, 60);
            // The use values are the integers 1 to 3 and the unit values are the codes C and F.
            // ShowChoice looks up the uses by text and the unit by value.
            chkUses.Items.AddRange(new[] { new ListItem("Heating", 1), new ListItem("Cooling", 2), new ListItem("Hot water", 3) });
            rdoUnit.Items.AddRange(new[] { new ListItem("Celsius", "C"), new ListItem("Fahrenheit", "F") });
            At(lstCities, 290, 170, 150, 80);
            lstCities.Items.AddRange(new object[] { "Sapporo", "Tokyo", "Osaka", "Fukuoka" });
            BasicButton btnChoice = new BasicButton { Name = "btnChoice" };
            At(btnChoice, 450, 170, 140, 25).Click += ShowChoice;
            At(lblChoice, 290, 255, 300, 40);
            At(lvUnits, 290, 300, 300, 170);
            lvUnits.Columns.Add("Unit", 110);
            lvUnits.Columns.Add("Power", 70);
            lvUnits.Columns.Add("Since", 90);
            ListViewItemComparer comparer = new ListViewItemComparer();
            // One compare type per column, by index: Unit as text, Power as whole numbers and
            // Since as dates.
            comparer.Items.AddRange(new[] { CompareTypes.String, CompareTypes.Integer, CompareTypes.DateTime });
            lvUnits.ListViewItemSorter = comparer;
            // Setting ColumnIndex alone does not reorder the items, so Sort is called after it. As
            // numbers, 4 < 8 < 12 < 16; as text, "12" < "16" < "4" < "8".
            lvUnits.ColumnClick += (sender, e) => { comparer.ColumnIndex = e.Column; lvUnits.Sort(); };

            // Grids: the header click sorts, a row dragged out of the units grid and dropped on the second
            // one is copied there, Clone grid opens a copy. Header and unit texts come from the resource.
            At(shtUnits, 610, 60, 380, 150);
            Caption("Drag a row out of the grid above, drop it below", 610, 215);
            At(shtPicked, 610, 235, 380, 120);
            // Three columns and four rows, one row for each entry of powers and since below.
            shtUnits.Data = new SheetData("cols=3;rows=4;widths=150|80|100;edit=text|number(0,99,0)|text;select=row");
            // Starts with no rows; the drop handler adds one row for each dropped row.
            shtPicked.Data = new SheetData("cols=3;rows=0;widths=150|80|100");
            shtUnits.DragDropStartArea.AddRange(new[] { SheetArea.Cell, SheetArea.RowHeader });
            int[] powers = { 16, 8, 12, 4 };
            string[] since = { "2011/04/01", "2009/10/01", "2012/01/15", "2008/06/30" };
            // Column 0 is left empty here. The Unit A to D texts reach the grid through the
            // resource entries at the end, while the list view gets them directly.
            for (int row = 0; row < powers.Length; row++)
            {
                shtUnits.SetValue(1, row, powers[row]);
                shtUnits.SetText(2, row, since[row]);
                lvUnits.Items.Add(new ListViewItem(new[] { "Unit " + (char)('A' + row), powers[row].ToString(), since[row] }));
            }
            shtPicked.DragDropRange += (sender, e) =>
            {
                // A drop can carry several ranges, and every row of each one is appended at the
                // end of shtPicked, wherever it was dropped.
                foreach (Range range in e.Item.Range)
                    for (int row = range.TopRow; row <= range.BottomRow; row++)
                    {
                        // MaxRows++ yields the old count as the new row's index: on an empty grid
                        // the first row goes to 0 and the count becomes 1.
                        int to = shtPicked.MaxRows++;
                        // Every column is copied by value from the sheet the drag came from, which
                        // is read from e.Item.Sheet rather than assumed to be shtUnits.
                        for (int col = 0; col < shtPicked.MaxColumns; col++)
                            shtPicked.SetValue(col, to, ((BasicSheet)e.Item.Sheet).GetValue(col, row));
                    }
            };
            btnClone.Click += (sender, e) =>
            {
                // The copy is a separate grid. It is shown in a form owned by this one, so that
                // form stays in front of this one and closes with it.
                BasicSheet copy = shtUnits.Clone();
                copy.Dock = DockStyle.Fill;
                new Form { Text = "Clone of the units grid", ClientSize = shtUnits.Size, Controls = { copy } }.Show(this);
            };

            Marquee marquee = new Marquee { BackColor = Color.White, Padding = new Padding(10) };
            At(marquee, 10, 480, 980, 170);
            marquee.Items.Add("Heat pumps take their heat from the outdoor air.");
            marquee.Items.Add(new MarqueeItem("Plan heating and cooling for every hour of the year.") { Alignment = HorizontalAlign.Center, ForeColor = Color.Navy });
            marquee.Items.Add(new MarqueeItem(SystemIcons.Information.ToBitmap()) { Alignment = HorizontalAlign.Right });

            // The texts of the grids and buttons, as a program's resource file would give them.
            ResourceCollection resource = new ResourceCollection();
            // Both grids get the same headings, because dropped rows keep the same three columns.
            string[] heads = { "Unit", "Power (kW)", "In use since" };
            for (int col = 0; col < heads.Length; col++)
            {
                // Entries are keyed by the form's Name, set at the top of the constructor, and
                // then by the control name. Headers use H0 to H2 with 0, and unit texts use 0 with
                // the row number.
                resource.Add(new ResourceEntity(Name, "shtUnits", "H" + col, "0") { Text = heads[col] });
                resource.Add(new ResourceEntity(Name, "shtPicked", "H" + col, "0") { Text = heads[col] });
            }
            for (int row = 0; row < powers.Length; row++)
                resource.Add(new ResourceEntity(Name, "shtUnits", "0", row.ToString()) { Text = "Unit " + (char)('A' + row) });
            // The two buttons get their captions only from these entries.
            resource.Add(new ResourceEntity(Name, "btnCheck") { Text = "Check" });
            resource.Add(new ResourceEntity(Name, "btnChoice") { Text = "Show choice" });
            ControlMappingCollection mappings = new ControlMappingCollection();
            foreach (Control control in new Control[] { shtUnits, shtPicked, btnCheck, btnChoice })
                mappings.Add(new ControlMapping(control.Name, control));
            // Runs last, once the form's Name and every mapped control are in place.
            new ControlManager(mappings, resource).Load();
        }

        /// <summary>
        /// Places a control, adds it to the form and returns it for chaining; the height defaults
        /// to 23, one text-box row.
        /// </summary>
        private Control At(Control control, int x, int y, int width, int height = 23)
        {
            control.SetBounds(x, y, width, height);
            Controls.Add(control);
            return control;
        }

        private void Caption(string text, int x, int y)
        {
            At(new Label { Text = text, AutoSize = true }, x, y, 70);
        }

        private void Check(object sender, EventArgs e)
        {
            // The boxes format what is assigned to Text, so the typed text is handed back once.
            foreach (Control box in new Control[] { txtCount, txtPrice, txtBegin, txtFinal })
                box.Text = box.Text;
            if (!ValidateForm())
            {
                // On failure, lists the message of every validator whose IsValid is false, one per
                // line, and leaves the output labels unchanged.
                lblResult.Text = string.Join(Environment.NewLine, Validators.FindAll(v => !v.IsValid).ConvertAll(v => v.ErrorMessage).ToArray());
                return;
            }
            lblResult.Text = "All fields are valid.";
            lblHello.Text = txtName.Text;
            lblCount.Value = Convert.ToDouble(txtCount.NumericFormatter.Parse(txtCount.Text));
            // The total is the count times the parsed price: a count of 12 and a price of 250 give
            // 3000.
            lblTotal.Value = lblCount.Value * Convert.ToDouble(txtPrice.CurrencyFormatter.Parse(txtPrice.Text));
            // When Parse returns null, today's date is used instead.
            lblBegin.Value = (DateTime)(txtBegin.DateTimeFormatter.Parse(txtBegin.Text) ?? DateTime.Today);
        }

        private void ShowChoice(object sender, EventArgs e)
        {
            string uses = "";
            // Each box in chkUses.Controls is matched to its ListItem by its caption, so ticking
            // Heating and Hot water gives "1 3 ".
            foreach (CheckBox box in chkUses.Controls)
                if (box.Checked)
                    uses += chkUses.Items.FindByText(box.Text).Value + " ";
            // A null result shows as "-"; with no city selected, SelectedItem is null and prints
            // as nothing.
            ListItem unit = rdoUnit.Items.FindByValue(rdoUnit.SelectedValue);
            lblChoice.Text = string.Format("Uses: {0}  Unit: {1}  City: {2}", uses, unit == null ? "-" : unit.Text, lstCities.SelectedItem);
        }

        /// <summary>
        /// WinForms, and the drag and drop between the grids, need the UI thread in a
        /// single-threaded apartment.
        /// </summary>
        [STAThread]
        private static void Main()
        {
            Application.Run(new MainForm());
        }
    }
}
