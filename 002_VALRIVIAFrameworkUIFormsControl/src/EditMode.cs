namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// テキストボックスの編集モードを指定します。
	/// </summary>
	public enum EditMode
	{
		/// <summary>挿入</summary>
		Insert,
		/// <summary>上書き</summary>
		Overwrite,
	}
}
