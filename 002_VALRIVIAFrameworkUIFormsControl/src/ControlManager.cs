/*
 * Moves display settings between the controls listed in a ControlMappingCollection and a
 * ResourceCollection keyed by form name and control name. Save clears the collection and records
 * each control's text, list items, ListView header and cell text, and menu and tool strip item
 * state. Load reads the same keys back and applies whatever it finds. Grid controls recognised by
 * type name are handed to a helper object created by reflection from one of several optional
 * assemblies, and that helper is given the same resource collection. Load does nothing until
 * Resource is set, and Controls must be set before Load or Save walks it.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using VALRIVIA.Framework.Globalization.Localizer;
    using VALRIVIA.Framework.Util;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Reflection;
    using System.Windows.Forms;

    public class ControlManager
    {
        /// <summary>
        /// The mappings walked by Load and Save; each mapping's Control is what gets read or
        /// written, and entries with a null Control are skipped.
        /// </summary>
        private ControlMappingCollection _controls;
        /// <summary>
        /// Storage keyed by form and control name; Load only reads from it, while Save empties and
        /// refills it.
        /// </summary>
        private ResourceCollection _resource;
        /// <summary>
        /// Grid helper created by reflection in the constructor, or null when no candidate assembly
        /// yields one; every grid call is skipped while it stays null.
        /// </summary>
        private object _instance;

        [System.ComponentModel.Description("フォームおよびコントロール内に格納されているコントロールのコレクションを取得します。")]
        [System.ComponentModel.Category("フレームワーク拡張")]
        public ControlMappingCollection Controls
        {
            get
            {
                return _controls;
            }
            set
            {
                _controls = value;
            }
        }

        /// <summary>
        /// Setting the collection sorts it, then passes the same reference to the helper's own
        /// Resource property through reflection, so grid loads and saves use the same store as the
        /// rest of Load and Save.
        /// </summary>
        public ResourceCollection Resource
        {
            get
            {
                return _resource;
            }
            set
            {
                _resource = value;
                if (_resource != null)
                    _resource.Sort();
                if (_instance != null)
                {
                    PropertyInfo pi = _instance.GetType().GetProperty("Resource");
                    pi.SetValue(_instance, value, null);
                }
            }
        }

        public ControlManager()
            : this(null)
        {
        }

        public ControlManager(ControlMappingCollection controls)
            : this(controls, null)
        {
        }

        /// <summary>
        /// Fields are assigned directly, so a resource collection given here is neither sorted nor
        /// pushed to a helper the way the Resource setter does it. Each candidate is tried only
        /// while the helper is still null, so the list of names works as a priority order: the
        /// first assembly that yields an instance wins and later names are never tried. The helper
        /// receives the resource collection as its constructor argument.
        /// </summary>
        public ControlManager(ControlMappingCollection controls, ResourceCollection resource)
        {
            _controls = controls;
            _resource = resource;
            if (_instance == null)
                _instance = VALRIVIA.Framework.Util.ReflectionUtils.CreateInstance("sybeVel.UI.Forms.ElTabelle", "VALRIVIA.Framework.UI.Forms.Control.ControlManager", new object[] { Resource });
            if (_instance == null)
                _instance = VALRIVIA.Framework.Util.ReflectionUtils.CreateInstance("sybeVel.UI.Forms.ElTabelle.v41", "VALRIVIA.Framework.UI.Forms.Control.ControlManager", new object[] { Resource });
            if (_instance == null)
                _instance = VALRIVIA.Framework.Util.ReflectionUtils.CreateInstance("sybeVel.UI.Forms.NetAdvantage.v13.1", "VALRIVIA.Framework.UI.Forms.Control.ControlManager", new object[] { Resource });
            if (_instance == null)
                _instance = VALRIVIA.Framework.Util.ReflectionUtils.CreateInstance("sybeVel.UI.Forms.NetAdvantage.v13.2", "VALRIVIA.Framework.UI.Forms.Control.ControlManager", new object[] { Resource });
        }

        /// <summary>
        /// Walks the mappings once and applies stored settings by control type. The else-if chain
        /// means each control takes exactly one branch, the first whose test matches. Nothing
        /// happens when Resource is null.
        /// </summary>
        public void Load()
        {
            if (Resource == null)
                return;

            // Names of controls whose context menu has already been applied, so a control name
            // seen again skips the context-menu branch and falls through to the later tests.
            List<string> onlyMenu = new List<string>();
            foreach (ControlMapping mapping in Controls)
            {
                Control ctrl = mapping.Control;
                if (ctrl == null)
                    continue;
                // Grid types are matched by inheritance from type names given as strings, so the
                // check works without referencing those assemblies; matching controls are loaded
                // entirely by the helper's Load method.
                if (VALRIVIA.Framework.Util.ReflectionUtils.IsInherited(ctrl.GetType(), "GrapeCity.Win.ElTabelle.Sheet") ||
                    VALRIVIA.Framework.Util.ReflectionUtils.IsInherited(ctrl.GetType(), "GrapeCity.Win.ElTabelleSheet.Sheet") ||
                    VALRIVIA.Framework.Util.ReflectionUtils.IsInherited(ctrl.GetType(), "Infragistics.Win.UltraWinGrid.UltraGrid"))
                {
                    if (_instance != null)
                    {
                        MethodInfo mi = _instance.GetType().GetMethod("Load");
                        mi.Invoke(_instance, new object[] { ctrl });
                    }
                }
                else if (ctrl is MenuStrip)
                {
                    // MenuStrip is tested before the ToolStrip branch because a MenuStrip is also
                    // a ToolStrip; in the other order menus would get tool-strip handling. Items
                    // are applied recursively under the owning form's name.
                    MenuStrip menu = (MenuStrip)ctrl;
                    SetMenuEntity(ctrl.FindForm(), menu.Items);
                }
                else if (ctrl.ContextMenuStrip != null && !onlyMenu.Contains(ctrl.Name))
                {
                    // A control with a context menu takes this branch the first time its name is
                    // seen, instead of any later one. For example, a ComboBox with a context menu
                    // gets its menu loaded but not its own items or flags.
                    ContextMenuStrip menu = ctrl.ContextMenuStrip;
                    SetMenuEntity(ctrl.FindForm(), menu.Items);
                    onlyMenu.Add(ctrl.Name);
                }
                else if (ctrl is ToolStrip)
                {
                    ToolStrip tool = (ToolStrip)ctrl;
                    SetToolEntity(ctrl.FindForm(), tool.Items);
                }
                else if (ctrl is ComboBox)
                {
                    // Items are bound only when the entity has items. Enabled and Visible are
                    // nullable and applied only when stored, and they are skipped entirely when
                    // there are no items.
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(ctrl.FindForm().Name, ctrl.Name));
                    ComboBox combo = (ComboBox)ctrl;
                    if (entity != null && entity.Items != null)
                    {
                        combo.DataSource = entity.Items;
                        // These member names match the ResourceItem properties that Save reads, so
                        // the list shows Content and SelectedValue returns Value.
                        combo.ValueMember = "Value";
                        combo.DisplayMember = "Content";
                        if (entity.Enabled != null)
                            combo.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            combo.Visible = entity.Visible.Value;
                    }
                }
                else if (ctrl is ListBox)
                {
                    // Same lookup and binding as the ComboBox branch.
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(ctrl.FindForm().Name, ctrl.Name));
                    ListBox list = (ListBox)ctrl;
                    if (entity != null && entity.Items != null)
                    {
                        list.DataSource = entity.Items;
                        list.ValueMember = "Value";
                        list.DisplayMember = "Content";
                        if (entity.Enabled != null)
                            list.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            list.Visible = entity.Visible.Value;
                    }
                }
                else if (ctrl is ListView)
                {
                    ListView list = (ListView)ctrl;
                    // The ListView itself, its headers and its cells are looked up separately;
                    // this entity, keyed by form and control name alone, supplies the control's
                    // text, tooltip and flags.
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(ctrl.FindForm().Name, ctrl.Name));
                    if (entity != null)
                    {
                        if (entity.Text != null)
                            ctrl.Text = entity.Text;
                        if (entity.ToolTipText != null)
                        {
                            // A new ToolTip component is created for each control that has stored
                            // tooltip text.
                            ToolTip toolip = new ToolTip();
                            toolip.SetToolTip(ctrl, entity.ToolTipText);
                        }
                        if (entity.Enabled != null)
                            ctrl.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            ctrl.Visible = entity.Visible.Value;
                    }
                    for (int col = 0; col <= list.Columns.Count - 1; col++)
                    {
                        // Headers use the column key "H" plus the index and an empty row, the same
                        // strings Save writes for headers; column 0 looks up "H0".
                        ResourceEntity result = Resource.GetResourceEntity(new ResourceEntity(ctrl.FindForm().Name, ctrl.Name, string.Format("H{0}", col), string.Empty));
                        if (result != null)
                        {
                            list.Columns[col].Text = result.Text;
                        }
                    }
                    for (int item = 0; item <= list.Items.Count - 1; item++)
                    {
                        for (int subItem = 0; subItem <= list.Items[item].SubItems.Count - 1; subItem++)
                        {
                            // Cells use the subitem index and the item index with no prefix, the
                            // values Save stores as Column and Row. The cell at item 2, subitem 1
                            // is looked up with "1" and "2". The "H" prefix keeps header keys from
                            // colliding with cell keys such as "0".
                            ResourceEntity result = Resource.GetResourceEntity(new ResourceEntity(ctrl.FindForm().Name, ctrl.Name, string.Format("{0}", subItem), string.Format("{0}", item)));
                            if (result != null)
                            {
                                list.Items[item].SubItems[subItem].Text = result.Text;
                            }
                        }
                    }
                }
                else
                {
                    // Any other control gets text, tooltip, Enabled and Visible from its entity,
                    // each applied only when stored.
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(ctrl.FindForm().Name, ctrl.Name));
                    if (entity != null)
                    {
                        if (entity.Text != null)
                            ctrl.Text = entity.Text;
                        if (entity.ToolTipText != null)
                        {
                            ToolTip toolip = new ToolTip();
                            toolip.SetToolTip(ctrl, entity.ToolTipText);
                        }
                        if (entity.Enabled != null)
                            ctrl.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            ctrl.Visible = entity.Visible.Value;
                    }
                }
            }
        }

        /// <summary>
        /// Clears Resource and rebuilds it from the current state of every mapped control,
        /// following the same branch order as Load so the keys written here are the ones Load looks
        /// for. Resource must be non-null because Clear is called unconditionally.
        /// </summary>
        public void Save()
        {
            Resource.Clear();
            // Here names are added only by the MenuStrip branch, so a later control with the same
            // name as a saved MenuStrip skips the context-menu branch and is handled by the later
            // tests.
            List<string> onlyMenu = new List<string>();
            foreach (ControlMapping mapping in Controls)
            {
                Control ctrl = mapping.Control;
                if (ctrl == null)
                    continue;
                // Grid controls are saved entirely by the helper's Save method, which writes into
                // the collection it was given.
                if (VALRIVIA.Framework.Util.ReflectionUtils.IsInherited(ctrl.GetType(), "GrapeCity.Win.ElTabelle.Sheet") ||
                    VALRIVIA.Framework.Util.ReflectionUtils.IsInherited(ctrl.GetType(), "GrapeCity.Win.ElTabelleSheet.Sheet") ||
                    VALRIVIA.Framework.Util.ReflectionUtils.IsInherited(ctrl.GetType(), "Infragistics.Win.UltraWinGrid.UltraGrid"))
                {
                    if (_instance != null)
                    {
                        MethodInfo mi = _instance.GetType().GetMethod("Save");
                        mi.Invoke(_instance, new object[] { ctrl });
                    }
                }
                else if (ctrl is MenuStrip)
                {
                    MenuStrip menu = (MenuStrip)ctrl;
                    // Menu items at every depth are recorded through GetMenuEntity under the
                    // owning form's name.
                    GetMenuEntity(ctrl.FindForm(), menu.Items);
                    onlyMenu.Add(ctrl.Name);
                }
                else if (ctrl.ContextMenuStrip != null && !onlyMenu.Contains(ctrl.Name))
                {
                    // Context menu items are recorded under the owning form's name, the same way
                    // as a menu strip's.
                    ContextMenuStrip menu = ctrl.ContextMenuStrip;
                    GetMenuEntity(ctrl.FindForm(), menu.Items);
                }
                else if (ctrl is ToolStrip)
                {
                    ToolStrip tool = (ToolStrip)ctrl;
                    // Tool strip items go through GetToolEntity, which records only the top-level
                    // items.
                    GetToolEntity(ctrl.FindForm(), tool.Items);
                }
                else if (ctrl is ComboBox)
                {
                    // The combo's current text and its list items are stored, but its Enabled and
                    // Visible state is not.
                    ResourceEntity entity = new ResourceEntity();
                    entity.Window = ctrl.FindForm().Name;
                    entity.Control = ctrl.Name;
                    entity.Text = ctrl.Text;
                    List<ResourceItem> items = new List<ResourceItem>();
                    ComboBox combo = (ComboBox)ctrl;
                    // When the list is bound to a List<ResourceItem>, as Load binds it, each item
                    // is copied field by field into a new ResourceItem. Otherwise each raw item
                    // object is passed to the ResourceItem constructor, so lists filled directly
                    // in the designer or in code are saved as well.
                    if (combo.DataSource != null && combo.DataSource is List<ResourceItem>)
                    {
                        foreach (ResourceItem item in combo.Items)
                        {
                            items.Add(new ResourceItem(item.Content, item.Description, item.Value));
                        }
                    }
                    else
                    {
                        foreach (object item in combo.Items)
                        {
                            items.Add(new ResourceItem(item));
                        }
                    }
                    entity.Items.AddRange(items);
                    Resource.Add(entity);
                }
                else if (ctrl is ListBox)
                {
                    // Same recording as the ComboBox branch, for a ListBox.
                    ResourceEntity entity = new ResourceEntity();
                    entity.Window = ctrl.FindForm().Name;
                    entity.Control = ctrl.Name;
                    entity.Text = ctrl.Text;
                    List<ResourceItem> items = new List<ResourceItem>();
                    ListBox list = (ListBox)ctrl;
                    if (list.DataSource != null && list.DataSource is List<ResourceItem>)
                    {
                        foreach (ResourceItem item in list.Items)
                        {
                            items.Add(new ResourceItem(item.Content, item.Description, item.Value));
                        }
                    }
                    else
                    {
                        foreach (object item in list.Items)
                        {
                            items.Add(new ResourceItem(item));
                        }
                    }
                    entity.Items.AddRange(items);
                    Resource.Add(entity);
                }
                else if (ctrl is ListView)
                {
                    // Only headers and cells with non-empty text are written, and the ListView's
                    // own text, tooltip and flags are not stored.
                    ListView list = (ListView)ctrl;
                    for (int col = 0; col <= list.Columns.Count - 1; col++)
                    {
                        string value = list.Columns[col].Text;
                        if (string.IsNullOrEmpty(value) == false)
                        {
                            ResourceEntity entity = new ResourceEntity();
                            entity.Window = ctrl.FindForm().Name;
                            entity.Control = ctrl.Name;
                            // The "H" prefix marks header entries apart from cell entries, which
                            // use a bare column number.
                            entity.Column = string.Format("H{0}", col);
                            entity.Text = value;
                            Resource.Add(entity);
                        }
                    }
                    for (int row = 0; row <= list.Items.Count - 1; row++)
                    {
                        for (int col = 0; col <= list.Items[row].SubItems.Count - 1; col++)
                        {
                            string value = list.Items[row].SubItems[col].Text;
                            if (string.IsNullOrEmpty(value) == false)
                            {
                                ResourceEntity entity = new ResourceEntity();
                                entity.Window = ctrl.FindForm().Name;
                                entity.Control = ctrl.Name;
                                // The column is the subitem index and the row is the item index,
                                // matching the keys Load builds.
                                entity.Column = string.Format("{0}", col);
                                entity.Row = string.Format("{0}", row);
                                entity.Text = value;
                                Resource.Add(entity);
                            }
                        }
                    }
                }
                else
                {
                    // FindForm returns null for a control that is not on a form, which makes
                    // reading its Name throw. That exception, or any other from this block, is
                    // written to the trace and the loop moves on to the next mapping.
                    try
                    {
                        ResourceEntity entity = new ResourceEntity();
                        entity.Window = ctrl.FindForm().Name;
                        entity.Control = ctrl.Name;
                        entity.Text = ctrl.Text;
                        Resource.Add(entity);
                    }
                    catch (Exception ex)
                    {
                        Trace.TraceError(ex.ToString());
                    }
                }
            }
        }

        /// <summary>
        /// Records every ToolStripMenuItem at every depth by recursing into drop-down items.
        /// Separators, combo boxes, text boxes and other item types are not recorded. Text is
        /// stored only when non-empty and is otherwise left unset on the entity; Enabled and
        /// Visible are always stored.
        /// </summary>
        private void GetMenuEntity(Control window, ToolStripItemCollection collection)
        {
            foreach (var item in collection)
            {
                if (item is ToolStripMenuItem)
                {
                    ToolStripMenuItem mi = (ToolStripMenuItem)item;
                    ResourceEntity entity = new ResourceEntity();
                    entity.Window = window.Name;
                    entity.Control = mi.Name;
                    if (string.IsNullOrEmpty(mi.Text) == false)
                        entity.Text = mi.Text;
                    entity.Enabled = mi.Enabled;
                    entity.Visible = mi.Visible;
                    Resource.Add(entity);
                    if (mi.DropDownItems.Count > 0)
                        GetMenuEntity(window, mi.DropDownItems);
                }
            }
        }

        /// <summary>
        /// Applies stored state to menu items by name. Only menu items are descended into. Combo
        /// box, text box and separator items are handled without recursion, and other item types
        /// are ignored.
        /// </summary>
        private void SetMenuEntity(Control window, ToolStripItemCollection collection)
        {
            foreach (object item in collection)
            {
                if (item is ToolStripComboBox)
                {
                    ToolStripComboBox combo = (ToolStripComboBox)item;
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(window.Name, combo.Name));
                    if (entity != null && entity.Items != null)
                    {
                        // The hosted ComboBox is given the form's BindingContext before DataSource
                        // is set so the binding can take effect inside the menu.
                        combo.ComboBox.BindingContext = window.BindingContext;
                        combo.ComboBox.DataSource = entity.Items;
                        combo.ComboBox.ValueMember = "Value";
                        combo.ComboBox.DisplayMember = "Content";
                        if (entity.Enabled != null)
                            combo.ComboBox.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            combo.ComboBox.Visible = entity.Visible.Value;
                    }
                    continue;
                }
                else if (item is ToolStripTextBox)
                {
                    ToolStripTextBox text = (ToolStripTextBox)item;
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(window.Name, text.Name));
                    if (entity != null)
                    {
                        if (entity.Enabled != null)
                            text.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            text.Visible = entity.Visible.Value;
                        // Only text box items take a stored MaxLength.
                        if (entity.MaxLength != null)
                            text.MaxLength = entity.MaxLength.Value;
                    }
                    continue;
                }
                else if (item is ToolStripSeparator)
                {
                    ToolStripSeparator sep = (ToolStripSeparator)item;
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(window.Name, sep.Name));
                    if (entity != null)
                    {
                        if (entity.Enabled != null)
                            sep.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            sep.Visible = entity.Visible.Value;
                    }
                    continue;
                }
                else if (item is ToolStripMenuItem)
                {
                    ToolStripMenuItem mi = (ToolStripMenuItem)item;
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(window.Name, mi.Name));
                    if (entity != null)
                    {
                        mi.Text = entity.Text;
                        if (entity.Enabled != null)
                            mi.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            mi.Visible = entity.Visible.Value;
                    }
                    // Recursion runs whether or not the item had an entity, so a submenu can be
                    // restored even when its parent has no record.
                    if (mi.DropDownItems.Count > 0)
                        SetMenuEntity(window, mi.DropDownItems);
                }
            }
        }

        /// <summary>
        /// Records every non-null item of any ToolStripItem type in this collection, but does not
        /// descend into drop-down items. Text and tooltip are stored only when non-empty; Enabled
        /// and Visible are always stored.
        /// </summary>
        private void GetToolEntity(Control window, ToolStripItemCollection collection)
        {
            foreach (var item in collection)
            {
                if (item != null)
                {
                    ToolStripItem ti = (ToolStripItem)item;
                    ResourceEntity entity = new ResourceEntity();
                    entity.Window = window.Name;
                    entity.Control = ti.Name;
                    if (string.IsNullOrEmpty(ti.Text) == false)
                        entity.Text = ti.Text;
                    if (string.IsNullOrEmpty(ti.ToolTipText) == false)
                        entity.ToolTipText = ti.ToolTipText;
                    entity.Enabled = ti.Enabled;
                    entity.Visible = ti.Visible;
                    Resource.Add(entity);
                }
            }
        }

        /// <summary>
        /// Type tests run from the specific item types down to ToolStripItem. Split buttons and
        /// separators are ToolStripItems too and would otherwise take the general branch.
        /// </summary>
        private void SetToolEntity(Control window, ToolStripItemCollection collection)
        {
            foreach (object item in collection)
            {
                if (item is ToolStripComboBox)
                {
                    ToolStripComboBox combo = (ToolStripComboBox)item;
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(window.Name, combo.Name));
                    if (entity != null && entity.Items != null)
                    {
                        // The form's BindingContext is set before DataSource so the hosted
                        // ComboBox binding can take effect inside the tool strip.
                        combo.ComboBox.BindingContext = window.BindingContext;
                        combo.ComboBox.DataSource = entity.Items;
                        combo.ComboBox.ValueMember = "Value";
                        combo.ComboBox.DisplayMember = "Content";
                        if (entity.Enabled != null)
                            combo.ComboBox.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            combo.ComboBox.Visible = entity.Visible.Value;
                    }
                    continue;
                }
                else if (item is ToolStripSplitButton)
                {
                    ToolStripSplitButton split = (ToolStripSplitButton)item;
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(window.Name, split.Name));
                    if (entity != null)
                    {
                        if (entity.Text != null)
                            split.Text = entity.Text;
                        if (entity.ToolTipText != null)
                        {
                            split.ToolTipText = entity.ToolTipText;
                            // When AutoToolTip is on, Text is overwritten with the tooltip after
                            // it was set. An entity with Text "Open" and ToolTipText "Open file"
                            // ends with both showing "Open file".
                            if (split.AutoToolTip)
                                split.Text = split.ToolTipText;
                        }
                        if (entity.Enabled != null)
                            split.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            split.Visible = entity.Visible.Value;
                        // A split button's drop-down items are restored only when the split button
                        // itself has an entity.
                        if (split.DropDownItems.Count > 0)
                            SetToolEntity(window, split.DropDownItems);
                    }
                }
                else if (item is ToolStripSeparator)
                {
                    ToolStripSeparator sep = (ToolStripSeparator)item;
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(window.Name, sep.Name));
                    if (entity != null)
                    {
                        if (entity.Enabled != null)
                            sep.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            sep.Visible = entity.Visible.Value;
                    }
                    continue;
                }
                else if (item is ToolStripItem)
                {
                    // Any remaining item type, such as buttons and labels, gets text, tooltip and
                    // flags. AutoToolTip makes the tooltip override Text in the same way as for
                    // split buttons.
                    ToolStripItem ti = (ToolStripItem)item;
                    ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(window.Name, ti.Name));
                    if (entity != null)
                    {
                        if (entity.Text != null)
                            ti.Text = entity.Text;
                        if (entity.ToolTipText != null)
                        {
                            ti.ToolTipText = entity.ToolTipText;
                            if (ti.AutoToolTip)
                                ti.Text = ti.ToolTipText;
                        }
                        if (entity.Enabled != null)
                            ti.Enabled = entity.Enabled.Value;
                        if (entity.Visible != null)
                            ti.Visible = entity.Visible.Value;
                    }
                }
            }
        }
    }
}
