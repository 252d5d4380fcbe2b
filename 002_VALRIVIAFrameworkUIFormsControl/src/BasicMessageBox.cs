/*
 * Declares an empty Form subclass whose constructor adds nothing to the base Form.
 */
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// MessageBoxクラスのようにメッセージの表示を行うことができます。
    /// </summary>
    public class BasicMessageBox : Form
    {

        public BasicMessageBox()
        {
        }
    }
}
