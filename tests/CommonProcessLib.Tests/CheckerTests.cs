/*
 * Runs Checker.DoCheck on a text box, a date picker and a combo box, first empty and then filled,
 * and reads each result through its Is… predicates. The last block switches the text to full-width
 * characters to show how byte length and character length differ.
 */
using CommonControlsLib.Controls;
using CommonProcessLib.Check;
using Xunit;

namespace CommonProcessLib.Tests
{
    public class CheckerTests
    {
        [Fact]
        public void EmptyControlsAreReportedAndFilledOnesPass()
        {
            using (var text = new CustomTextBox())
            using (var date = new CustomDateTimePicker())
            using (var combo = new CustomComboBox { IdField = "Key", NameField = "Value" })
            {
                // Whitespace alone still counts as not input, as the first assertion expects.
                text.Text = "  ";
                date.Value = null;
                // Even with index 0 selected after Create, IsNotSelect is expected to hold; only
                // the ItemSelect with key "1" below counts as a choice here.
                combo.Create(new[] { new System.Collections.Generic.KeyValuePair<string, string>("1", "東京") }, true);
                combo.SelectedIndex = 0;
                Assert.True(Checker.DoCheck(text).IsNotInput());
                Assert.True(Checker.DoCheck(date).IsNotInput());
                Assert.True(Checker.DoCheck(combo).IsNotSelect());

                text.Text = "AB12";
                date.Value = new System.DateTime(2024, 4, 1);
                combo.ItemSelect("1");
                Assert.False(Checker.DoCheck(text).IsNotInput());
                Assert.False(Checker.DoCheck(text).IsInWide());
                Assert.False(Checker.DoCheck(date).IsNotInput());
                Assert.False(Checker.DoCheck(combo).IsNotSelect());
                // Four half-width characters are four bytes, so a byte limit of 4 is met exactly.
                Assert.False(Checker.DoCheck(text, 4, Checker.LengthKinds.OfByte).IsNotLengthJust());

                // Full-width text: two bytes a character.
                text.Text = "ＡＢ１";
                Assert.True(Checker.DoCheck(text).IsInWide());
                // Three full-width characters take six bytes, which is over the limit of 4, while
                // counted by length they are exactly 3.
                var length = Checker.DoCheck(text, 4, Checker.LengthKinds.OfByte);
                Assert.True(length.IsLengthOver() && length.IsNotLengthJust());
                Assert.False(Checker.DoCheck(text, 3, Checker.LengthKinds.OfLength).IsNotLengthJust());
            }
        }
    }
}
