/*
 * A style record keyed by window and control name that carries a font name, ordered ordinally by
 * window and then by control.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System;

    /// <summary>
    /// ウィンドウとコントロールをキーとするスタイル(フォント名)です。
    /// ウィンドウ "*"、コントロール "" は既定のスタイルに使います。
    /// </summary>
    [Serializable]
    public class StyleEntity : IComparable, IComparable<StyleEntity>
    {
        /// <summary>
        /// Both keys start empty, and FontName stays null until it is set.
        /// </summary>
        public StyleEntity()
            : this(string.Empty, string.Empty)
        {
        }

        public StyleEntity(string window, string control)
        {
            Window = window;
            Control = control;
        }

        /// <summary>ウィンドウ名を取得または設定します。</summary>
        public string Window { get; set; }

        /// <summary>コントロール名を取得または設定します。</summary>
        public string Control { get; set; }

        /// <summary>フォント名を取得または設定します。</summary>
        public string FontName { get; set; }

        /// <summary>
        /// キー(ウィンドウ、コントロールの順)で比較します。null は空文字列として扱います。
        /// </summary>
        public int CompareTo(StyleEntity other)
        {
            if (other == null)
            {
                // Any entity sorts after null.
                return 1;
            }
            // Ordinal comparison is case sensitive: "*" sorts before "Main" because '*' has a
            // lower code than 'M'.
            int result = string.CompareOrdinal(Window ?? string.Empty, other.Window ?? string.Empty);
            return result != 0 ? result : string.CompareOrdinal(Control ?? string.Empty, other.Control ?? string.Empty);
        }

        public int CompareTo(object obj)
        {
            // An object that is not a StyleEntity becomes null, so this entity compares as greater
            // and no exception is thrown.
            return CompareTo(obj as StyleEntity);
        }
    }
}
