using VALRIVIA.Framework.Configuration;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.UI.Forms.Layout;
using VALRIVIA.Framework.Util;
using System.Data.SqlTypes;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// ユーザー定義リストビューです。
	/// </summary>
	public class BasicListView : AbstractListView
	{
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public BasicListView()
		{
		}
	}
}
