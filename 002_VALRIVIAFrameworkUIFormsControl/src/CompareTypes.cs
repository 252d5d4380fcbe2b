namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// リストビューの列の比較方法を指定します。
	/// </summary>
	public enum CompareTypes
	{
		/// <summary>文字列</summary>
		String,
		/// <summary>整数(0x で始まる16進数を含む)</summary>
		Integer,
		/// <summary>日時</summary>
		DateTime,
		/// <summary>比較しない(IP アドレス)</summary>
		IP,
	}
}
