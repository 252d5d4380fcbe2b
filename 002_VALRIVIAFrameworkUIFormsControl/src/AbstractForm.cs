/*
 * Form base that keeps a list of validators and checks them all at once through ValidateForm.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using VALRIVIA.Framework.UI.Forms.Control;

namespace VALRIVIA.Framework.UI.Forms
{
    /// <summary>
    /// フォームの基底クラスです。配置された検証コントロールを保持します。
    /// </summary>
    public class AbstractForm : Form
    {
        private readonly List<IValidator> _validators = new List<IValidator>();

        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public AbstractForm()
        {
        }

        /// <summary>
        /// フォームの検証コントロールを取得します。検証コントロールは作成時に自分を登録します。
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public List<IValidator> Validators
        {
            get { return _validators; }
        }

        /// <summary>
        /// すべての検証コントロールで検証を行います。
        /// </summary>
        /// <returns>すべて有効な場合はtrue</returns>
        public bool ValidateForm()
        {
            bool isValid = true;
            // The loop runs over a copy, so a validator may add or remove list entries during
            // Validate without breaking it.
            foreach (IValidator validator in _validators.ToArray())
            {
                validator.Validate();
                // &= is used instead of stopping at the first failure, so every validator runs and
                // updates its own state.
                isValid &= validator.IsValid;
            }
            return isValid;
        }
    }
}
