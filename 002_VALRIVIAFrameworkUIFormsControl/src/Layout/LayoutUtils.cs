/*
 * Shrinks a rectangle by a padding: the left and top move its corner inward, and both sides of
 * each axis come off its size.
 */
using System.Drawing;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Layout
{
    /// <summary>
    /// レイアウトに関するユーティリティです。
    /// </summary>
    public class LayoutUtils
    {
        /// <summary>
        /// 四角形から余白を除いた四角形を返します。
        /// </summary>
        /// <param name="rect">四角形</param>
        /// <param name="padding">余白</param>
        /// <returns>余白を除いた四角形</returns>
        public static Rectangle DeflateRect(Rectangle rect, Padding padding)
        {
            // Horizontal is Left plus Right, so width 100 with left 10 and right 5 gives X+10 and
            // width 85.
            return new Rectangle(rect.X + padding.Left, rect.Y + padding.Top, rect.Width - padding.Horizontal, rect.Height - padding.Vertical);
        }
    }
}
