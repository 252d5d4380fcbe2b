/*
 * Applies and records a per-sheet font face for ElTabelle sheets. Load builds a font from the
 * form's font name combined with the sheet's own size, style, unit and GDI settings. If a stored
 * StyleEntity matches the form and sheet name, Load swaps in that entry's font name instead. The
 * result is assigned to the sheet body and to every header and footer area. Save appends an entry
 * holding the sheet's current font name, under the same form and sheet names that Load looks up.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Xml.Serialization;

using GrapeCity.Win.ElTabelleSheet;

using VALRIVIA.Framework.Collections;
using VALRIVIA.Framework.Xml;
using VALRIVIA.Framework.Xml.Serialization;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// ワークビューのコントロールの拡張スタイルの制御を行うクラスです。
    /// 
    /// StyleManager.csクラスはワークビューのコントロールの拡張スタイルの制御を行うクラスです。
    /// </summary>
    internal class StyleManager
    {
        //
        // メンバ変数
        //
        private StyleCollection _style;

        //
        // プロパティ
        //
        /// <summary>
        /// スタイル・クラスを取得・設定する。
        /// </summary>
        public StyleCollection Style
        {
            get
            {
                return this._style;
            }
            set
            {
                this._style = value;
            }
        }

        //
        // コンストラクタ
        //
        /// <summary>
        /// コンストラクタ・メソッド。設定はnullです。
        /// </summary>
        public StyleManager()
            :
            this( null )
        {
        }
        /// <summary>
        /// コンストラクタ・メソッド
        /// </summary>
        /// <param name="style"></param>
        public StyleManager( StyleCollection style )
        {
            this._style = style;
        }

        //
        // メソッド
        //
        /// <summary>
        /// 読み込み処理
        /// </summary>
        /// <param name="control"></param>
        public void Load( Sheet control )
        {
            // With no collection, the sheet and its headers keep their current fonts. When a
            // collection is set, the sheet must sit on a form, since FindForm's result is used
            // directly.
            if ( this.Style == null )
            {
                return;
            }

            // フォントのセット

            // 取り敢えずフォーム・フォントを設定する。
            Font font = ( Font ) new Font(
                control.FindForm().Font.Name,          // フォント名
                control.Font.Size,                  // テキストの大きさ
                control.Font.Style,                 // フォントの変型
                control.Font.Unit,                  // テキストの大きさの単位
                control.Font.GdiCharSet,            // このフォントの GDI 文字セットを取得します。
                control.Font.GdiVerticalFont        // GDI 垂直フォントかどうかを示す値を取得します。
            );

            // The key is the form name plus the sheet name. Only the face can change: a 9pt bold
            // sheet stays 9pt bold in whichever face is chosen.
            StyleEntity styleEntity = this.Style.GetStyleEntity(
                new StyleEntity( control.FindForm().Name, control.Name )
            );

            if ( styleEntity != null )
            {
                // An entry whose FontName is null or empty leaves the form's face in effect.
                if ( styleEntity.FontName != null && styleEntity.FontName != String.Empty )
                {
                    font = (Font) new Font(
                        styleEntity.FontName,                  // フォント名
                        control.Font.Size,                  // テキストの大きさ
                        control.Font.Style,                 // フォントの変型
                        control.Font.Unit,                  // テキストの大きさの単位
                        control.Font.GdiCharSet,            // このフォントの GDI 文字セットを取得します。
                        control.Font.GdiVerticalFont        // GDI 垂直フォントかどうかを示す値を取得します。
                    );
                }
            }

            // シートのフォント
            control.Font        = font;

            // ヘッダーのフォント
            control.CornerHeaders.Font      = font;
            // These areas receive the same Font object as the sheet body and corner headers, so
            // their face always matches the cells.
            control.CornerFooters.Font      = font;
            control.ColumnHeaders.Font      = font;
            control.ColumnFooters.Font      = font;
            control.RowHeaders.Font         = font;
            control.RowFooters.Font         = font;
        }
        /// <summary>
        /// 設定物の保存する。
        /// </summary>
        /// <param name="control"></param>
        public void Save( Sheet control )
        {
            StyleEntity styleEntity;

            styleEntity = new StyleEntity();

            styleEntity.Window      = control.FindForm().Name;
            styleEntity.Control     = control.Name;
            // Only the face name is recorded. Size and style are not stored, because Load takes
            // them from the sheet itself.
            styleEntity.FontName    = control.Font.Name;

            // Style must be set before Save is called. Each call adds a new entry, and whether a
            // repeat for the same form and sheet replaces or duplicates one is up to
            // StyleCollection.
            this.Style.Add( styleEntity );
        }
    }
}
