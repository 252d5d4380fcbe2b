namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System;
    using System.Reflection;
    using System.Threading;
    using System.Windows.Forms;

    /// <summary>
    /// スプラッシュスクリーンの基底クラスです。
    /// ShowSplash は別の UI スレッドでスプラッシュを表示するので、呼び出し元は読み込みを続けられます。
    /// </summary>
    public class SplashForm : Form
    {
        private const int CS_DROPSHADOW = 0x00020000;

        private bool _dropShadow;
        private bool _started;
        private SplashForm _splash;
        /// <summary>
        /// Starts unset; the splash thread sets it once the form it created is first shown.
        /// </summary>
        private readonly ManualResetEvent _shown = new ManualResetEvent(false);

        public SplashForm()
        {
            FormBorderStyle = FormBorderStyle.None;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
        }

        /// <summary>
        /// ウィンドウに影を付けるかどうかを取得または設定します。ハンドル作成前に設定します。
        /// </summary>
        public bool DropShadow
        {
            get { return _dropShadow; }
            set { _dropShadow = value; }
        }

        /// <summary>
        /// アプリケーションの著作権表示を取得します。
        /// </summary>
        public string Copyright
        {
            get
            {
                AssemblyCopyrightAttribute attribute = (AssemblyCopyrightAttribute)System.Attribute.GetCustomAttribute(AppAssembly, typeof(AssemblyCopyrightAttribute));
                return attribute == null ? string.Empty : attribute.Copyright;
            }
        }

        /// <summary>
        /// アプリケーションのバージョンを取得します。
        /// </summary>
        public string Version
        {
            get { return AppAssembly.GetName().Version.ToString(); }
        }

        private Assembly AppAssembly
        {
            // GetEntryAssembly can return null, for example when no managed entry point exists,
            // and the assembly of the runtime type is used then.
            get { return Assembly.GetEntryAssembly() ?? GetType().Assembly; }
        }

        protected override CreateParams CreateParams
        {
            get
            {
                CreateParams cp = base.CreateParams;
                if (_dropShadow)
                {
                    cp.ClassStyle |= CS_DROPSHADOW;
                }
                return cp;
            }
        }

        /// <summary>
        /// 指定した型のスプラッシュを別スレッドで作成して表示します。
        /// </summary>
        /// <param name="type">SplashForm から派生した型</param>
        public void ShowSplash(Type type)
        {
            Thread thread = new Thread(() =>
            {
                // The instance is created here from the type, so its own constructor must set
                // DropShadow; the calling instance's settings are not copied over.
                _splash = (SplashForm)Activator.CreateInstance(type);
                _splash.Shown += delegate { _shown.Set(); };
                Application.Run(_splash);
            });
            // WinForms windows need a single-threaded apartment, and as a background thread it
            // does not keep the process alive.
            thread.SetApartmentState(ApartmentState.STA);
            thread.IsBackground = true;
            _started = true;
            thread.Start();
        }

        /// <summary>
        /// ShowSplash で表示したスプラッシュを閉じます。表示が終わるまで待ちます。
        /// </summary>
        public void CloseSplash()
        {
            // Waits until the splash thread has shown the form, so an early call cannot miss it.
            if (_started && _shown.WaitOne(10000) && !_splash.IsDisposed)
            {
                // Invoke runs Close on the splash thread that owns the form, and closing it ends
                // Application.Run there.
                _splash.Invoke(new MethodInvoker(_splash.Close));
            }
        }
    }
}
