/*
 * Extends ListView with one designer-visible setting, SaveColumnWidth, which stores and returns
 * the flag it is given; the class itself takes no action on it.
 */
using System.Drawing;
using VALRIVIA.Framework.Configuration;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.UI.Forms.Layout;
using VALRIVIA.Framework.Util;
using System.ComponentModel;
using System.Data.SqlTypes;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// リストビュー用の基底クラスです。
	/// </summary>
	[ToolboxBitmap(typeof(ListView))]
	public class AbstractListView : ListView, IControl
	{
		/// <summary>
		/// Off by default, matching the DefaultValue attribute on the property.
		/// </summary>
		private bool _saveColumnWidth = false;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public AbstractListView()
		{
		}

		/// <summary>
		/// カラム幅の読み込み及び保存を行うかどうかを示す値を取得または設定します。
		/// </summary>
		[DefaultValue(false)]
		[Category("フレームワーク拡張")]
		[Description("カラム幅の読み込み及び保存を行うかどうかを示す値を取得または設定します。")]
		public bool SaveColumnWidth 
		{
			get { return _saveColumnWidth; } 
			set { _saveColumnWidth = value; }
		}
	}
}
