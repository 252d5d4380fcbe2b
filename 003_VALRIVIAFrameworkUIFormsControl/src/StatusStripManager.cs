/*
 * Shows per-cell help text from a resource collection in a status strip item while the user moves
 * through a sheet. Load attaches handlers to the sheet's EnteredCell and LeaveCell events, but
 * only if both the resource collection and the status item are already set. On entering a cell,
 * the text is looked up by form name, sheet name, column and row. On leaving, a form-wide entry
 * keyed with "*" replaces that text, or the text is cleared when no such entry exists.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using GrapeCity.Win.ElTabelleSheet;

using VALRIVIA.Framework.Globalization.Localizer;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// ステータス・ストリップ管理を行うクラスです。
    /// 
    /// StatusStripManager.csクラスはステータス・ストリップ管理を行うクラスです。
    /// </summary>
    internal class StatusStripManager
    {
        //
        // メンバ変数
        //
        private ToolStripItem _statusStripItem;
        private ResourceCollection _resource;

        //
        // プロパティ
        //
        /// <summary>
        /// ステータス・バー・アイテムを取得・設定する。
        /// </summary>
        [Description("フォーム内に格納されている ToolStripLabel コントロールを取得します。")]
        [Category("フレームワーク拡張")]
        public ToolStripItem StatusStripItem
        {
            get
            {
                return this._statusStripItem;
            }
            set
            {
                this._statusStripItem = value;
            }
        }
        /// <summary>
        /// リソース・コレクションを取得する。
        /// </summary>
        public ResourceCollection Resource
        {
            get
            {
                return this._resource;
            }
            set
            {
                this._resource = value;
            }
        }

        //
        // コンストラクタ
        //
        /// <summary>
        /// 設定はnullです。
        /// </summary>
        public StatusStripManager()
            :
            this( null, null )
        {
        }
        /// <summary>
        /// statusStripに設定されたコントロールの制御を行います。
        /// </summary>
        public StatusStripManager( ToolStripItem statusStrip, ResourceCollection resource )
        {
            this._statusStripItem = statusStrip;
            this._resource = resource;
        }

        //
        // メソッド
        //
        public void Load( Sheet control )
        {
            // If either property is null at this point, no handlers are attached, and assigning
            // the properties later does not attach them.
            if ( this.Resource == null || StatusStripItem == null )
            {
                return;
            }

            control.EnteredCell += new EventHandler( OnEnteredCell );
            control.LeaveCell += new LeaveCellEventHandler( OnLeaveCell );
        }
        private void OnEnteredCell( object sender, EventArgs e )
        {
            // Checked again on every event because both properties are public and can be set to
            // null after Load.
            if ( this.Resource == null || StatusStripItem == null )
            {
                return;
            }

            Sheet shData = (Sheet) sender;

            if ( shData == null )
            {
                return;
            }
            // A sheet that is not on a form has no form name for the lookup key, so the status
            // text is left alone.
            if ( shData.FindForm() == null )
            {
                return;
            }

            // Column and row go into the key as strings, so column 2, row 5 becomes "2" and "5".
            Position position = shData.ActivePosition;
            ResourceEntity resourceEntity = this.Resource.GetResourceEntity(
                new ResourceEntity
                (
                    shData.FindForm().Name,
                    shData.Name,
                    position.Column.ToString(),
                    position.Row.ToString()
                )
            );

            // When nothing matches, the previous text stays in place until the leave handler
            // resets it.
            if ( resourceEntity != null )
            {
                this.StatusStripItem.Text = resourceEntity.Text;
            }
        }
        private void OnLeaveCell( object sender, LeaveCellEventArgs e )
        {
            if ( this.Resource == null || StatusStripItem == null )
            {
                return;
            }

            Sheet shData = (Sheet) sender;

            if ( shData == null )
            {
                return;
            }
            if ( shData.FindForm() == null )
            {
                return;
            }

            // 終了イベントが発生したら、初期化する。
            ResourceEntity resourceEntity = this.Resource.GetResourceEntity(
                new ResourceEntity
                (
                    shData.FindForm().Name,
                    "*"
                )
            );

            if ( resourceEntity != null )
            {
                this.StatusStripItem.Text = resourceEntity.Text;
            }
            else
            {
                // With no form-wide entry, the item is blanked so that stale cell help does not
                // linger.
                this.StatusStripItem.Text = string.Empty;
            }
        }
    }
}
