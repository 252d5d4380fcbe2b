using System.Collections.Generic;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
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
                numeric.Text = "abc";
                Assert.Equal("abc", numeric.Text);

                currency.Text = "12";
                Assert.Equal("¤12.00", currency.Text);

                date.DateTimeFormatter.FormatPattern = "yyyy/MM/dd";
                date.Text = "Jan 31 2009";
                Assert.Equal("2009/01/31", date.Text);

                basic.CustomFormatter.FormatPattern = "[{0}]";
                basic.Text = "x";
                Assert.Equal("[x]", basic.Text);
            }
        }

        [Fact]
        public void ValidatorsOnAbstractFormCheckTheirControls()
        {
            using (AbstractForm form = new AbstractForm())
            {
                BasicTextBox name = new BasicTextBox() { Name = "txtName" };
                BasicTextBox count = new BasicTextBox() { Name = "txtCount" };
                Panel panel = new Panel();
                panel.Controls.Add(count);
                RequiredFieldValidator required = new RequiredFieldValidator() { ControlToValidate = "txtName" };
                RangeValidator range = new RangeValidator() { ControlToValidate = "txtCount", Type = ValidationDataType.Integer, MinimumValue = "1", MaximumValue = "10" };
                CompareValidator compare = new CompareValidator() { ControlToValidate = "txtCount", Type = ValidationDataType.Integer, Operator = ValidationCompareOperator.LessThan, ValueToCompare = "8" };
                form.Controls.AddRange(new Control[] { name, panel, required, range, compare });
                form.Show();

                Assert.Equal(3, form.Validators.Count);

                count.Text = "9";
                Assert.False(form.ValidateForm());
                Assert.False(required.IsValid);
                Assert.True(range.IsValid);
                Assert.False(compare.IsValid);

                name.Text = "Tanaka";
                count.Text = "11";
                Assert.False(form.ValidateForm());
                Assert.True(required.IsValid);
                Assert.False(range.IsValid);

                count.Text = "5";
                Assert.True(form.ValidateForm());
            }
        }

        [Fact]
        public void CheckBoxListFindsItems()
        {
            using (CheckBoxList list = new CheckBoxList())
            {
                list.Items.Add(new ListItem("Heating", 1));
                list.Items.Add(new ListItem("Cooling", 2));

                Assert.Equal("Cooling", list.Items.FindByValue(2).Text);
                Assert.Equal(1, list.Items.FindByText("Heating").Value);
                Assert.Null(list.Items.FindByValue(3));
                Assert.IsType<BasicCheckBox>(list.Controls[1]);
            }
        }

        [Fact]
        public void ListViewItemComparerSortsIntegersAndHex()
        {
            ListViewItemComparer comparer = new ListViewItemComparer(0, SortOrder.Ascending, CompareTypes.Integer);
            comparer.Items.Add(CompareTypes.Integer);

            List<ListViewItem> items = new List<ListViewItem> { new ListViewItem("0x1F"), new ListViewItem("0x2"), new ListViewItem("0xA") };
            items.Sort(comparer);
            Assert.Equal(new[] { "0x2", "0xA", "0x1F" }, items.ConvertAll(item => item.Text));

            items = new List<ListViewItem> { new ListViewItem("10"), new ListViewItem("9"), new ListViewItem("100") };
            comparer.Order = SortOrder.Descending;
            items.Sort(comparer);
            Assert.Equal(new[] { "100", "10", "9" }, items.ConvertAll(item => item.Text));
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
                resource.Add(new ResourceEntity("Main", "lblTitle") { Text = "Titel", Visible = false });
                resource.Add(new ResourceEntity("Main", "btnOk") { Text = "Gut", Enabled = false });
                ControlManager manager = new ControlManager(mappings, resource);

                manager.Load();
                Assert.Equal("Gut", button.Text);
                Assert.False(button.Enabled);
                Assert.Equal("Titel", label.Text);

                label.Text = "Edited";
                manager.Save();
                Assert.Equal(2, resource.Count);
                Assert.Equal("Edited", resource.GetResourceEntity(new ResourceEntity("Main", "lblTitle")).Text);
            }
        }

        [Fact]
        public void SplashShowsOnItsOwnThreadAndCloses()
        {
            SplashForm launcher = new SplashForm();
            launcher.ShowSplash(typeof(SplashForm));
            launcher.CloseSplash();
            Assert.False(string.IsNullOrEmpty(launcher.Version));
        }
    }
}
