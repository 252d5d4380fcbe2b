/*
 * Supplies a Button subclass that also implements IControl, and a concrete public button type
 * built on it.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;

    [Serializable]
    [ToolboxBitmap(typeof(Button))]
    public abstract class AbstractButton : Button, IControl
    {
        protected AbstractButton()
            : base()
        {
        }
    }

    public class BasicButton : AbstractButton
    {
        public BasicButton()
        {
        }
    }
}
