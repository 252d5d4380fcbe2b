/*
 * Base class for validator controls that check another control on the same Parent, which is looked
 * up by the name in ControlToValidate. Validate first sets IsValid to true and then re-evaluates
 * only while the validator is Visible and Enabled. The checked value is read through the property
 * named by the target's ValidationPropertyAttribute. Each validator adds itself to the Validators
 * of its top-level AbstractForm when it is created.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using VALRIVIA.Framework.Util;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 入力フォームコントロール用の検証コントロールのベース クラスを作成します。
	/// </summary>
	public abstract class BaseValidator : System.Windows.Forms.Control, IValidator
	{
		#region - Fiedl -

		private string _controlToValidate;
		private string _errorMessage;
		private bool _isValid;
		private bool _propertiesChecked;
		private bool _propertiesValid;
		private bool _setFocusOnError;
		private string _validationGroup;

		#endregion
		#region - Property -

		public string ControlToValidate
		{
			get { return _controlToValidate; }

			set { _controlToValidate = value; }
		}

		public string ErrorMessage
		{
			get { return _errorMessage; }

			set { _errorMessage = value; }
		}

		public bool IsValid
		{
			get { return _isValid; }

			set { _isValid = value; }
		}

		/// <summary>
		/// Runs ControlPropertiesValid only on the first read after _propertiesChecked is cleared,
		/// then reuses the cached result.
		/// </summary>
		protected bool PropertiesValid
		{
			get 
			{
				if ( _propertiesChecked == false )
				{
					_propertiesValid = ControlPropertiesValid();
					_propertiesChecked = true;
				}
				return _propertiesValid;
			}
		}

		public bool SetFocusOnError
		{
			get { return _setFocusOnError; }
			set { _setFocusOnError = value; }
		}

		public virtual string ValidationGroup
		{
			get { return _validationGroup; }
			set { _validationGroup = value; }
		}

		
		
		#endregion
		#region - Method -

		/// <summary>
		/// Throws ApplicationException when no control with this name is found under Parent, or
		/// when that control has no property named by a ValidationPropertyAttribute.
		/// </summary>
		protected void CheckControlValidationProperty( string name, string propertyName )
		{
			System.Windows.Forms.Control control = FormsUtils.FindControl(this.Parent, name);
			if ( control == null )
			{
				throw new ApplicationException( "指定したコントロールが見つかりません。" );
			}
			if ( GetValidationProperty(control) == null )
			{
				throw new ApplicationException( "指定したコントロールには、関連付けられている ValidationPropertyAttribute 属性がないため、検証コントロールで検証できません。" );
			}
		}

		/// <summary>
		/// Configuration errors come out as exceptions rather than false: an empty
		/// ControlToValidate throws here, and the target checks throw in
		/// CheckControlValidationProperty.
		/// </summary>
		protected virtual bool ControlPropertiesValid()
		{
			string controlToValidate = this.ControlToValidate;
			if ( controlToValidate.Length == 0 )
			{
				throw new ApplicationException("BaseValidator.ControlToValidate プロパティで値が指定されていません。");
			}
			CheckControlValidationProperty( controlToValidate, "ControlToValidate" );
			return true;
		}
		protected abstract bool EvaluateIsValid();
		/// <summary>
		/// Returns null when the control or its validation property is missing, and an empty string
		/// when the property value is null, so callers can tell a missing target from an empty
		/// value.
		/// </summary>
		protected string GetControlValidationValue( string name )
		{
			System.Windows.Forms.Control control = FormsUtils.FindControl(this.Parent, name);
			if ( control == null ) return null;
			PropertyDescriptor validationProperty = GetValidationProperty(control);
			if ( validationProperty == null ) return null;

			object value = validationProperty.GetValue(control);
			if ( value != null )
			{
				return value.ToString();
			}
			return string.Empty;
		}
		/// <summary>
		/// Returns null when the attribute is absent, its Name is null or no property has that
		/// name; for an AbstractTextBox it returns the Text property.
		/// </summary>
		public static PropertyDescriptor GetValidationProperty(object component)
		{
			ValidationPropertyAttribute attrib = 
				(ValidationPropertyAttribute)TypeDescriptor.GetAttributes(component)[typeof(ValidationPropertyAttribute)];
			if (attrib != null && attrib.Name != null)
			{
				return TypeDescriptor.GetProperties(component)[attrib.Name];
			}
			return null;
		}
		public void Validate()
		{
			this.IsValid = true;
			if ( this.Visible && this.Enabled )
			{
				// Clearing the flag makes PropertiesValid repeat the configuration checks on every
				// validation pass.
				_propertiesChecked = false;					
				if ( this.PropertiesValid )
				{
					this.IsValid = this.EvaluateIsValid();
					System.Windows.Forms.Control c = FormsUtils.FindControl(this.Parent, this.ControlToValidate);
					if ( this.IsValid == false && c != null && this.SetFocusOnError )
					{
						c.Focus();
					}
				}
			}
		}
		#endregion
		#region - Constructor -
		public BaseValidator()
		{
			_controlToValidate = string.Empty;
			_errorMessage = string.Empty;
			_validationGroup = string.Empty;
			_isValid = true;
			_propertiesChecked = false;
			_propertiesValid = true;
		}
		#endregion
		#region - Event -

		protected override void OnCreateControl()
		{
			base.OnCreateControl ();
			AbstractForm f = this.TopLevelControl as AbstractForm;
			if ( f != null )
			{
				f.Validators.Add(this);
			}
		}
		protected override void OnControlRemoved(ControlEventArgs e)
		{
			AbstractForm f = this.TopLevelControl as AbstractForm;
			if ( f != null )
			{
				f.Validators.Remove(this);
			}
			base.OnControlRemoved(e);
		}

		#endregion
	}
}
