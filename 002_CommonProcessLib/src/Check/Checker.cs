/*
 * Checks the contents of custom text boxes, date pickers and combo boxes, and shows warning
 * message boxes for failed checks. Each DoCheck overload creates a fresh CheckerResult with every
 * flag false, sets only the flags for the problems it finds, and returns it as ICheckerResult. The
 * caller reads the flags and passes the matching MessageKinds value and a field label to
 * ViewMessage. ViewMessage builds the Japanese text and shows it with the application's product
 * name as the caption.
 */
using System;
using System.Windows.Forms;
using CommonControlsLib.Controls;
using CommonProcessLib.Process;
using Microsoft.VisualBasic;				// 文字種変換に使用

namespace CommonProcessLib.Check
{
	/// <summary>
	/// 入力内容のチェッククラスです。
	/// </summary>
	public class Checker
	{
		/// <summary>
		/// Each member matches one flag of CheckerResult.ResultValue and one case of ViewMessage;
		/// any other value makes ViewMessage throw ArgumentException.
		/// </summary>
		public enum MessageKinds
		{
			NotInput = 0,
			NotSelect = 1,
			NotDate = 2,
			NotLengthJust = 3,
			LengthOver = 4,
			RangeOver = 5,
			InWide = 6,
		}

		/// <summary>
		/// OfByte measures text with StringOperation.GetByteCount and OfLength with the character
		/// count; in messages OfByte is worded as digits (桁) or Byte, and OfLength as characters
		/// (文字).
		/// </summary>
		public enum LengthKinds
		{
			OfByte = 0,
			OfLength = 1,
		}

		/// <summary>
		/// Callers see only the ICheckerResult interface; the struct's default leaves every flag
		/// false until a DoCheck sets one.
		/// </summary>
		protected class CheckerResult : ICheckerResult
		{
			// 各チェック結果の保持
			public ResultValue Value;
			public struct ResultValue
			{
				public bool NotInput;
				public bool NotSelect;
				public bool NotDate;
				public bool NotLengthJust;
				public bool LengthOver;
				public bool RangeOver;
				public bool InWide;
			}

			#region ICheckerResult メンバ
			public bool IsNotInput() { return this.Value.NotInput; }

			public bool IsNotSelect() { return this.Value.NotSelect; }

			public bool IsNotDate() { return this.Value.NotDate; }

			public bool IsNotLengthJust() { return this.Value.NotLengthJust; }

			public bool IsLengthOver() { return this.Value.LengthOver; }

			public bool IsRangeOver() { return this.Value.RangeOver; }

			public bool IsInWide() { return this.Value.InWide; }

			#endregion

		}

		// テキストボックスの入力チェック
		public static ICheckerResult DoCheck(CustomTextBox aTarget)
		{
			// At most one flag is set, because the wide-character test runs only on non-empty
			// input. Trimmed text counts as wide when GetByteCount disagrees with its character
			// count; for example, a 3-character entry is flagged unless GetByteCount returns 3.
			CheckerResult checkerResult = new CheckerResult();

			// 未入力チェック
			if (aTarget.IsEmptyValue(true)) { checkerResult.Value.NotInput = true; }

			// 全角入力チェック
			else if ((Process.StringOperation.GetByteCount(aTarget.Text.Trim()) != aTarget.Text.Trim().Length)) { checkerResult.Value.InWide = true; }

			return checkerResult;
		}

		// 日時コントロールの入力チェック
		public static ICheckerResult DoCheck(CustomDateTimePicker aTarget)
		{
			CheckerResult checkerResult = new CheckerResult();

			// 未入力チェック
			if (aTarget.IsNothingValue()) { checkerResult.Value.NotInput = true; }

			return checkerResult;
		}

		// コンボボックスの選択チェック
		public static ICheckerResult DoCheck(CustomComboBox aTarget)
		{
			CheckerResult checkerResult = new CheckerResult();

			// 未選択チェック
			if (!aTarget.IsSelected()) { checkerResult.Value.NotSelect = true; }

			return checkerResult;
		}

		// テキストボックスの長さチェック
		public static ICheckerResult DoCheck(CustomTextBox aTarget, short aLength, LengthKinds aLengthKind)
		{
			// The exact-length test and the over-length test both run, so an over-long entry sets
			// NotLengthJust and LengthOver together. With aLength 5 and OfLength, trimmed
			// "abcdefg" (7) sets both, and "abc" (3) sets only NotLengthJust. Any other kind value
			// sets nothing.
			CheckerResult checkerResult = new CheckerResult();

			// 長さジャストチェック
			switch (aLengthKind)
			{
				case LengthKinds.OfByte:
					if (Process.StringOperation.GetByteCount(aTarget.Text.Trim()) != aLength) { checkerResult.Value.NotLengthJust = true; }
					break;
				case LengthKinds.OfLength:
					if (aTarget.Text.Trim().Length != aLength) { checkerResult.Value.NotLengthJust = true; }
					break;
			}

			// 指定バイト数より大きいチェック
			switch (aLengthKind)
			{
				case LengthKinds.OfByte:
					if (Process.StringOperation.GetByteCount(aTarget.Text.Trim()) > aLength) { checkerResult.Value.LengthOver = true; }
					break;
				case LengthKinds.OfLength:
					if (aTarget.Text.Trim().Length > aLength) { checkerResult.Value.LengthOver = true; }
					break;
			}

			return checkerResult;
		}

		// 年月日のテキストボックスの日付妥当チェック
		//  31/02/2006などの入力チェック用
		public static ICheckerResult DoCheck(CustomTextBox aYear, CustomTextBox aMonth, CustomTextBox aDay)
		{
			CheckerResult checkerResult = new CheckerResult();

			// The parts are joined with slashes, so "2006", "02", "31" gives "2006/02/31", which
			// DateTime.TryParse rejects under the current culture, setting NotDate.
			string dateString = String.Format("{0}/{1}/{2}", aYear.Text, aMonth.Text, aDay.Text);

			// 日付として妥当かどうかのチェック
			DateTime date;
			if (!DateTime.TryParse(dateString, out date)) { checkerResult.Value.NotDate = true; }

			// 半角形式かどうかのチェック
			if (Process.StringOperation.GetByteCount(dateString) !=
					Process.StringOperation.GetByteCount(Strings.StrConv(dateString, VbStrConv.Narrow, 0)))
			{
				// Reached when narrowing full-width characters with StrConv changes the byte
				// count, so a wide character in any part marks the date invalid even if it parsed.
				checkerResult.Value.NotDate = true;
			}

			return checkerResult;
		}

		// テキストボックスの数値範囲チェック
		public static ICheckerResult DoCheck(CustomTextBox aTarget, double aMinValue, double aMaxValue)
		{
			CheckerResult checkerResult = new CheckerResult();

			double doubleValue;
			// Text that does not parse as a double sets no flag, so non-numeric input passes this
			// check. The bounds are inclusive: with min 1 and max 10, "10" passes and "12" sets
			// RangeOver.
			if (Double.TryParse(aTarget.Text, out doubleValue))
			{
				// 指定範囲内チェック
				if (doubleValue < aMinValue || doubleValue > aMaxValue) { checkerResult.Value.RangeOver = true; }
			}

			return checkerResult;
		}

		public static void ViewMessage(string aTarget, MessageKinds aMessageKind)
		{
			// Passes zeros and OfLength for length and range, values that only the length and
			// range messages print, so those kinds need the full overload.
			Checker.ViewMessage(aTarget, aMessageKind, 0, LengthKinds.OfLength, 0, 0);
		}

		// メッセージの表示
		public static void ViewMessage(string aTarget, MessageKinds aMessageKind, short aLength, LengthKinds aLengthKind, double aMinValue, double aMaxValue)
		{
			string target = null;
			ArgumentException a;

			switch (aMessageKind)
			{
				case MessageKinds.NotInput:
					target = String.Format("【{0}】を入力してください。", aTarget);
					break;

				case MessageKinds.NotSelect:
					target = String.Format("【{0}】を選択してください。", aTarget);
					break;

				case MessageKinds.NotDate:
					target = String.Format("【{0}】を正しく入力してください。", aTarget);
					break;

				case MessageKinds.NotLengthJust:
					switch (aLengthKind)
					{
						case LengthKinds.OfByte:
							target = String.Format("【{0}】は{1}桁で入力してください。", aTarget, aLength);
							break;

						case LengthKinds.OfLength:
							target = String.Format("【{0}】は{1}文字で入力してください。", aTarget, aLength);
							break;
					}
					break;

				case MessageKinds.LengthOver:
					switch (aLengthKind)
					{
						case LengthKinds.OfByte:
							target = String.Format("【{0}】は{1}Byte以内で入力してください。", aTarget, aLength);
							break;

						case LengthKinds.OfLength:
							target = String.Format("【{0}】は{1}文字以内で入力してください。", aTarget, aLength);
							break;
					}
					break;

				case MessageKinds.RangeOver:
					target = String.Format("【{0}】は({1}～{2})の範囲で入力してください。", aTarget, aMinValue, aMaxValue);
					break;

				case MessageKinds.InWide:
					target = String.Format("【{0}】は半角で入力してください。", aTarget);
					break;

				default:
					// An unknown kind throws before any message box is shown.
					throw a = new ArgumentException();
			}

			// メッセージを表示する
			MessageBox.Show(target, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
		}

		// メッセージの表示 内容
		public static void ViewMessage(string aTarget, string aMessageOfContents)
		{
			// Shows the bracketed label followed by the caller's own text, for checks that have no
			// MessageKinds value.
			string target = String.Format("【{0}】{1}", aTarget, aMessageOfContents);

			// メッセージを表示する
			MessageBox.Show(target, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
		}
	}
}
