/*
 * Offers Load and Save methods that take a Sheet, the same call shape the style manager uses. As
 * written, both return without reading or changing the sheet.
 */
using GrapeCity.Win.ElTabelleSheet;

using VALRIVIA.Framework.Collections;
using VALRIVIA.Framework.UI.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// 管理シートでのカーソル位置を制御するクラスです。
    /// 
    /// PositionManager.csクラスは管理シートでのカーソル位置を制御するクラスです。
    /// </summary>
    internal class PositionManager
    {
        //
        // メソッド
        //
        public void Load( Sheet control )
        {
        }
        public void Save( Sheet control)
        {
        }
    }
}
