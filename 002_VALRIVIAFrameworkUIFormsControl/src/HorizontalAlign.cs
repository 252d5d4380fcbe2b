namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 水平方向の配置を指定します。
	/// </summary>
	public enum HorizontalAlign
	{
		/// <summary>左揃え</summary>
		Left,
		/// <summary>中央揃え</summary>
		Center,
		/// <summary>右揃え</summary>
		Right,
	}
}
