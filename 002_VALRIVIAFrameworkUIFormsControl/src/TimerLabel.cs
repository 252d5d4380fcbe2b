using System.ComponentModel;
using System.Windows.Forms;
using System.Timers;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 時刻を表示するラベルです。
	/// </summary>
	public class TimerLabel : DateTimeLabel
	{
		private System.Timers.Timer _timer;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public TimerLabel()
		{
			// System.Timers.Timer raises Elapsed on a thread-pool thread, not on the UI thread.
			_timer = new System.Timers.Timer();
			_timer.Elapsed += new ElapsedEventHandler(OnTimerElapsed);
		}

		/// <summary>
		/// 使用されているリソースを解放します。
		/// </summary>
		/// <param name="disposing">マネージ リソースを解放する場合は true</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && _timer != null)
			{
				_timer.Stop();
				_timer.Elapsed -= new ElapsedEventHandler(OnTimerElapsed);
				_timer.Dispose();
			}
			base.Dispose(disposing);
		}
		
		/// <summary>
		/// イベントを発生させる必要があるかどうかを示す値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("イベントを発生させる必要があるかどうかを示す値を取得または設定します。")]
		public bool TimerEnabled
		{
			get { return _timer.Enabled; }
			// The timer starts disabled; the clock advances only after TimerEnabled is set to
			// true.
			set { _timer.Enabled = value; }
		}

		/// <summary>
		/// イベントの発生間隔を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("イベントの発生間隔を取得または設定します。")]
		public double TimerInterval
		{
			get { return _timer.Interval; }
			set { _timer.Interval = value; }
		}

		/// <summary>
		/// タイマー イベントです。
		/// </summary>
		/// <param name="sender">イベント発生源</param>
		/// <param name="e">イベント引数</param>
		private void OnTimerElapsed(object sender, ElapsedEventArgs e)
		{
			// 時刻を更新する
			ValueChange(System.DateTime.Now);
		}

		/// <summary>
		/// 値を時刻に反映させます。
		/// </summary>
		/// <param name="value">時刻</param>
		delegate void ValueChangeCallback(System.DateTime value);

		/// <summary>
		/// 値を時刻に反映させます。
		/// </summary>
		/// <param name="value">時刻</param>
		private void ValueChange(System.DateTime value)
		{
			// Elapsed arrives off the UI thread, so the update is marshalled back through Invoke
			// before Value touches the control.
			if (InvokeRequired)
			{
				ValueChangeCallback d = new ValueChangeCallback(ValueChange);
				// Invoke blocks the timer thread until the UI thread has applied the value.
				Invoke(d, new object[] { value });
			}
			else
			{
				Value = value;
			}
		}
	}
}
