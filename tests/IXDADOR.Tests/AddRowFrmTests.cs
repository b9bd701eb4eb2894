/*
 * Drives the add dialog through the main window's 新規 menu. One test fills the dialog for two
 * chosen days and checks for two pending rows, a count of one on each day and two saved lines. The
 * other presses OK with an empty text and checks that the dialog stays open and nothing is added,
 * counted or saved.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;
using static IXDADOR.Tests.Ui;

namespace IXDADOR.Tests
{
    [Collection("Windows")]
    public class AddRowFrmTests
    {
        [Fact]
        public void AddingATaskOnTwoChosenDaysGivesTwoPendingRowsCountsAndSavedLines()
        {
            File.Delete(DataFile);
            DateTime day1 = DateTime.Today.AddDays(2);
            DateTime day2 = DateTime.Today.AddDays(9);
            using (MainFrom form = Open())
            {
                // The chosen days are set directly as yyyyMMdd integers, the form AddRowFrm splits
                // into year, month and day.
                myDays.MyDays.GetDays = new[] { int.Parse(day1.ToString("yyyyMMdd")), int.Parse(day2.ToString("yyyyMMdd")) };
                OnNextForm(f =>
                {
                    // Today plus 14.5 hours is 14:30; the dialog keeps only hour and minute, so
                    // each row's deadline is its own day at 14:30.
                    Find<DateTimePicker>(f, "dtpTime").Value = DateTime.Today.AddHours(14.5);
                    Find<TextBox>(f, "txtText").Text = "買い物";
                    Find<TextBox>(f, "txtType").Text = "私用";
                    Find<Button>(f, "btnOK").PerformClick();
                });
                // The handler is set before the click because the dialog opens inside it.
                ClickMenu(form, "新規");

                Assert.Equal(2, form.mainView.Rows.Count);
                Assert.Equal(2, form.rowArr1.Count);
                Assert.Equal(1, myDays.MyDays.htCount[day1.ToString("yyyyMMdd")]);
                Assert.Equal(1, myDays.MyDays.htCount[day2.ToString("yyyyMMdd")]);
                // The saved lines are checked while the window is still open, in the order the
                // days were chosen.
                Assert.Equal(new[] { Line(day1.AddHours(14.5), "買い物", "私用", 0), Line(day2.AddHours(14.5), "買い物", "私用", 0) }, ReadData());
            }
        }

        [Fact]
        public void AnEmptyTextKeepsTheDialogOpenAndAddsNothing()
        {
            File.Delete(DataFile);
            using (MainFrom form = Open())
            {
                bool stayedOpen = false;
                OnNextForm(f =>
                {
                    // The answer is queued first for the message box the empty text raises.
                    Answer(DialogResult.OK);
                    Find<Button>(f, "btnOK").PerformClick();
                    stayedOpen = f.Visible;
                    // Cancel closes the dialog through its DialogResult so the menu click can
                    // return.
                    Find<Button>(f, "btnCancel").PerformClick();
                });
                ClickMenu(form, "新規");

                Assert.True(stayedOpen);
                Assert.Empty(form.rowArr1);
                Assert.Empty(myDays.MyDays.htCount);
                Assert.Empty(ReadData());
            }
        }
    }
}
