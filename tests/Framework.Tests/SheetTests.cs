/*
 * Tests BasicSheet sorting, value setting, drag-and-drop range events, cloning and resource
 * loading on a small grid of two columns and three rows. UnitSheet gives every test the same
 * starting data and exposes the grid's protected header-click and drop handlers, so tests trigger
 * them without user input. Each test then checks cell texts, values, header captions or raised
 * event data.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelleSheet;
using GrapeCity.Win.ElTabelleSheet.Editors;
using VALRIVIA.Framework.Globalization.Localizer;
using VALRIVIA.Framework.UI.Forms.Control;
using Xunit;

namespace Framework.Tests
{
    public class SheetTests
    {
        /// <summary>Reaches the sheet's header-click and drop handlers as the grid's own events do.</summary>
        private class UnitSheet : BasicSheet
        {
            /// <summary>
            /// Row r gets the r-th letter of "bca" and the r-th power, so the rows read b/16, c/4,
            /// a/9.
            /// </summary>
            public UnitSheet()
            {
                Name = "shtUnits";
                Data = new SheetData("cols=2;rows=3;edit=text;merge=0,0,1,0");
                object[] powers = { 16, 4, 9 };
                for (int row = 0; row < powers.Length; row++)
                {
                    SetText(0, row, "bca"[row].ToString());
                    SetValue(1, row, powers[row]);
                }
            }

            public void ClickHeader(int column)
            {
                // The column comes first and row 0 is the header row.
                ColumnHeaderClick(this, new ClickEventArgs(column, 0));
            }

            public void Drop(AbstractSheet source)
            {
                // DragDropRangeItem has no public constructor, so it is created through reflection
                // from the source sheet and its selected rows, then wrapped in a DataObject.
                object item = Activator.CreateInstance(typeof(DragDropRangeItem), BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { source, source.GetSelectedRows() }, null);
                OnDragDrop(new DragEventArgs(new DataObject(item), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy));
            }

            public string Column(int column)
            {
                // Joins a column's three cells top to bottom so one assertion checks the whole
                // order.
                return GetText(column, 0) + GetText(column, 1) + GetText(column, 2);
            }
        }

        [Fact]
        public void HeaderClickSortsThroughColumnCompareAndKeepsMerges()
        {
            UnitSheet sheet = new UnitSheet();
            // The first click on column 1 sorts ascending to 4, 9, 16. The second reverses this to
            // 16, 9, 4, which leaves column 0 as b, a, c. The click on column 0 then sorts those
            // to "abc".
            sheet.ClickHeader(1);
            Assert.Equal("4916", sheet.Column(1));
            sheet.ClickHeader(1);
            Assert.Equal("1694", sheet.Column(1));
            sheet.ClickHeader(0);
            Assert.Equal("abc", sheet.Column(0));
            // After three sorts the header still has exactly one merge block.
            Assert.Single(sheet.ColumnHeaders.GetMergeBlocks());

            // With sorting off, a header click leaves the rows as they were.
            sheet.SortEnabled = false;
            sheet.ClickHeader(1);
            Assert.Equal("abc", sheet.Column(0));
        }

        [Fact]
        public void SetValueGivesComboCellsTheEnumNumber()
        {
            UnitSheet sheet = new UnitSheet();
            SuperiorComboEditor combo = new SuperiorComboEditor();
            combo.Items.Add(new ComboItem(0, null, "Mon", "", 1));
            sheet.Columns[0].Editor = combo;

            // Monday is 1 as a number, and column 0's combo item carries value 1, so that cell
            // stores 1 and shows "Mon". Column 1 has no combo and keeps the enum itself.
            sheet.SetValue(0, 0, DayOfWeek.Monday);
            sheet.SetValue(1, 0, DayOfWeek.Monday);
            Assert.Equal(1, sheet.GetValue(0, 0));
            Assert.Equal("Mon", sheet.GetText(0, 0));
            Assert.Equal(DayOfWeek.Monday, sheet.GetValue(1, 0));
        }

        [Fact]
        public void DropFromAnotherSheetRaisesDragDropRange()
        {
            UnitSheet source = new UnitSheet(), target = new UnitSheet();
            // Position takes the column first, so row 1 is active and becomes the dropped range's
            // TopRow.
            source.ActivePosition = new Position(0, 1);
            DragDropRangeEventArgs dropped = null;
            target.DragDropRange += (sender, e) => dropped = e;

            // No event is raised while AllowDragDropRange is false, nor when a sheet drops onto
            // itself after it is allowed.
            target.Drop(source);
            Assert.Null(dropped);

            target.AllowDragDropRange = true;
            target.Drop(target);
            Assert.Null(dropped);
            target.Drop(source);
            Assert.Same(source, dropped.Item.Sheet);
            Assert.Equal(1, dropped.Item.Range[0].TopRow);
        }

        [Fact]
        public void CloneCopiesLayoutAndTexts()
        {
            UnitSheet sheet = new UnitSheet();
            sheet.ColumnHeaders[1, 0].Caption = "Power";
            // The clone is taken before the original cell changes and still reads "b", so it holds
            // its own texts, header caption and row count.
            BasicSheet clone = sheet.Clone();
            sheet.SetText(0, 0, "x");

            Assert.Equal("Power", clone.ColumnHeaders[1, 0].Caption);
            Assert.Equal(3, clone.MaxRows);
            Assert.Equal("b", clone.GetText(0, 0));
            Assert.Equal("9", clone.GetText(1, 2));
        }

        [Fact]
        public void ControlManagerLoadsGridTextsThroughThePlugIn()
        {
            using (Form form = new Form() { Name = "Main" })
            {
                UnitSheet sheet = new UnitSheet();
                form.Controls.Add(sheet);
                ControlMappingCollection mappings = new ControlMappingCollection();
                mappings.Add(new ControlMapping(sheet.Name, sheet));
                ResourceCollection resource = new ResourceCollection();
                // The last two key parts address the grid. "H1","0" sets column 1's header
                // caption, "0","2" sets the cell at column 0 row 2, and "1","*" covers all of
                // column 1, hiding it and setting its text editor's MaxLength.
                resource.Add(new ResourceEntity("Main", "shtUnits", "H1", "0") { Text = "Power" });
                resource.Add(new ResourceEntity("Main", "shtUnits", "0", "2") { Text = "Unit A" });
                resource.Add(new ResourceEntity("Main", "shtUnits", "1", "*") { Visible = false, MaxLength = 4 });

                new ControlManager(mappings, resource).Load();
                Assert.Equal("Power", sheet.ColumnHeaders[1, 0].Caption);
                Assert.Equal("Unit A", sheet.GetText(0, 2));
                Assert.True(sheet.Columns[1].Hidden);
                Assert.Equal(4, ((TextEditor)sheet.Columns[1].Editor).MaxLength);
            }
        }
    }
}
