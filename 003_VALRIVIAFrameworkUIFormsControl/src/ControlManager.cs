/*
 * Copies localized texts and settings between a ResourceCollection and an ElTabelle Sheet grid, in
 * both directions. Load looks up entries keyed by form name, sheet name, a column key and a row
 * key. It applies them to header captions, whole columns, whole rows and each cell, then
 * subscribes resize handlers that keep columns and rows at a configured minimum size. Save walks
 * the same header, column, row and cell positions and adds an entry for each one that carries text
 * or list items. The GetEntity overloads read an editor into a new unkeyed entry, and the
 * SetEntity overloads write an entry back onto a cloned editor. The Resource collection is the
 * only shared state: Load and the resize handlers do nothing while it is null, and Load and Save
 * both move the sheet's CellPosition as they visit cells.
 */
using System;
using System.Collections.Generic;
using GrapeCity.Win.ElTabelleSheet;
using VALRIVIA.Framework.Globalization.Localizer;
using System.Windows.Forms;
using System.Globalization;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// Classe para administrar o Resources de dentro dos Forms
    /// </summary>
    internal class ControlManager
    {
        #region Propiedades
        /// <summary>
        /// Backing store for Resource. Load and the minimum-size helpers read from it and Save adds
        /// to it. It may be null, and Load and the resize handlers check for that before touching
        /// it.
        /// </summary>
        private ResourceCollection _resource;
        /// <summary>
        /// Propriedade que administra o Resources do objeto
        /// </summary>
        public ResourceCollection Resource
        {
            get
            {
                return this._resource;
            }
            set
            {
                // Replacing the collection affects later Load and Save calls and also resize
                // handlers already attached by an earlier Load, since they read the property on
                // every event.
                this._resource = value;
            }
        }


        #endregion

        #region Construtor
        /// <summary>
        /// Contrutor Default da Classe
        /// </summary>
        public ControlManager()
            : this(null)
        {
        }

        /// <summary>
        /// Contrutor da Classe
        /// </summary>
        /// <param name="resource">ResourceCollection com os textos do objeto</param>
        public ControlManager(ResourceCollection resource)
        {
            // A null collection is accepted here. Load then returns at once, and the resize
            // handlers exit early until Resource is assigned.
            this._resource = resource;
        }
        #endregion

        #region Load
        /// <summary>
        /// Carrega os dados do objeto em função do window e control
        /// </summary>
        /// <param name="control"></param>
        public void Load(Sheet control)
        {
            // Without a collection there is nothing to look up, so the sheet is left untouched and
            // no resize handlers are attached.
            if (this.Resource == null)
                return;

            // The finally block turns redraw, auto-calculation and editor transformation back on
            // even when a lookup or cast throws. It sets them to true rather than to their earlier
            // values, so a sheet that had them off before the call ends with them on.
            try
            {
                // Não requisita mais refresh dos controles pelo windows.
                control.Redraw = false;
                // Recalculation and editor transformation stay paused while many cell values and
                // editors are rewritten below, and resume in the finally block.
                control.AutoCalculate = false;
                control.TransformEditor = false;

                // Resource do control
                ResourceEntity entityControl = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name, control.Name));
                // The two-part key (form name, sheet name) addresses the sheet itself, and a null
                // result means there is no entry. FindForm must return a form here, otherwise
                // reading Name throws before anything is applied.
                if (entityControl != null)
                {
                    if (entityControl.Text != null)
                        control.Text = entityControl.Text;

                    if (entityControl.ToolTipText != null)
                    {
                        // A new ToolTip instance is created on each call to carry this sheet's
                        // tool tip text.
                        ToolTip toolTip = new ToolTip();
                        toolTip.SetToolTip(control, entityControl.ToolTipText);
                    }

                    // Enabled and Visible are nullable, so the cast runs only after the null
                    // check. An unset value keeps whatever the sheet already had.
                    if (entityControl.Enabled != null)
                        control.Enabled = (bool)entityControl.Enabled;

                    if (entityControl.Visible != null)
                        control.Visible = (bool)entityControl.Visible;
                }

                // Colunas do CornerHeaders
                for (int hcol = 0; hcol < control.CornerHeaders.MaxColumns; hcol++)
                {
                    // Corner header cells use an H prefix on both key parts, so corner column 1,
                    // row 0 is looked up as (H1, H0). A found entry replaces the caption with its
                    // Text.
                    for (int hrow = 0; hrow < control.CornerHeaders.MaxRows; hrow++)
                    {
                        ResourceEntity entityCornerHeaderCell = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                                                              control.Name,
                                                                                                              "H" + hcol.ToString(),
                                                                                                              "H" + hrow.ToString()));

                        if (entityCornerHeaderCell != null)
                            control.CornerHeaders[hcol, hrow].Caption = entityCornerHeaderCell.Text;
                    }
                }

                // Colunas do ColumnHeaders
                for (int hcol = 0; hcol < control.ColumnHeaders.MaxColumns; hcol++)
                {
                    // Column header cells prefix only the column: header column 2 in header row 0
                    // becomes (H2, 0). Save writes the same scheme, so a saved caption is found
                    // again here.
                    for (int hrow = 0; hrow < control.ColumnHeaders.MaxRows; hrow++)
                    {
                        ResourceEntity entityColumnHeaderCell = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                                                              control.Name,
                                                                                                              "H" + hcol.ToString(),
                                                                                                              hrow.ToString()));
                        if (entityColumnHeaderCell != null)
                            control.ColumnHeaders[hcol, hrow].Caption = entityColumnHeaderCell.Text;
                    }
                }

                // Colunas do RowHeaders
                for (int hcol = 0; hcol < control.RowHeaders.MaxColumns; hcol++)
                {
                    // Row header cells prefix only the row: header column 0, header row 4 becomes
                    // (0, H4), the mirror of the column header scheme.
                    for (int hrow = 0; hrow < control.RowHeaders.MaxRows; hrow++)
                    {
                        ResourceEntity entityRowHeaderCell = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                                                              control.Name,
                                                                                                              hcol.ToString(),
                                                                                                              "H" + hrow.ToString()));

                        if (entityRowHeaderCell != null)
                            control.RowHeaders[hcol, hrow].Caption = entityRowHeaderCell.Text;
                    }
                }

                // Each column is looked up with row key *, meaning the whole column, e.g. column 3
                // uses (3, *). SetEntity applies its flags and editor settings. The same Enabled
                // and Visible values are then set again here, with Visible false becoming Hidden
                // true.
                for (int col = 0; col < control.MaxColumns; col++)
                {
                    ResourceEntity entityCol = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                                             control.Name,
                                                                                             col.ToString(),
                                                                                             "*"));

                    SetEntity(control.Columns[col], entityCol);

                    if (entityCol != null)
                    {
                        if (entityCol.Enabled != null)
                            control.Columns[col].Enabled = (bool)entityCol.Enabled;

                        if (entityCol.Visible != null)
                            control.Columns[col].Hidden = !((bool)entityCol.Visible);
                    }

                    // The row pass is nested inside the column loop, so every row entry (*, row)
                    // is fetched and applied once per column. When MaxColumns is zero, no row or
                    // cell is visited at all.
                    for (int row = 0; row < control.MaxRows; row++)
                    {
                        // entityCol is reused: first for the row entry, then for the cell entry,
                        // and each lookup overwrites it.
                        entityCol = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                                  control.Name,
                                                                                  "*",
                                                                                  row.ToString()));
                        SetEntity(control.Rows[row], entityCol);

                        if (entityCol != null)
                        {
                            if (entityCol.Enabled != null)
                                control.Rows[row].Enabled = (bool)entityCol.Enabled;

                            if (entityCol.Visible != null)
                                control.Rows[row].Hidden = !((bool)entityCol.Visible);
                        }

                        // Resource da celula
                        entityCol = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                                  control.Name,
                                                                                  col.ToString(),
                                                                                  row.ToString()));

                        // SetEntity(Sheet) works on whichever cell is current, so the position
                        // must be set before the call. The cell key is (col, row), e.g. (3, 7).
                        // After the loops the current cell stays at the last visited one,
                        // (MaxColumns - 1, MaxRows - 1).
                        control.CellPosition = new Position(col, row);
                        SetEntity(control, entityCol);
                    }
                }

                // Handlers are added on every Load that gets past the null check, and earlier
                // subscriptions are not removed. A sheet loaded twice therefore has each handler
                // invoked twice per resize.
                control.ColumnHeadersRowHeightChanged += new ResizedEventHandler(OnColumnHeadersRowHeightChanged);

                control.ColumnWidthChanged += new ResizedEventHandler(OnColumnWidthChanged);

                control.RowHeadersColumnWidthChanged += new ResizedEventHandler(OnRowHeadersColumnWidthChanged);

                // Width and height changes are routed to handlers that compare the new size with
                // MinimumWidth and MinimumHeight entries.
                control.RowHeightChanged += new ResizedEventHandler(OnRowHeightChanged);
            }
            finally
            {
                control.TransformEditor = true;
                control.AutoCalculate = true;
                control.Redraw = true;
            }
        }
        #endregion

        #region Save
        /// <summary>
        /// Salva os dados do objeto em função do window, control
        /// </summary>
        /// <param name="control"></param>
        public void Save(Sheet control)
        {
            // Save expects Resource to be set, because it has no null check like Load; with a null
            // collection the first Add throws NullReferenceException. Entries are only ever added
            // here, so what happens to an existing key is decided by the collection's Add.
            try
            {
                // Textos do CornerHeaders
                for (int hcol = 0; hcol < control.CornerHeaders.MaxColumns; hcol++)
                {
                    // Captions are read with the same H/H key scheme Load uses. Null or empty
                    // captions are skipped, so a cleared caption writes nothing rather than an
                    // empty entry.
                    for (int hrow = 0; hrow < control.CornerHeaders.MaxRows; hrow++)
                    {
                        string Text = control.CornerHeaders[hcol, hrow].Caption;

                        if (!string.IsNullOrEmpty(Text))
                        {
                            ResourceEntity entityCornerHeaderCell = new ResourceEntity()
                            {
                                Window = control.FindForm().Name,
                                Control = control.Name,
                                Column = "H" + hcol.ToString(),
                                Row = "H" + hrow.ToString(),
                                Text = Text
                            };

                            this.Resource.Add(entityCornerHeaderCell);
                        }
                    }
                }

                // Textos do ColumnHeaders
                for (int hcol = 0; hcol < control.ColumnHeaders.MaxColumns; hcol++)
                {
                    // Column header captions are stored under (H col, row), e.g. (H0, 1).
                    for (int hrow = 0; hrow < control.ColumnHeaders.MaxRows; hrow++)
                    {
                        string Text = control.ColumnHeaders[hcol, hrow].Caption;

                        if (!string.IsNullOrEmpty(Text))
                        {
                            ResourceEntity entityColumnHeaderCell = new ResourceEntity()
                            {
                                Window = control.FindForm().Name,
                                Control = control.Name,
                                Column = "H" + hcol.ToString(),
                                Row = hrow.ToString(),
                                Text = Text
                            };

                            this.Resource.Add(entityColumnHeaderCell);
                        }
                    }
                }

                // Colunas do RowHeaders
                for (int hcol = 0; hcol < control.RowHeaders.MaxColumns; hcol++)
                {
                    // Row header captions are stored under (col, H row), e.g. (0, H2).
                    for (int hrow = 0; hrow < control.RowHeaders.MaxRows; hrow++)
                    {
                        string Text = control.RowHeaders[hcol, hrow].Caption;

                        if (!string.IsNullOrEmpty(Text))
                        {
                            ResourceEntity entityRowHeaderCell = new ResourceEntity()
                            {
                                Window = control.FindForm().Name,
                                Control = control.Name,
                                Column = hcol.ToString(),
                                Row = "H" + hrow.ToString(),
                                Text = Text
                            };

                            this.Resource.Add(entityRowHeaderCell);
                        }
                    }
                }

                // Colunas 
                for (int col = 0; col < control.MaxColumns; col++)
                {
                    // GetEntity returns null for editor types that carry no stored text, so a
                    // column whose editor is a text, number, date or mask editor adds nothing
                    // here.
                    ResourceEntity entity = this.GetEntity(control.Columns[col]);

                    if (entity != null)
                    {
                        // An entry is kept only if it has text or a non-null Items list. Its key
                        // parts are filled in only after that decision, because GetEntity builds
                        // entries without a key.
                        if (!string.IsNullOrEmpty(entity.Text) || entity.Items != null)
                        {
                            // Configura o Resource da Coluna ou Editor da coluna
                            entity.Window = control.FindForm().Name;
                            entity.Control = control.Name;
                            entity.Column = col.ToString();
                            // Using * as the row key marks a whole-column entry, matching the
                            // (col, *) lookups in Load and GetMinimumWidth.
                            entity.Row = "*";

                            this.Resource.Add(entity);
                        }
                    }

                    // As in Load, rows are visited inside the column loop, so a row's entry (*,
                    // row) is built and added once per column. With three columns, the same row
                    // entry is added three times.
                    for (int row = 0; row < control.MaxRows; row++)
                    {
                        entity = this.GetEntity(control.Rows[row]);

                        if (entity != null)
                        {
                            // Adiciona os textos e demais atributos nas coleções

                            // Recupera\Atribui o Texto da Coluna
                            if (!string.IsNullOrEmpty(entity.Text) || entity.Items != null)
                            {
                                // Configura o Resource da Coluna ou Editor da coluna
                                entity.Window = control.FindForm().Name;
                                entity.Control = control.Name;
                                entity.Column = "*";
                                // Using * as the column key with a row index marks a whole-row
                                // entry, which Load and GetMinimumHeight read back.
                                entity.Row = row.ToString();

                                this.Resource.Add(entity);
                            }
                        }


                        // Resource da célula
                        control.CellPosition = new Position(col, row);
                        // GetEntity(Sheet) reads the editor and value of the current cell, so
                        // CellPosition must be moved first. Like Load, this leaves the sheet
                        // positioned on the last visited cell.
                        entity = this.GetEntity(control);

                        if (entity != null)
                        {
                            // Adiciona os textos e demais atributos nas coleções
                            if (!string.IsNullOrEmpty(entity.Text) || entity.Items != null)
                            {
                                // Configura o Resource da Coluna ou Editor da coluna
                                entity.Window = control.FindForm().Name;
                                entity.Control = control.Name;
                                entity.Column = col.ToString();
                                entity.Row = row.ToString();

                                this.Resource.Add(entity);
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
                // The exception is rethrown unchanged with its original stack trace, so the caller
                // sees the failure as if there were no handler. Entries added before the failure
                // remain in the collection.
                throw;
            }
        }
        #endregion

        #region Resource Methods

        /// <summary>
        /// Builds an unkeyed entry from a column's default editor. Label, link label, button and
        /// check box editors give their Text, while combo box, superior combo and radio group
        /// editors give their Items. Text, number, date and mask editors, and any type not listed,
        /// leave the result null, which Save treats as nothing to store. The first matching is test
        /// wins, so the order would matter only if one editor type derived from another.
        /// </summary>
        private ResourceEntity GetEntity(GrapeCity.Win.ElTabelleSheet.Column column)
        {
            ResourceEntity entity = null;

            // Atributos de cabeçalho
            if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.TextEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)column.Editor;
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)column.Editor;
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.DateEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)column.Editor;
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)column.Editor;
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)column.Editor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)column.Editor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)column.Editor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)column.Editor;

                // Plain combo box items are strings, so only the content part of each ResourceItem
                // is filled.
                List<ResourceItem> items = new List<ResourceItem>();

                foreach (string item in editor.Items)
                    items.Add(new ResourceItem(item));

                entity = new ResourceEntity();
                // Items is read from a freshly created entry before anything is added, so this
                // relies on a new ResourceEntity having a non-null Items list.
                entity.Items.AddRange(items);
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)column.Editor;

                List<ResourceItem> items = new List<ResourceItem>();

                // Superior combo items hold content, description and value, so all three are
                // stored and SetEntity can rebuild the items from them.
                foreach (GrapeCity.Win.ElTabelleSheet.Editors.ComboItem item in editor.Items)
                    items.Add(new ResourceItem(item.Content, item.Description, item.Value));

                entity = new ResourceEntity();
                entity.Items.AddRange(items);
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)column.Editor;

                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)column.Editor;

                List<ResourceItem> items = new List<ResourceItem>();

                foreach (string item in editor.Items)
                    items.Add(new ResourceItem(item));

                entity = new ResourceEntity();
                entity.Items.AddRange(items);
            }

            return entity;
        }

        /// <summary>
        /// Same mapping as the column overload, applied to a row's default editor. Save stores the
        /// entries built here under (*, row).
        /// </summary>
        private ResourceEntity GetEntity(Row row)
        {
            ResourceEntity entity = null;

            // Atributos de cabeçalho
            if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.TextEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)row.Editor;
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)row.Editor;
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.DateEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)row.Editor;
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)row.Editor;
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)row.Editor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)row.Editor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)row.Editor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)row.Editor;

                List<ResourceItem> items = new List<ResourceItem>();

                foreach (string item in editor.Items)
                    items.Add(new ResourceItem(item));

                entity = new ResourceEntity();
                entity.Items.AddRange(items);
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)row.Editor;

                List<ResourceItem> items = new List<ResourceItem>();

                foreach (GrapeCity.Win.ElTabelleSheet.Editors.ComboItem item in editor.Items)
                    items.Add(new ResourceItem(item.Content, item.Description, item.Value));

                entity = new ResourceEntity();
                entity.Items.AddRange(items);
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)row.Editor;

                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)row.Editor;

                List<ResourceItem> items = new List<ResourceItem>();

                foreach (string item in editor.Items)
                    items.Add(new ResourceItem(item));

                entity = new ResourceEntity();
                entity.Items.AddRange(items);
            }
            return entity;
        }

        /// <summary>
        /// Reads the editor of the current cell, chosen beforehand through CellPosition. Unlike the
        /// column and row overloads, text, number, date and mask editors here give the cell's value
        /// as Text via Convert.ToString. A null value becomes an empty string, and 12.5 becomes its
        /// text in the current culture. Label-like editors give the editor's Text, and list editors
        /// give their Items.
        /// </summary>
        private ResourceEntity GetEntity(Sheet control)
        {
            ResourceEntity entity = null;

            // Atributos de cabeçalho
            if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.TextEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)control.CellEditor;
                entity = new ResourceEntity()
                {
                    Text = Convert.ToString(control.CellValue)
                };
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)control.CellEditor;
                entity = new ResourceEntity()
                {
                    Text = Convert.ToString(control.CellValue)
                };
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.DateEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)control.CellEditor;
                entity = new ResourceEntity()
                {
                    Text = Convert.ToString(control.CellValue)
                };
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)control.CellEditor;
                entity = new ResourceEntity()
                {
                    Text = Convert.ToString(control.CellValue)
                };
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)control.CellEditor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)control.CellEditor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)control.CellEditor;
                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)control.CellEditor;

                List<ResourceItem> items = new List<ResourceItem>();

                foreach (string item in editor.Items)
                    items.Add(new ResourceItem(item));

                entity = new ResourceEntity();
                entity.Items.AddRange(items);
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)control.CellEditor;

                List<ResourceItem> items = new List<ResourceItem>();

                foreach (GrapeCity.Win.ElTabelleSheet.Editors.ComboItem item in editor.Items)
                    items.Add(new ResourceItem(item.Content, item.Description, item.Value));

                entity = new ResourceEntity();
                entity.Items.AddRange(items);
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)control.CellEditor;

                entity = new ResourceEntity()
                {
                    Text = editor.Text
                };
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)control.CellEditor;

                List<ResourceItem> items = new List<ResourceItem>();

                foreach (string item in editor.Items)
                    items.Add(new ResourceItem(item));

                entity = new ResourceEntity();
                entity.Items.AddRange(items);
            }
            return entity;
        }

        /// <summary>
        /// Applies a whole-column entry: Enabled and Visible when they are set, then editor
        /// settings by editor type. Each branch edits a clone and assigns it to the column only
        /// when an entry exists, so a null entry leaves the editor as it was. Number, date and mask
        /// column editors are left unchanged by any entry.
        /// </summary>
        private void SetEntity(GrapeCity.Win.ElTabelleSheet.Column column, ResourceEntity entity)
        {
            // Atributos de cabeçalho
            if (entity != null)
            {
                if (entity.Enabled != null)
                    column.Enabled = (bool)entity.Enabled;

                if (entity.Visible != null)
                    column.Hidden = !((bool)entity.Visible);
            }

            if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.TextEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)column.Editor.Clone();

                if (entity != null)
                {
                    // MaxLength and LengthAsByte are applied only when the entry sets them; every
                    // other property of the cloned text editor stays as it was.
                    if (entity.MaxLength != null)
                        editor.MaxLength = (int)entity.MaxLength;

                    if (entity.LengthAsByte != null)
                        editor.LengthAsByte = (bool)entity.LengthAsByte;

                    column.Editor = editor;
                }
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)column.Editor.Clone();
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.DateEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)column.Editor.Clone();
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)column.Editor.Clone();
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)column.Editor.Clone();

                if (entity != null)
                {
                    // Text is copied as is, including null, whenever an entry exists.
                    editor.Text = entity.Text;

                    column.Editor = editor;
                }
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)column.Editor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    column.Editor = editor;
                }
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)column.Editor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    column.Editor = editor;
                }
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)column.Editor.Clone();

                if (entity != null)
                {
                    if (entity.MaxLength != null)
                        editor.MaxLength = (int)entity.MaxLength;

                    if (entity.LengthAsByte != null)
                        editor.LengthAsByte = (bool)entity.LengthAsByte;

                    if (entity.Items != null)
                    {
                        // Items replace the editor's list only when the entry has at least one
                        // item, so an empty list keeps the items defined on the form. Only Content
                        // is used, because plain combo items are strings.
                        if (entity.Items != null && entity.Items.Count > 0)
                        {
                            editor.Items.Clear();
                            foreach (ResourceItem item in entity.Items)
                                editor.Items.Add(item.Content);
                        }
                    }

                    column.Editor = editor;
                }
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)column.Editor.Clone();

                if (entity != null)
                {
                    if (entity.Items != null && entity.Items.Count > 0)
                    {
                        List<GrapeCity.Win.ElTabelleSheet.Editors.ComboItem> combos = new List<GrapeCity.Win.ElTabelleSheet.Editors.ComboItem>();

                        foreach (ResourceItem _item in entity.Items)
                        {
                            // Each stored item becomes a ComboItem with its content, description
                            // and value. Enabled and Visible are applied only when the stored item
                            // sets them.
                            GrapeCity.Win.ElTabelleSheet.Editors.ComboItem item = new GrapeCity.Win.ElTabelleSheet.Editors.ComboItem(0, null, _item.Content, _item.Description, _item.Value);

                            if (_item.Enabled != null)
                                item.Enabled = (bool)_item.Enabled;

                            if (_item.Visible != null)
                                item.Visible = (bool)_item.Visible;

                            combos.Add(item);
                        }

                        // The old items are cleared only after all new ones have been built.
                        editor.Items.Clear();
                        editor.Items.AddRange(combos.ToArray());
                    }

                    column.Editor = editor;
                }
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)column.Editor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    column.Editor = editor;
                }
            }
            else if (column.Editor is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)column.Editor.Clone();

                if (entity != null)
                {
                    // Radio group items are strings too, so only Content is used, and an empty
                    // stored list keeps the existing options.
                    if (entity.Items != null && entity.Items.Count > 0)
                    {
                        editor.Items.Clear();
                        foreach (ResourceItem item in entity.Items)
                            editor.Items.Add(item.Content);
                    }

                    column.Editor = editor;
                }
            }
        }

        /// <summary>
        /// Row counterpart of the column overload: it applies Enabled and Visible, then label text
        /// or list items. It sets no MaxLength or LengthAsByte, and text, number, date and mask row
        /// editors are left unchanged.
        /// </summary>
        private void SetEntity(GrapeCity.Win.ElTabelleSheet.Row row, ResourceEntity entity)
        {
            // Atributos de cabeçalho
            if (entity != null)
            {
                if (entity.Enabled != null)
                    row.Enabled = (bool)entity.Enabled;

                if (entity.Visible != null)
                    row.Hidden = !((bool)entity.Visible);
            }

            if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.TextEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)row.Editor.Clone();
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)row.Editor.Clone();
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.DateEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)row.Editor.Clone();
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)row.Editor.Clone();
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)row.Editor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    row.Editor = editor;
                }
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)row.Editor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    row.Editor = editor;
                }
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)row.Editor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    row.Editor = editor;
                }
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)row.Editor.Clone();

                if (entity != null)
                {
                    // Unlike the column overload, a row combo box gets only its items from the
                    // entry, not MaxLength or LengthAsByte.
                    if (entity.Items != null && entity.Items.Count > 0)
                    {
                        editor.Items.Clear();
                        foreach (ResourceItem item in entity.Items)
                            editor.Items.Add(item.Content);
                    }

                    row.Editor = editor;
                }
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)row.Editor.Clone();

                if (entity != null)
                {
                    if (entity.Items != null && entity.Items.Count > 0)
                    {
                        List<GrapeCity.Win.ElTabelleSheet.Editors.ComboItem> combos = new List<GrapeCity.Win.ElTabelleSheet.Editors.ComboItem>();

                        foreach (ResourceItem _item in entity.Items)
                        {
                            GrapeCity.Win.ElTabelleSheet.Editors.ComboItem item = new GrapeCity.Win.ElTabelleSheet.Editors.ComboItem(0, null, _item.Content, _item.Description, _item.Value);

                            if (_item.Enabled != null)
                                item.Enabled = (bool)_item.Enabled;

                            if (_item.Visible != null)
                                item.Visible = (bool)_item.Visible;

                            combos.Add(item);
                        }

                        editor.Items.Clear();
                        editor.Items.AddRange(combos.ToArray());
                    }

                    row.Editor = editor;
                }
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)row.Editor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    row.Editor = editor;
                }
            }
            else if (row.Editor is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)row.Editor.Clone();

                if (entity != null)
                {
                    if (entity.Items != null && entity.Items.Count > 0)
                    {
                        editor.Items.Clear();
                        foreach (ResourceItem item in entity.Items)
                            editor.Items.Add(item.Content);
                    }

                    row.Editor = editor;
                }
            }
        }

        /// <summary>
        /// Applies a cell entry to the current cell chosen by CellPosition. Only Enabled is applied
        /// as a flag, through CellEnabled; Visible has no per-cell effect here. For text, number,
        /// date and mask editors, the entry's Text becomes the cell value. Label-like and list
        /// editors get their text or items as in the column overload.
        /// </summary>
        private void SetEntity(Sheet control, ResourceEntity entity)
        {
            // Atributos de cabeçalho
            if (entity != null)
            {
                if (entity.Enabled != null)
                    control.CellEnabled = (bool)entity.Enabled;
            }

            if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.TextEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)control.CellEditor.Clone();
                // For text cells only the value changes; the editor keeps its settings.
                if (entity != null)
                    control.CellValue = entity.Text;
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)
            {
                // Number cells are changed even without an entry: the clone always gets the
                // current culture's separators and is assigned back. Every number cell therefore
                // follows the culture that is active during Load.
                GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)control.CellEditor.Clone();

                if (entity != null)
                    control.CellValue = entity.Text;

                this.SetNumberEditor(editor);
                control.CellEditor = editor;
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.DateEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.DateEditor)control.CellEditor.Clone();

                if (entity != null)
                    control.CellValue = entity.Text;
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor)control.CellEditor.Clone();

                if (entity != null)
                    control.CellValue = entity.Text;
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor)control.CellEditor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    control.CellEditor = editor;
                }
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor)control.CellEditor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    control.CellEditor = editor;
                }
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor)control.CellEditor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    control.CellEditor = editor;
                }
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor)control.CellEditor.Clone();

                if (entity != null)
                {
                    if (entity.Items != null && entity.Items.Count > 0)
                    {
                        editor.Items.Clear();
                        foreach (ResourceItem item in entity.Items)
                            editor.Items.Add(item.Content);
                    }

                    control.CellEditor = editor;
                }
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor)control.CellEditor.Clone();

                if (entity != null)
                {
                    // Superior combo cells rebuild their items exactly as the column overload
                    // does, including per-item Enabled and Visible.
                    if (entity.Items != null && entity.Items.Count > 0)
                    {
                        List<GrapeCity.Win.ElTabelleSheet.Editors.ComboItem> combos = new List<GrapeCity.Win.ElTabelleSheet.Editors.ComboItem>();

                        foreach (ResourceItem _item in entity.Items)
                        {
                            GrapeCity.Win.ElTabelleSheet.Editors.ComboItem item = new GrapeCity.Win.ElTabelleSheet.Editors.ComboItem(0, null, _item.Content, _item.Description, _item.Value);

                            if (_item.Enabled != null)
                                item.Enabled = (bool)_item.Enabled;

                            if (_item.Visible != null)
                                item.Visible = (bool)_item.Visible;

                            combos.Add(item);
                        }

                        editor.Items.Clear();
                        editor.Items.AddRange(combos.ToArray());
                    }

                    control.CellEditor = editor;
                }
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor)control.CellEditor.Clone();

                if (entity != null)
                {
                    editor.Text = entity.Text;

                    control.CellEditor = editor;
                }
            }
            else if (control.CellEditor is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)
            {
                GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor editor = (GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor)control.CellEditor.Clone();

                if (entity != null)
                {
                    if (entity.Items != null && entity.Items.Count > 0)
                    {
                        editor.Items.Clear();
                        foreach (ResourceItem item in entity.Items)
                            editor.Items.Add(item.Content);
                    }

                    control.CellEditor = editor;
                }
            }
        }

        /// <summary>
        /// Copies the first character of the current culture's decimal and group separators onto
        /// the editor. Under pt-BR the decimal separator is a comma and the group separator a
        /// period, so DecimalPoint becomes the comma and Separator the period; under en-US they are
        /// the reverse. A separator of several characters is cut to its first character, and an
        /// empty one would make the index throw IndexOutOfRangeException.
        /// </summary>
        private void SetNumberEditor(GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor editor)
        {
            NumberFormatInfo ni = NumberFormatInfo.CurrentInfo;

            char[] d = ni.NumberDecimalSeparator.ToCharArray();
            editor.DecimalPoint = d[0];

            char[] t = ni.NumberGroupSeparator.ToCharArray();
            editor.Separator = t[0];
        }
        #endregion

        #region Events Methods
        void OnColumnHeadersRowHeightChanged(object sender, ResizedEventArgs e)
        {
        }

        /// <summary>
        /// Enforces the minimum column width after a resize. The span covers Count columns starting
        /// at Start, all resized to Size; for example, Start 3 and Count 2 visit columns 3 and 4.
        /// If a column's minimum is 80 and the user drags it to 50, the width is set back to 80.
        /// With no minimum, the helper returns -1, and a size of 0 or more is never below that, so
        /// nothing changes.
        /// </summary>
        void OnColumnWidthChanged(object sender, ResizedEventArgs e)
        {
            // Handlers attached by an earlier Load stay attached if Resource later becomes null,
            // so they check it themselves before the helpers read it.
            if (this.Resource == null)
                return;

            Sheet control = (Sheet)sender;

            // A sheet not placed on a form has no form name to build the key from, so the handler
            // returns before the helpers call FindForm().Name.
            if (control == null || control.FindForm() == null)
                return;

            for (int i = e.SpanSize.Start; i <= e.SpanSize.Start + e.SpanSize.Count - 1; i++)
            {
                // The index becomes the column key as a string, so column 4 looks up (4, *) and
                // then (*, *).
                int width = this.GetMinimumWidth(control, i.ToString());

                if (e.SpanSize.Size < width)
                    control.Columns[i].Width = width;
            }
        }

        void OnRowHeadersColumnWidthChanged(object sender, ResizedEventArgs e)
        {
        }

        /// <summary>
        /// Same rule for row heights: rows Start through Start + Count - 1 are raised to their
        /// MinimumHeight if they were resized below it.
        /// </summary>
        void OnRowHeightChanged(object sender, ResizedEventArgs e)
        {
            if (this.Resource == null)
                return;

            Sheet control = (Sheet)sender;

            if (control == null || control.FindForm() == null)
                return;

            for (int i = e.SpanSize.Start; i <= e.SpanSize.Start + e.SpanSize.Count - 1; i++)
            {
                int height = this.GetMinimumHeight(control, i.ToString());

                if (e.SpanSize.Size < height)
                    control.Rows[i].Height = height;
            }
        }

        #endregion

        #region Private Methods
        /// <summary>
        /// Looks up a MinimumWidth for one column: first the column entry (index, *), then the
        /// sheet-wide entry (*, *). The fallback is used only when the column entry is missing, not
        /// when it exists without MinimumWidth, which returns -1. Resource is used without a null
        /// check, so callers must check it first.
        /// </summary>
        private int GetMinimumWidth(Sheet control, string columnIndex)
        {
            ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                                  control.Name,
                                                                                  columnIndex,
                                                                                  "*"));
            if (entity == null)
            {
                entity = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                       control.Name,
                                                                       "*",
                                                                        "*"));
            }

            if (entity != null && (entity.MinimumWidth != null))
                return (int)entity.MinimumWidth;

            // -1 is the no-minimum marker that the width handler compares against.
            return -1;
        }

        /// <summary>
        /// Row counterpart: it tries (*, index) first, then (*, *), and -1 means no minimum. The
        /// whole-sheet entry shares the * column key with row entries, so a sheet-wide
        /// MinimumHeight applies to every row that has no entry of its own.
        /// </summary>
        private int GetMinimumHeight(Sheet control, string rowIndex)
        {
            ResourceEntity entity = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                                  control.Name,
                                                                                  "*",
                                                                                  rowIndex));

            if (entity == null)
            {
                entity = Resource.GetResourceEntity(new ResourceEntity(control.FindForm().Name,
                                                                       control.Name,
                                                                       "*",
                                                                       "*"));
            }

            if (entity != null && (entity.MinimumHeight != null))
                return (int)entity.MinimumHeight;

            return -1;
        }
        #endregion
    }
}
