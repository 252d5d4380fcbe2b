/*
 * Date-editing text box that uses a DateTimeFormatter and can be linked either to a start-date box
 * or to an end-date box, but never to both at once.
 */
using System;
using System.ComponentModel;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.Globalization.Formatter;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 日付を編集するテキストボックスです。
	/// </summary>
	public class DateTimeTextBox : AbstractTextBox
	{
		#region - Filed -

		private DateTimeTextBox _beginDateControl;
		private DateTimeTextBox _finalDateControl;
		
		#endregion
		#region - Property -

		/// <summary>
		///  登録されている入力フォーマッタを取得します。
		/// </summary>
		/// <seealso cref="DateTimeFormatter"/>
		[Category("フレームワーク拡張"), Browsable(true)]
		public DateTimeFormatter DateTimeFormatter
		{
			get { return (DateTimeFormatter)this.Formatter; }
		}

		/// <summary>
		/// 関連付けを行う始期日を持つコントロールを取得･設定します。
		/// </summary>
		public DateTimeTextBox BeginDateControl
		{
			get { return _beginDateControl; }
			set
			{
				// Linking a box to itself throws ArgumentException.
				if ( this.Equals(value) )
				{
					throw new ArgumentException();
				}
				_beginDateControl = value;
				// A non-null start link clears the end link, so at most one link is held; setting
				// null leaves the other link unchanged.
				if ( value != null )
				{
					_finalDateControl = null;
				}
			}
		}

		/// <summary>
		/// 関連付けを行う終期日を持つコントロールを取得･設定します。
		/// </summary>
		public DateTimeTextBox FinalDateControl
		{
			get { return _finalDateControl; }
			set
			{
				if ( this.Equals(value) )
				{
					throw new ArgumentException();
				}
				_finalDateControl = value;
				// Mirrors BeginDateControl: a non-null end link clears the start link.
				if ( value != null )
				{
					_beginDateControl = null;
				}
			}
		}

		#endregion
		#region - Constructor -

		/// <summary>
		/// インスタンスを生成します。
		/// </summary>
		public DateTimeTextBox()
		{
		}

		#endregion
		#region - Override -
		#endregion
		#region - Protected Method -
		/// <summary>
		/// Called from the AbstractTextBox constructor before this class's constructor body runs,
		/// so it must not depend on instance fields.
		/// </summary>
		protected override IFormatter CreateFormatter()
		{
			return new DateTimeFormatter();
		}
		#endregion
		#region - Public Method -
		#endregion
	}
}
