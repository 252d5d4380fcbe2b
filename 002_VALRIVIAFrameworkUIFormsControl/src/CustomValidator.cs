using System;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// CustomValidateイベントのデータを格納する
	/// <see cref="System.EventArgs" /> のフィールドを含みます。<br />
	/// CustomValidateイベントを処理するメソッドは、
	/// <see cref="CustomValidateEventHandler" /> デリゲートを使用します。
	/// </summary>
	public class CustomValidateEventArgs : EventArgs
	{
		/// <summary>
		/// Starts as whatever the constructor is given; OnCustomValidate passes true. A handler
		/// must set false for the check to fail.
		/// </summary>
		private bool _isValid;
		private string _value;

		/// <summary>
		/// 設定した値を引数と一致するかどうかを取得･設定します。
		/// </summary>
		/// <value>値と一致する場合はtrue、一致しない場合はfalse</value>
		public bool IsValid
		{
			get { return _isValid; }
			set { _isValid = value; }
		}

		/// <summary>
		/// 判定の基準となる値を取得･設定します。
		/// </summary>
		/// <value>判定の基準値</value>
		public string Value
		{
			get { return _value; }
		}
		
		/// <summary>
		/// <see cref="CustomValidateEventArgs" /> クラスの新しい
		/// インスタンスを初期化します。
		/// </summary>
		/// <param name="value">
		/// 基準を判定するための値。
		/// </param>
		public CustomValidateEventArgs(string value, bool isValid)
		{
			_isValid = isValid;
			_value = value;
		}
	}

	/// <summary>
	/// ユーザー定義関数を使用して入力コントロールを検証します。
	/// </summary>
	public class CustomValidator : BaseValidator
	{
		#region - Field -

		private bool _validateEmptyText;
		private CustomValidateEventHandler _onCustomValidate;

		#endregion

		#region - Property -

		/// <summary>
		/// 入力コントロールが空である場合にコントロールの検証を行うかどうかを示す値を取得または設定します。
		/// </summary>
		/// <value>
		/// ユーザー定義関数の <c>CustomValidate</c> イベントを発生させる場合は <c> true </ c> 。
		/// ユーザー定義関数の <c>CustomValidate</c> イベントを発生させない場合は <c>false</ c> 。
		/// 既定値は <c>False</c> です。
		/// </value>
		public bool ValidateEmptyText
		{
			get { return _validateEmptyText; }
			set { _validateEmptyText = value; }
		}

		#endregion

		#region - Event -

		/// <summary>
		/// カスタム検証ルーチンを実行するイベントを表します。
		/// </summary>
		public event CustomValidateEventHandler CustomValidate
		{
			add { _onCustomValidate += value; }
			remove { _onCustomValidate -= value; }
		}
		
		#endregion
		#region - Constructor -

		public CustomValidator()
		{
			_validateEmptyText = false;
		}

		#endregion
		#region - Method -

		protected virtual bool OnCustomValidate(string value)
		{
			// All handlers share one args object, so the last handler to write IsValid decides.
			// With no handler, the value passes.
			CustomValidateEventArgs args = new CustomValidateEventArgs(value, true);
			if ( _onCustomValidate != null )
			{
				_onCustomValidate(this, args);
				return args.IsValid;
			}
			return true;
		}

		protected override bool EvaluateIsValid()
		{
			// If ControlToValidate is empty, the event still runs with an empty string.
			string empty = string.Empty;
			string controlToValidate = this.ControlToValidate;
			if ( controlToValidate.Length > 0 )
			{
				empty = this.GetControlValidationValue(controlToValidate);
				// A null value (control or property not found) or blank text passes without
				// raising the event, unless ValidateEmptyText is true. With ValidateEmptyText, the
				// handler can receive null.
				if ( (( empty == null ) || ( empty.Trim().Length == 0 )) && !this.ValidateEmptyText )
				{
					return true;
				}
			}
			return this.OnCustomValidate(empty);
		}
		
		#endregion
	}
}
