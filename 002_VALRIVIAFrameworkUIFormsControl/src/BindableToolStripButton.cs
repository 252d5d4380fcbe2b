/*
 * Lets a ToolStripButton take part in data binding by implementing IBindableComponent with its own
 * BindingContext and ControlBindingsCollection, each created lazily on first read.
 */
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// バインド可能な <see cref="ToolStripButton" /> の実装です。 
	/// </summary>
	[ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.ToolStrip | ToolStripItemDesignerAvailability.MenuStrip | ToolStripItemDesignerAvailability.ContextMenuStrip)]
	public class BindableToolStripButton : ToolStripButton, IBindableComponent
	{
		private BindingContext _bindingContext;
		private ControlBindingsCollection _dataBindings;

		/// <summary>
		/// このコンポーネントに関連する <see cref="BindingContext" /> を取得し、設定します。
		/// </summary>
		[Browsable(false)]
		public BindingContext BindingContext
		{
			get
			{
				// When nothing has been assigned, the first read creates an empty context;
				// assigning null makes the next read create a new one.
				if (_bindingContext == null)
				{
					_bindingContext = new BindingContext();
				}
				return _bindingContext;
			}
			set
			{
				_bindingContext = value;
			}
		}

		/// <summary>
		/// このコンポーネントに関連するデータ バインディングのコレクションを取得します。
		/// </summary>
		[Browsable(false)]
		public ControlBindingsCollection DataBindings
		{
			get
			{
				if (_dataBindings == null)
				{
					// The collection is tied to this item, created once and then reused on each
					// read.
					_dataBindings = new ControlBindingsCollection(this);
				}
				return _dataBindings;
			}
		}

	}
}
