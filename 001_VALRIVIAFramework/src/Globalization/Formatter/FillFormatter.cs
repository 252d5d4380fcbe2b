/*
 * Holds a format pattern, a fill mode and a non-negative fill length as settings, while its
 * IFormatter methods use plain ToString and hand strings back unchanged. The type converter lets
 * property grids expand an instance to edit these settings.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;

namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 自动填充字符格式化类
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class FillFormatter : IFormatter
    {
        #region IFormatter 成员
        #region 私有成员
        string _formatPattern = string.Empty;
        FillMode _fillMode;
        int _fillLength;

        #endregion

        #region 公共成员

        /// <summary>
        /// 格式化模板
        /// </summary>
        public string FormatPattern
        {
            get
            {
                return _formatPattern;
            }
            set
            {
                _formatPattern = value;
            }
        }

        /// <summary>
        /// 填充模式
        /// </summary>
        public FillMode FillMode
        {
            set
            {
                _fillMode = value;
            }
            get
            {
                return _fillMode;
            }
        }

        public int FillLength
        {
            set
            {
                // Negative lengths throw ArgumentException and keep the stored length; zero is
                // accepted.
                if (value < 0)
                    throw new ArgumentException();
                _fillLength = value;
            }
            get
            {
                return _fillLength;
            }
        }
        #endregion 

        #region IFormatter 成员
        public string Format(object value)
        {
            // The text comes only from the value's own ToString; a null value throws
            // NullReferenceException.
            return value.ToString();
        }
        public object Parse(string value)
        {
            // Returns the input string itself, so Parse(Format(5)) gives the string "5", not the
            // number.
            return value;
        }
        #endregion
        #endregion






    }
}
