using System.Drawing;
using VALRIVIA.Framework.Configuration;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.UI.Forms.Layout;
using VALRIVIA.Framework.Util;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System;
using System.CodeDom;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// リストコントロール用の基底クラスです。
	/// </summary>
	[DesignerSerializer(typeof(ListControlSerializer), typeof(System.ComponentModel.Design.Serialization.CodeDomSerializer))]
	abstract public class AbstractListControl : UserControl
	{
		/// <summary>
		/// Item order matches child-control order; the index-based removal in ListItemCollection
		/// depends on this.
		/// </summary>
		private ListItemCollection _items;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public AbstractListControl()
		{
			ControlRemoved += new ControlEventHandler(RadioButtonList_ControlRemoved);
			ControlAdded += new ControlEventHandler(RadioButtonList_ControlAdded);
			MouseClick += new MouseEventHandler(AbstractListControl_MouseClick);
			
			// コントロールのスタイルを変更する
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);

			// 項目コレクションを作成する
			_items = new ListItemCollection(this);
		}

		/// <summary>
		/// コントロールを配置しなおします。
		/// </summary>
		protected internal void RelocateControls()
		{
			for (int i = 0; i < Controls.Count; i++)
			{
				System.Windows.Forms.Control control = Controls[i];
				// Stacks the children vertically by index; a child at index 2 with height 20 and
				// top padding 3 is placed at (3+20)*2 = 46.
				control.Top = (control.Padding.Top + control.Size.Height) * i;
			}
		}

		/// <summary>
		/// コントロールに項目を追加します。
		/// </summary>
		/// <param name="item">項目</param>
		internal abstract void AddControl(ListItem item);

		/// <summary>
		/// 項目コレクションを取得します。
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public virtual ListItemCollection Items
		{
			get { return _items; }
		}

		/// <summary>
		/// 選択項目を取得します。
		/// </summary>
		public virtual ListItem SelectedItem
		{
			get 
			{
				// Returns the first selected item; if several are flagged, later ones are ignored.
				foreach (ListItem item in _items)
				{
					// 選択されていた場合
					if (item.Selected)
					{
						return item;
					}
				}

				return null;
			}
		}

		/// <summary>
		/// 選択された値を取得または設定します。
		/// </summary>
		public virtual object SelectedValue
		{
			get
			{
				ListItem selected = SelectedItem;
				return selected == null ? null : selected.Value;
			}
			set 
			{
				foreach (ListItem item in _items)
				{
					// object.Equals handles a null value and null item values without throwing.
					if (object.Equals(value, item.Value))
					{
						// Other items are cleared first, so at most one item stays flagged as
						// selected.
						foreach (ListItem other in _items)
						{
							other.Selected = false;
						}
						item.Selected = true;
						break;
					}
				}
			}
		}

		/// <summary>
		/// マウスクリック時のイベント処理です。
		/// </summary>
		/// <param name="sender">イベントソース</param>
		/// <param name="e">イベント引数</param>
		void AbstractListControl_MouseClick(object sender, MouseEventArgs e)
		{
			// ウィンドウコントロールを取得します
			System.Windows.Forms.Control control = GetChildAtPoint(e.Location);

			// コントロールが未定義だったら抜ける
			if (control == null)
			{
				// Clicks outside every child leave the selection unchanged.
				return;
			}

			// 全ての子コントロールを未選択状態にします
			foreach (ListItem item in _items)
			{
				// Clearing every item first means a click leaves at most one item selected.
				item.Selected = false;
			}
			
			// クリックしたボタンを選択状態にします
			object tag = GetChildAtPoint(e.Location).Tag;
			if (tag is ListItem)
			{
				ListItem item = (ListItem)tag;
				item.Selected = true;
			}
		}

		/// <summary>
		/// コントロールが追加された時のイベント処理です。
		/// </summary>
		/// <param name="sender">イベントソース</param>
		/// <param name="e">イベント引数</param>
		void RadioButtonList_ControlAdded(object sender, ControlEventArgs e)
		{
			// Every addition or removal restacks all children so no gaps or overlaps remain.
			RelocateControls();
			// A click lands on the child, not here, so it is handed to the click handler at the child's place.
			e.Control.Click += delegate { OnMouseClick(new MouseEventArgs(MouseButtons.Left, 1, e.Control.Left, e.Control.Top, 0)); };
		}

		/// <summary>
		/// コントロールが削除された時のイベント処理です。
		/// </summary>
		/// <param name="sender">イベントソース</param>
		/// <param name="e">イベント引数</param>
		void RadioButtonList_ControlRemoved(object sender, ControlEventArgs e)
		{
			RelocateControls();
		}
	}

	/// <summary>
	/// リストコントロールのデザイナです。
	/// </summary>
	class ListControlDesigner : ControlDesigner
	{
	}

	/// <summary>
	/// リストコントロールのシリアライザです。
	/// </summary>
	public class ListControlSerializer : System.ComponentModel.Design.Serialization.CodeDomSerializer
	{
		/// <summary>
		/// デシリアライズします。
		/// </summary>
		/// <param name="manager">デシリアライザ マネージャ</param>
		/// <param name="value">デシリアライズ対象</param>
		/// <returns>逆シリアライズしたオブジェクト</returns>
		public override object Deserialize(IDesignerSerializationManager manager, object value)
		{
			// Looks up the serializer registered for UserControl, the base type, and delegates
			// deserialization to it unchanged.
			System.ComponentModel.Design.Serialization.CodeDomSerializer baseSerializer =
				(System.ComponentModel.Design.Serialization.CodeDomSerializer)manager.GetSerializer(typeof(AbstractListControl).BaseType, typeof(System.ComponentModel.Design.Serialization.CodeDomSerializer));

			return baseSerializer.Deserialize(manager, value);
		}

		/// <summary>
		/// シリアライズします。
		/// </summary>
		/// <param name="manager">シリアライザ マネージャ</param>
		/// <param name="value">シリアライズ対象</param>
		/// <returns>シリアライズしたオブジェクト</returns>
		public override object Serialize(IDesignerSerializationManager manager, object value)
		{
			System.ComponentModel.Design.Serialization.CodeDomSerializer baseSerializer =
				(System.ComponentModel.Design.Serialization.CodeDomSerializer)manager.GetSerializer(typeof(AbstractListControl).BaseType, typeof(System.ComponentModel.Design.Serialization.CodeDomSerializer));

			// 通常の方法でオブジェクトをシリアル化する
			object codeObject = baseSerializer.Serialize(manager, value);

			// Only a statement collection can take the extra comment lines; other results are
			// returned as they are.
			if (codeObject is CodeStatementCollection)
			{
				// 生成したコードオブジェクトを取得
				CodeStatementCollection statements = (CodeStatementCollection)codeObject;

				// シリアル化したコードオブジェクトにコメントを追加
				string comment = @"このコメントはカスタム シリアライザによって追加されました。 " + DateTime.Now.ToLongDateString();
				statements.Insert(0, new CodeCommentStatement(comment));
				// Inserted at index 0 after the text line, so a blank comment line ends up above
				// it.
				statements.Insert(0, new CodeCommentStatement(string.Empty));

				// オブジェクトを基のオブジェクトにシリアル化する
				this.SerializeToExpression(manager, value);
			}

			return codeObject;
		}
	}
}
