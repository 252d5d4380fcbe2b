namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 文字数の数え方を指定します。
	/// </summary>
	public enum LengthUnit
	{
		/// <summary>文字単位</summary>
		Char,
		/// <summary>バイト単位</summary>
		Byte,
	}
}
