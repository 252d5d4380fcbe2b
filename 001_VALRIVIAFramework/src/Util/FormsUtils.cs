/*
 * Static Windows Forms helper that searches a control tree by name.
 */
namespace VALRIVIA.Framework.Util
{
    /// <summary>
    /// フォームに関するユーティリティです。
    /// </summary>
    public class FormsUtils
    {
        /// <summary>
        /// 子コントロールを名前で再帰的に検索します。
        /// </summary>
        /// <param name="parent">親コントロール</param>
        /// <param name="name">コントロール名</param>
        /// <returns>コントロール(見つからない場合はnull)</returns>
        public static System.Windows.Forms.Control FindControl(System.Windows.Forms.Control parent, string name)
        {
            // A null parent or empty name returns null without searching.
            if (parent == null || string.IsNullOrEmpty(name))
            {
                return null;
            }

            // The search is depth-first: each child is checked, then its whole subtree, before its
            // next sibling. When names repeat, the first match in that order wins.
            foreach (System.Windows.Forms.Control control in parent.Controls)
            {
                if (control.Name == name)
                {
                    return control;
                }

                System.Windows.Forms.Control found = FindControl(control, name);
                if (found != null)
                {
                    return found;
                }
            }
            return null;
        }
    }
}
