/*
 * Stores an arbitrary object on ValueAttribute and reads it back for an enum member by reflection,
 * going from the enum value to its name, then to the declared field, then to the attribute.
 */
using System;
using System.Reflection;

namespace VALRIVIA.Framework.Attribute
{
    public class ValueAttribute :System.Attribute
    {
        /// <summary>
        /// 文本属性
        /// </summary>
        private object _value;
        /// <summary>
        /// 文本属性
        /// </summary>
        public object Value
        {
            get { return _value; }
        }
        /// <summary>
        /// 带参构造
        /// </summary>
        /// <param name="value"></param>
        public ValueAttribute(object value)
        {
            _value = value;
        }
        /// <summary>
        /// 获取枚举中的文本属性
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static object GetValueAttribute(Enum value)
        {
            // The value must match a named member: for an undefined number or a combined flag,
            // GetName returns null and GetField then throws.
            Type type = value.GetType();
            string name = Enum.GetName(type, value);
            FieldInfo field = type.GetField(name);
            ValueAttribute[] attribute = (ValueAttribute[])field.GetCustomAttributes(typeof(ValueAttribute), false);
            // Only the first attribute is returned; a member without ValueAttribute yields an
            // empty array, and indexing it throws.
            return attribute[0].Value;
        }
    }
}
