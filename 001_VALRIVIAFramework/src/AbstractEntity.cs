/*
 * Gives entities a copy operation: Clone defaults to the member-by-member copy made by
 * ShallowClone, and subclasses can override or hide it to copy nested members too.
 */
using System;

namespace VALRIVIA.Framework
{
    /// <summary>
    /// エンティティの基底クラスです。
    /// </summary>
    [Serializable]
    public abstract class AbstractEntity : ICloneable
    {
        /// <summary>
        /// 簡易コピーを作成します。参照型のメンバは元のインスタンスと共有されます。
        /// </summary>
        /// <returns>コピー</returns>
        protected object ShallowClone()
        {
            return MemberwiseClone();
        }

        /// <summary>
        /// コピーを作成します。既定では簡易コピーです。
        /// </summary>
        /// <returns>コピー</returns>
        public virtual object Clone()
        {
            return ShallowClone();
        }
    }
}
