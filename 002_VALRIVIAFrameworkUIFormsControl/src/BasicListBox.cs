using System.Windows.Forms;
using VALRIVIA.Framework.Configuration;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.UI.Forms.Layout;
using VALRIVIA.Framework.Util;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// ユーザー定義リストボックスです。
	/// </summary>
	public class BasicListBox : AbstractListBox
	{
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public BasicListBox()
		{
		}
	}
}
