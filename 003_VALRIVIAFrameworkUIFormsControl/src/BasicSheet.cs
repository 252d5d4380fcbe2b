/*
 * Concrete sheet that can be cloned. The sheet is saved to a memory stream and loaded into a new
 * BasicSheet, and both Clone methods return that copy.
 */
using System;
using System.ComponentModel;
using System.IO;

using GrapeCity.Win.ElTabelleSheet;

namespace VALRIVIA.Framework.UI.Forms.Control {
    [LicenseProvider(typeof(LicenseProvider))]
    public class BasicSheet : AbstractSheet, ICloneable {
        protected object ShallowClone() {
            using (MemoryStream ms = new MemoryStream()) {
                base.Save(ms);
                // Rewinding is needed so that Load reads from the start of what Save wrote.
                ms.Position = 0;
                BasicSheet sheet = new BasicSheet();
                sheet.Load(ms);
                return sheet;
            }
        }

        public new BasicSheet Clone() {
            return (BasicSheet)this.ShallowClone();
        }

        object ICloneable.Clone() {
            return this.ShallowClone();
        }
    }
}
