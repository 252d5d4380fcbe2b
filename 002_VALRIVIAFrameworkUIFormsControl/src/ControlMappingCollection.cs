/*
 * Collection of ControlMapping entries whose Clone builds a new collection from each entry's own
 * Clone. The ICloneable form returns that same result.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using VALRIVIA.Framework.Collections;
    using System;

    public class ControlMappingCollection : GenericCollection<ControlMapping>, ICloneable
    {
        public new ControlMappingCollection Clone()
        {
            ControlMappingCollection entities = new ControlMappingCollection();
            foreach (ControlMapping entity in this)
            {
                entities.Add(entity.Clone());
            }
            return entities;
        }

        object ICloneable.Clone()
        {
            return Clone();
        }
    }
}
