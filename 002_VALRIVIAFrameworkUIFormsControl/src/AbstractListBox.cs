using System;
using System.Drawing;
using VALRIVIA.Framework.Configuration;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.UI.Forms.Layout;
using VALRIVIA.Framework.Util;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// リストボックス用の基底クラスです。
	/// </summary>
	[Serializable]
	[ToolboxBitmap(typeof(ListBox))]
	[ValidationProperty("SelectedItem")]
	abstract public class AbstractListBox : ListBox, IControl
	{
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		protected AbstractListBox()
		{
		}
	}
}
