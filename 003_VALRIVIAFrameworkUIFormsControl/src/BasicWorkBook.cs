/*
 * Concrete workbook adding no members to AbstractWorkBook.
 */
using System.ComponentModel;

namespace VALRIVIA.Framework.UI.Forms.Control {
    [LicenseProvider(typeof(LicenseProvider))]
    public class BasicWorkBook : AbstractWorkBook {

    }
}
