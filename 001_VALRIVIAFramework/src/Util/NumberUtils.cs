using System;
using System.Text.RegularExpressions;

namespace VALRIVIA.Framework.Util
{
    /// <summary>
    /// 数値に関するユーティリティです。
    /// </summary>
    public class NumberUtils
    {
        /// <summary>
        /// 文字列が数値(符号・小数点付きを含む半角数字)かどうかを調べます。
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>数値かどうか</returns>
        public static bool IsNumeric(string value)
        {
            return !string.IsNullOrEmpty(value) && Regex.IsMatch(value, @"^[-+]?[0-9]+(\.[0-9]+)?$");
        }

        /// <summary>
        /// 文字列が "0x" で始まる16進数かどうかを調べます。
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>16進数かどうか</returns>
        public static bool IsHexString(string value)
        {
            return !string.IsNullOrEmpty(value) && Regex.IsMatch(value, @"^0[xX][0-9A-Fa-f]+$");
        }

        /// <summary>
        /// 16進数の文字列を整数に変換します。
        /// </summary>
        /// <param name="value">16進数の文字列("0x"は省略可)</param>
        /// <returns>整数</returns>
        public static int HexStringToInteger(string value)
        {
            return Convert.ToInt32(value, 16);
        }

        /// <summary>
        /// 指定した桁数に四捨五入します(0.5は0から遠い方へ丸めます)。
        /// </summary>
        /// <param name="value">値</param>
        /// <param name="digits">小数部の桁数</param>
        /// <returns>丸めた値</returns>
        public static double RoundHarf(double value, int digits)
        {
            // NaN and infinity cannot become decimal, and have nothing to round.
            if (double.IsNaN(value) || double.IsInfinity(value))
            {
                return value;
            }

            // Decimal keeps 2.675 as written, where double holds 2.67499..., so the half rounds
            // up as expected.
            return (double)Math.Round((decimal)value, digits, MidpointRounding.AwayFromZero);
        }
    }
}
