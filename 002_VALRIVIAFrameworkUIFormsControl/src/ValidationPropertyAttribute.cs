using System;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 指定したコントロールを、検証対象コントロールとして識別するのに使用します。
	/// コントロールが検証コントロールで検証できるかどうかは、
	/// このクラスの有無によって判断されます。<br />
	/// コントロールのデータバインディングを適用するときにコントロールを認識するのにも使用されます。
	/// </summary>
	public class ValidationPropertyAttribute : System.Attribute
	{
		/// <summary>
		/// Name of the property BaseValidator reads. If it is null, GetValidationProperty returns
		/// null and the control cannot be validated.
		/// </summary>
		private string _name;

		/// <summary>
		/// 検証値の取得に使用される
		/// プロパティの名前を取得します。
		/// </summary>
		/// <returns>
		/// コントロールの検証対象値を表す
		/// プロパティ名を表す文字列。
		/// </returns>
		public string Name
		{
			get { return _name; }
		}

		/// <summary>
		/// <see cref="ValidationPropertyAttribute" />クラスの新しいインスタンスを初期化します。
		/// </summary>
		/// <param name="name">検証値の取得に使用できるプロパティの名前。</param>
		public ValidationPropertyAttribute(string name)
		{
			_name = name;
		}
	}
}
