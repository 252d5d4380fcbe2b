namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 入力可能なスペースの種類を指定します。
	/// </summary>
	public enum AllowSpace
	{
		/// <summary>入力できない</summary>
		None,
		/// <summary>半角スペースのみ</summary>
		Narrow,
		/// <summary>全角スペースのみ</summary>
		Wide,
		/// <summary>半角と全角</summary>
		Both,
	}
}
