/*
 * A WinForms check box that adds only the IControl marker to the standard CheckBox.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// ユーザー定義チェックボックスです。
    /// </summary>
    [ToolboxBitmap(typeof(CheckBox))]
    public class BasicCheckBox : CheckBox, IControl
    {
        public BasicCheckBox()
        {
        }
    }
}
