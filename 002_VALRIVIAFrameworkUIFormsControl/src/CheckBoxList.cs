/*
 * Turns each ListItem of an AbstractListControl into a check box, which the base class stacks and
 * tracks for selection.
 */
using System.Drawing;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// チェックボックスリスト用のコントロールです。
	/// </summary>
	[ToolboxBitmap(typeof(CheckedListBox))]
	public class CheckBoxList : AbstractListControl
	{
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public CheckBoxList()
		{
		}

		/// <summary>
		/// コントロールに項目を追加します。
		/// </summary>
		/// <param name="item">項目</param>
		internal override void AddControl(ListItem item)
		{
			// Tag links the box back to its item so the base click handler can mark that item
			// selected; Text and Enabled are copied only once, here.
			BasicCheckBox checkBox = new BasicCheckBox()
			{
				Text = item.Text,
				Enabled = item.Enabled,
				Tag = item
			};

			Controls.Add(checkBox);
		}
	}
}
