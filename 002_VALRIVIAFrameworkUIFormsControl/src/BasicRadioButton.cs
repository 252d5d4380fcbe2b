/*
 * A WinForms radio button that adds only the IControl marker to the standard RadioButton.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// ユーザー定義ラジオボタンです。
    /// </summary>
    [ToolboxBitmap(typeof(RadioButton))]
    public class BasicRadioButton : RadioButton, IControl
    {
        public BasicRadioButton()
        {
        }
    }
}
