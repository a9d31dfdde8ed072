/*
 * Throttles progress-display updates for a loop and relays progress steps to handlers of
 * ProgressChangeEvent; Initialize sets the counters that AcceptProgress uses.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiProgressData {
		private PckaikeiProgressChangeEventHandler ProgressChanged;
		private double denominator;
		private int currentCount;
		private int totalCount;

		public event PckaikeiProgressChangeEventHandler ProgressChangeEvent {
			add { ProgressChanged += value; }
			remove { ProgressChanged -= value; }
		}

		public PckaikeiProgressData() {}

		/// <summary>
		/// 分母と総回数を指定して初期化を行う
		/// </summary>
		public void Initialize(double denominator, int totalCount) {
			this.denominator = denominator;
			this.totalCount = totalCount;
			this.currentCount = 1;
		}

		/// <summary>
		/// 進捗度を確認し、フォーム更新処理を行う必要があるかどうかを返す
		/// </summary>
		public bool AcceptProgress(int count) {
			// ゼロ除算になったら常にtrue
			if (this.denominator == 0) return true;

			// With denominator 1000 and totalCount 10 the step is 100, so the first true comes at
			// count 99 and the next at 199 once currentCount is 2; (count + 1) / currentCount is
			// integer division.
			if (this.denominator / this.totalCount <= (count + 1) / this.currentCount) {
				this.currentCount++;
				return true;
			}
			return false;
		}

		/// <summary>
		/// プログレスバー増加イベントを発生させる
		/// </summary>
		public void AddProgress(int value) {
			ProgressChanged(value);
		}
	}
}
