/*
 * Orders ListView items by the text of one sub-item column. The comparison for that column is
 * chosen from the Items list of CompareTypes: dates are parsed, integers are read as hex or
 * decimal, and strings are compared directly. Order then negates or zeroes the result. Compare
 * indexes Items by ColumnIndex and does not read the Type property.
 */
using System;
using System.Windows.Forms;
using System.Collections;
using VALRIVIA.Framework.Util;
using System.Collections.Generic;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// リストビュー比較クラスです。
	public class ListViewItemComparer : IComparer, IComparer<ListViewItem>
	{
		private int _columnIndex;
		private SortOrder _order;
		private CompareTypes _type;
		
		public int ColumnIndex
		{
			get { return _columnIndex; }
			// Assigning the current column flips the direction, while a new column keeps the
			// existing direction. For example, column 2 ascending set to 2 becomes descending;
			// setting it to 3 then sorts column 3, still descending.
			set
			{
				// カラム位置を比較
				if (_columnIndex == value)
				{
					// 昇順と降順を切り替える
					_order = _order == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending;  
				}
				else
				{
					// カラム位置を設定
					_columnIndex = value;
				}
			}
		}

		public SortOrder Order
		{
			get { return _order; }
			set { _order = value; }
		}
		
		public CompareTypes Type
		{
			get { return _type; }
			set { _type = value; }
		}

		public List<CompareTypes> Items
		{
			get { return _items; }
		}
		
		/// リストビュー比較クラスのデフォルトコンストラクタです。
		public ListViewItemComparer() : this(0, SortOrder.Ascending, CompareTypes.String)
		{
		}
		
		/// リストビュー比較クラスのコンストラクタです。
		public ListViewItemComparer(int columnIndex, SortOrder order, CompareTypes type)
		{
			_columnIndex = columnIndex;
			_order = order;
			_type = type;
		}

		private List<CompareTypes> _items = new List<CompareTypes>();
		
		public int Compare(object x, object y)
		{
			if (!(x is ListViewItem))
			{
				// Non-ListViewItem arguments are rejected rather than compared.
				throw new System.ArgumentException("x");
			}
			
			if (!(y is ListViewItem))
			{
				throw new System.ArgumentException("y");
			}

			return Compare((ListViewItem)x, (ListViewItem)y);
		}

		public int Compare(ListViewItem x, ListViewItem y)
		{
			// IP columns compare as equal, and this check runs before the null checks. Items needs
			// an entry at ColumnIndex here.
			if (_items[_columnIndex] == CompareTypes.IP)
			{
				return 0;
			}

			if (x == null)
			{
				throw new System.ArgumentNullException("x");
			}
			
			if (y == null)
			{
				throw new System.ArgumentNullException("y");
			}

			// 種別ごとに比較する
			int ret = 0;
			switch (_items[_columnIndex])
			{
			case CompareTypes.DateTime:
				ret = DateTime.Compare(DateTime.Parse(x.SubItems[_columnIndex].Text), DateTime.Parse(y.SubItems[_columnIndex].Text));
				break;
			case CompareTypes.Integer:
				// Hex conversion is used only when both cells pass IsHexString; otherwise both are
				// parsed as decimal ints, which throws on non-numeric text.
				if (NumberUtils.IsHexString(x.SubItems[_columnIndex].Text) && NumberUtils.IsHexString(y.SubItems[_columnIndex].Text))
				{
					ret = NumberUtils.HexStringToInteger(x.SubItems[_columnIndex].Text) - NumberUtils.HexStringToInteger(y.SubItems[_columnIndex].Text);
				}
				else
				{
					ret = int.Parse(x.SubItems[_columnIndex].Text) - int.Parse(y.SubItems[_columnIndex].Text);
				}

				break;
			case CompareTypes.String:
				ret = string.Compare(x.SubItems[_columnIndex].Text, y.SubItems[_columnIndex].Text);
				break;
			}

			// 降順の場合
			if (_order == SortOrder.Descending)
			{
				// 比較値を反転
				ret = -ret;
			}
			// 並び替えなしの場合
			else if (_order == SortOrder.None)
			{
				// SortOrder.None makes every pair equal, so no reordering results.
				ret = 0;
			}

			return ret;
		}
	}
} 
