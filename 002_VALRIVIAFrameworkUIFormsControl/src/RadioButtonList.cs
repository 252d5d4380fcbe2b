/*
 * Turns each ListItem of an AbstractListControl into a radio button. The base class stacks the
 * buttons and, on click, marks exactly the clicked item selected.
 */
using VALRIVIA.Framework.Configuration;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.UI.Forms.Layout;
using VALRIVIA.Framework.Util;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// ラジオボタンリスト用のコントロールです。
	/// </summary>
	public class RadioButtonList : AbstractListControl
	{
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public RadioButtonList()
		{
		}

		/// <summary>
		/// コントロールに項目を追加します。
		/// </summary>
		/// <param name="item">項目</param>
		internal override void AddControl(ListItem item)
		{
			// Tag carries the item so the base click handler can find it; Text and Enabled are
			// copied once at creation.
			BasicRadioButton button = new BasicRadioButton()
			{
				Text = item.Text,
				Enabled = item.Enabled,
				Tag = item
			};
			
			// Adding fires the base ControlAdded handler, which restacks the children and forwards
			// this button's Click.
			Controls.Add(button);
		}
	}
}
