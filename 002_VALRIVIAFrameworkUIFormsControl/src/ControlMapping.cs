/*
 * Pairs a WinForms control with a string key. The key alone drives ordering and equality, while
 * the name is read live from the control each time.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System.Windows.Forms;

    public class ControlMapping : AbstractEntity, System.IComparable, System.IComparable<ControlMapping>
    {
        /// <summary>
        /// Key starts empty, but the setter accepts null; a null Key makes CompareTo throw
        /// NullReferenceException.
        /// </summary>
        private string _key = string.Empty;
        private Control _control;

        public string Key
        {
            get
            {
                return _key;
            }
            set
            {
                _key = value;
            }
        }

        /// <summary>
        /// Returns an empty string rather than null when no control is attached.
        /// </summary>
        public string Name
        {
            get
            {
                if (_control == null)
                    return string.Empty;
                return _control.Name;
            }
        }

        public Control Control
        {
            get
            {
                return _control;
            }
            set
            {
                _control = value;
            }
        }

        public ControlMapping()
        {
        }

        public ControlMapping(Control control)
        {
            _control = control;
        }

        public ControlMapping(string key, Control control)
        {
            _key = key;
            _control = control;
        }

        /// <summary>
        /// Delegates to the base class's ShallowClone and casts the result back, hiding the base
        /// Clone with a typed one.
        /// </summary>
        public new ControlMapping Clone()
        {
            return (ControlMapping)base.ShallowClone();
        }

        /// <summary>
        /// Any argument that is not a ControlMapping, including null, is rejected with
        /// ArgumentException.
        /// </summary>
        public int CompareTo(object obj)
        {
            if (!(obj is ControlMapping))
            {
                throw new System.ArgumentException("obj");
            }
            return CompareTo((ControlMapping)obj);
        }

        public int CompareTo(ControlMapping other)
        {
            if (other == null)
            {
                throw new System.ArgumentNullException("other");
            }
            // Ordering uses String.CompareTo on the keys, which compares with the current culture.
            return Key.CompareTo(other.Key);
        }

        /// <summary>
        /// Compares keys with ==, so two mappings of different controls with equal keys are equal.
        /// A null argument throws instead of returning false.
        /// </summary>
        public bool Equals(ControlMapping entity)
        {
            if (entity == null)
            {
                throw new System.NullReferenceException();
            }
            return entity.Key == Key;
        }
    }
}
