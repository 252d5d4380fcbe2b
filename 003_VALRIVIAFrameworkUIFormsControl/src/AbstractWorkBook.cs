/*
 * Abstract workbook base adding only a toolbox bitmap to WorkBook.
 */
using System.Drawing;

using GrapeCity.Win.ElTabelleSheet;

namespace VALRIVIA.Framework.UI.Forms.Control {
    [global::System.Drawing.ToolboxBitmap(typeof(WorkBook))]
    public abstract class AbstractWorkBook : WorkBook {
    }
}
