/*
 * Gives a ToolStripStatusLabel data binding support by implementing IBindableComponent, holding
 * its own BindingContext and ControlBindingsCollection and creating each lazily on first access.
 */
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// バインド可能な <see cref="ToolStripStatusLabel" /> の代替となるコンポーネントです。 
	/// </summary>
	[ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.ToolStrip | ToolStripItemDesignerAvailability.MenuStrip | ToolStripItemDesignerAvailability.ContextMenuStrip)]
	public class BindableToolStripStatusLabel : ToolStripStatusLabel, IBindableComponent
	{
		private BindingContext _bindingContext;
		private ControlBindingsCollection _dataBindings;

		/// <summary>
		/// このコンポーネントに関連する <see cref="BindingContext" /> を取得し、設定します。
		/// </summary>
		[System.ComponentModel.Browsable(false)]
		public BindingContext BindingContext
		{
			get
			{
				// When no context has been assigned, or null was assigned, a read creates and
				// stores a new empty context.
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
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
		public ControlBindingsCollection DataBindings
		{
			get
			{
				if (_dataBindings == null)
				{
					// Created once with this label as owner; Content serialization lets the
					// designer persist each binding in the collection.
					_dataBindings = new ControlBindingsCollection(this);
				}
				return _dataBindings;
			}
		}

	}
}
