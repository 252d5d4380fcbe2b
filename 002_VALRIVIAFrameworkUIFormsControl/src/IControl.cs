namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// フレームワークのコントロールであることを示します。
    /// </summary>
    public interface IControl
    {
    }
}
