using System.Reflection;
using VALRIVIA.Framework.Configuration;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.UI.Forms.Layout;
using VALRIVIA.Framework.Util;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Collections;
using System.Collections.Generic;
using System;
using System.CodeDom;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// リストアイテムです。
	/// </summary>
	[Serializable()]
	[TypeConverter(typeof(ListItemConverter))]
	public class ListItem
	{
		private string _text;
		private object _value;
		private bool _enabled;
		private bool _selected;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public ListItem() : this(string.Empty)
		{
		}

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		/// <param name="text">表示内容</param>
		public ListItem(string text) : this(text, null)
		{
		}

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		/// <param name="text">表示内容</param>
		/// <param name="value">値</param>
		public ListItem(string text, object value) : this(text, value, true)
		{
		}

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		/// <param name="text">表示内容</param>
		/// <param name="value">値</param>
		/// <param name="enabled">活性かどうか</param>
		public ListItem(string text, object value, bool enabled)
		{
			_text = text;
			_value = value;
			_enabled = enabled;
			// A new item always starts unselected.
			_selected = false;
		}

		/// <summary>
		/// 表示内容を取得または設定します。
		/// </summary>
		public string Text
		{
			get { return _text; }
			set { _text = value; }
		}

		/// <summary>
		/// 値を取得または設定します。
		/// </summary>
		public object Value
		{
			get { return _value; }
			set { _value = value; }
		}

		/// <summary>
		/// 活性かどうかを示す値を取得または設定します。
		/// </summary>
		public bool Enabled
		{
			get { return _enabled; }
			set { _enabled = value; }
		}

		/// <summary>
		/// 選択されているかどうかを示す値を取得または設定します。
		/// </summary>
		public bool Selected
		{
			get { return _selected; }
			set { _selected = value; }
		}
	}

	/// <summary>
	/// リストアイテムのコレクションです。
	/// </summary>
	[Editor(typeof(ListItemCollectionEditor), typeof(System.Drawing.Design.UITypeEditor))]
	public class ListItemCollection : IList
	{
		/// <summary>
		/// The owner's Controls collection is kept in step with this list by position.
		/// </summary>
		AbstractListControl _owner;
		ArrayList _list;
		
		public ListItemCollection(AbstractListControl owner)
		{
			_owner = owner;
			_list = new ArrayList();
		}

		#region プロパティ

		/// <summary>
		/// コレクションの要素数を取得します。
		/// </summary>
		public int Count
		{
			get { return _list.Count; }
		}

		/// <summary>
		/// サイズが固定かどうかを取得します。
		/// </summary>
		public bool IsFixedSize
		{
			get { return _list.IsFixedSize; }
		}
		
		/// <summary>
		/// コレクションが読み取り専用かどうかを取得します。
		/// </summary>
		public bool IsReadOnly
		{
			get { return _list.IsReadOnly; }
		}

		/// <summary>
		/// 同期が取れているかどうかを取得します。
		/// </summary>
		public bool IsSynchronized
		{
			get { return _list.IsSynchronized; }
		}

		/// <summary>
		/// 指定した位置の要素を取得または設定します。
		/// </summary>
		/// <param name="index">要素の位置</param>
		/// <returns>要素</returns>
		public object this[int index]
		{
			get { return _list[index]; }
			// The owner's child control at the index is replaced along with the element.
			set { RemoveAt(index); _Insert(index, value); }
		}

		/// <summary>
		/// 同期呼び出し用オブジェクトを取得します。
		/// </summary>
		public object SyncRoot
		{
			get { return _list.SyncRoot; }
		}

		#endregion
	
		#region 追加系メソッド

		/// <summary>
		/// 指定した要素のコレクションへの追加を試みます。
		/// </summary>
		/// <param name="value">要素</param>
		/// <returns>要素の位置</returns>
		private int _Add(object value)
		{
			// The control is created before the item is stored, so a value that is not a ListItem
			// throws on the cast and is never added to the list.
			_owner.AddControl((ListItem)value);
			return _list.Add(value);
		}

		/// <summary>
		/// 指定した要素のコレクションへの追加を試みます。
		/// </summary>
		/// <param name="value">要素</param>
		/// <returns>要素の位置</returns>
		int IList.Add(object value)
		{
			return _Add(value);
		}

		/// <summary>
		/// 指定した文字列のコレクションへの追加を試みます。
		/// </summary>
		/// <param name="item">文字列</param>
		public void Add(string item)
		{
			Add(new ListItem(item));
		}

		/// <summary>
		/// 指定したリスト項目のコレクションへの追加を試みます。
		/// </summary>
		/// <param name="item">リスト項目</param>
		public void Add(ListItem item)
		{
			_Add(item);
		}

		/// <summary>
		/// 指定したリスト項目のコレクションへの複数追加を試みます。
		/// </summary>
		/// <param name="items">リスト項目</param>
		public void AddRange(ListItem[] items)
		{
			// Items are added one at a time, so each one adds a child control and triggers a
			// restack.
			foreach (ListItem item in items)
			{
				_Add(item);
			}
		}

		#endregion

		#region 削除系メソッド

		/// <summary>
		/// 全ての要素をコレクションから削除します。
		/// </summary>
		public void Clear()
		{
			// Children are removed before the list is cleared so that both become empty together.
			_owner.Controls.Clear();
			_list.Clear();
		}

		#endregion

		#region 検索系メソッド

		/// <summary>
		/// 特定の値がコレクション内にあるかどうかを判断します。
		/// </summary>
		/// <param name="value">値</param>
		/// <returns>特定の値がコレクション内にあるかどうか</returns>
		public bool Contains(object value)
		{
			return _list.Contains(value);
		}

		/// <summary>
		/// コレクション全体を1次元配列にコピーします。
		/// </summary>
		/// <param name="array">要素のコピー先</param>
		/// <param name="index">要素のコピーを開始するコレクションのインデックス</param>
		public void CopyTo(Array array, int index)
		{
			_list.CopyTo(array, index);
		}

		/// <summary>
		/// 文字列から値を検索します。
		/// </summary>
		/// <param name="text">文字列</param>
		/// <returns>検索結果(見つからない場合はnull)</returns>
		public ListItem FindByText(string text)
		{
			foreach (ListItem item in _list)
			{
				if (item.Text == text)
				{
					return item;
				}
			}
			return null;
		}

		/// <summary>
		/// リストコンポーネント内の選択項目を、指定した値に等しいValueプロパティで検索します。
		/// </summary>
		/// <param name="value">値</param>
		/// <returns>検索結果(見つからない場合はnull)</returns>
		public ListItem FindByValue(object value)
		{
			foreach (ListItem item in _list)
			{
				if (object.Equals(item.Value, value))
				{
					return item;
				}
			}
			return null;
		}


		/// <summary>
		/// コレクションを反復処理するために使用できる列挙子を返します。
		/// </summary>
		/// <returns>コレクションを反復処理するために使用する列挙子</returns>
		public IEnumerator GetEnumerator()
		{
			return _list.GetEnumerator();
		}

		/// <summary>
		/// 指定した値に一致する最初の要素の位置を検索します。
		/// </summary>
		/// <param name="value">値</param>
		/// <returns>検索結果</returns>
		private int _IndexOf(object value)
		{
			return _list.IndexOf(value);
		}

		/// <summary>
		/// 指定した値に一致する最初の要素の位置を検索します。
		/// </summary>
		/// <param name="value">値</param>
		/// <returns>検索結果</returns>
		int IList.IndexOf(object value)
		{
			return _IndexOf(value);
		}

		/// <summary>
		/// 指定した値に一致する最初の要素の位置を検索します。
		/// </summary>
		/// <param name="item">値</param>
		/// <returns>検索結果</returns>
		public int IndexOf(ListItem item)
		{
			return _IndexOf(item);
		}

		#endregion

		#region 挿入系メソッド

		/// <summary>
		/// 特定のインデックスの位置に要素を挿入します。
		/// </summary>
		/// <param name="index">挿入位置</param>
		/// <param name="value">値</param>
		private void _Insert(int index, object value)
		{
			// The child control is added last, then moved to the item's index, so both stay in step.
			_owner.AddControl((ListItem)value);
			_owner.Controls.SetChildIndex(_owner.Controls[_owner.Controls.Count - 1], index);
			_owner.RelocateControls();
			_list.Insert(index, value);
		}

		/// <summary>
		/// 特定のインデックスの位置に要素を挿入します。
		/// </summary>
		/// <param name="index">挿入位置</param>
		/// <param name="value">値</param>
		void IList.Insert(int index, object value)
		{
			_Insert(index, value);
		}

		/// <summary>
		/// 特定のインデックスの位置に文字列を挿入します。
		/// </summary>
		/// <param name="index">挿入位置</param>
		/// <param name="item">値</param>
		public void Insert(int index, string item)
		{
			Insert(index, new ListItem(item));
		}

		/// <summary>
		/// 特定のインデックスの位置に要素を挿入します。
		/// </summary>
		/// <param name="index">挿入位置</param>
		/// <param name="item">値</param>
		public void Insert(int index, ListItem item)
		{
			_Insert(index, item);
		}

		#endregion

		#region 削除系メソッド

		/// <summary>
		/// 最初に出現する特定のオブジェクトをコレクションから削除します。
		/// </summary>
		/// <param name="value">値</param>
		private void _Remove(object value)
		{
			// 要素がすでに存在する場合
			if (_list.IndexOf(value) >= 0)
			{
				// Index lookup uses reference equality for ListItem because Equals is not
				// overridden.
				int index = _list.IndexOf(value);

				// コントロールから削除する
				_owner.Controls.RemoveAt(index);
			}

			// リストから削除する
			_list.Remove(value);
		}

		/// <summary>
		/// 最初に出現する特定のオブジェクトをコレクションから削除します。
		/// </summary>
		/// <param name="value">値</param>
		void IList.Remove(object value)
		{
			_Remove(value);
		}

		/// <summary>
		/// 最初に出現する特定のオブジェクトをコレクションから削除します。
		/// </summary>
		/// <param name="item">値</param>
		public void Remove(string item)
		{
			// Removes the first item with this text.
			Remove(FindByText(item));
		}

		/// <summary>
		/// 最初に出現する特定のオブジェクトをコレクションから削除します。
		/// </summary>
		/// <param name="item">値</param>
		public void Remove(ListItem item)
		{
			_Remove(item);
		}
		
		/// <summary>
		/// 指定したインデックスを使用してコレクションから要素を削除します。
		/// </summary>
		/// <param name="index">インデックス</param>
		public void RemoveAt(int index)
		{
			// コントロールから削除する
			_owner.Controls.RemoveAt(index);

			// リストから削除する
			_list.RemoveAt(index);
		}

		#endregion
	}

	/// <summary>
	/// リストアイテムのコレクションエディタです。
	/// </summary>
	public class ListItemCollectionEditor : System.ComponentModel.Design.CollectionEditor
	{
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public ListItemCollectionEditor(Type T) : base(T)
		{
		}
	}

	/// <summary>
	/// リストアイテムのタイプコンバータです。
	/// </summary>
	class ListItemConverter : TypeConverter
	{
		/// <summary>
		/// 指定したコンテキスト ウィンドウ上で、コンバータが指定したタイプのオブジェクトにこのオブジェクトを変換できるかどうかを示す値を返します。
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			// Declaring InstanceDescriptor support lets the designer write each item as a
			// constructor call in generated code.
			if (ReferenceEquals(destinationType, typeof(InstanceDescriptor)))
				return true;

			return base.CanConvertTo(context, destinationType);
		}

		/// <summary>
		/// 指定したコンテキスト内で、オブジェクトをコンバータが指定したタイプに変換します。
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if (ReferenceEquals(destinationType, typeof(InstanceDescriptor)))
			{
				ListItem o = (ListItem)value;

				// Uses the (string, object, bool) constructor so the generated code sets Text and
				// Enabled.
				System.Reflection.ConstructorInfo ci = value.GetType().GetConstructor(new Type[] { typeof(string), typeof(object), typeof(bool) });
				// Value is written as null, so a Value set in the designer is not kept in the
				// generated code.
				object[] args = new object[] { o.Text, null, o.Enabled };

				return new InstanceDescriptor(ci, args, true);
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
