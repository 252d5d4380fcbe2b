using VALRIVIA.Framework.UI.Forms.Control;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// ドラッグアンドドロップイベントハンドラのクラスです。
    /// 
    /// DragDropRangeEventHandler.csクラスはドラッグアンドドロップイベントハンドラのクラスです。
    /// </summary>
    public delegate void DragDropRangeEventHandler( object sender, DragDropRangeEventArgs e );
}
