using System;
using System.Collections.Generic;

namespace VALRIVIA.Framework.Collections
{
    /// <summary>
    /// XML シリアライズ可能な汎用コレクションの基底クラスです。
    /// </summary>
    /// <typeparam name="T">要素の型</typeparam>
    [Serializable]
    public class GenericCollection<T> : List<T>
    {
        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public GenericCollection()
        {
        }
    }
}
