/*
 * Opens the main window on seeded or deleted data files and checks its behaviour through menus,
 * cells and timer ticks. The tests cover the clock and the two calendars at start, the listing of
 * pending tasks in deadline order with per-day counts, the exit question and write-back, deadline
 * failure and flashing, ending tasks by their state cells, the past view, the text pop-up and
 * help. Each seeded task is written with Line, so ReadData can be compared against the same
 * strings.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;
using static IXDADOR.Tests.Ui;

namespace IXDADOR.Tests
{
    [Collection("Windows")]
    public class MainFromTests
    {
        /// <summary>
        /// Tomorrow at 18:00 and three days ahead at 09:30; both are still pending when the window
        /// opens.
        /// </summary>
        private static readonly DateTime Sooner = DateTime.Today.AddDays(1).AddHours(18);
        private static readonly DateTime Later = DateTime.Today.AddDays(3).AddHours(9.5);

        /// <summary>
        /// Two pending tasks, the later one first, and one finished early on the later one's day.
        /// </summary>
        private static readonly string[] ThreeTasks =
        {
            Line(Later, "歯医者", "私用", 0),
            Line(Sooner, "会議の資料", "仕事", 0),
            Line(Later.AddHours(2), "報告書", "仕事", 1),
        };

        [Fact]
        public void StartOpensTheMainWindowWithThisMonthTheNextAndTheClock()
        {
            File.Delete(DataFile);
            MainFrom shown = null;
            string clock = null;
            // The window's checks and its exit run inside the handler, as RunProgram returns only
            // once the window is closed.
            OnNextForm(f =>
            {
                shown = (MainFrom)f;
                clock = Find<Label>(f, "labNowTime").Text;
                Answer(DialogResult.Yes);
                ClickMenu(shown, "終了");
            });
            RunProgram();

            Assert.Equal("未来にやるべき事", shown.Text);
            // Only the first ten characters, the yyyy/MM/dd date, are compared, so the clock's
            // minute may differ.
            Assert.Equal(DateTime.Now.ToString(PubFunc.pubDataFormat).Substring(0, 10), clock.Substring(0, 10));
            Assert.Equal(DateTime.Today.Month, shown.myDays1.Month);
            // AddMonths(1) makes a December start expect January in the second calendar.
            Assert.Equal(DateTime.Today.AddMonths(1).Month, shown.myDays2.Month);
            Assert.True(shown.IsDisposed);
        }

        [Fact]
        public void OpeningShowsPendingTasksInDeadlineOrderAndCountsTasksPerDay()
        {
            WriteData(ThreeTasks);
            using (MainFrom form = Open())
            {
                // Only the two pending tasks are listed; the finished one goes to rowArr2.
                Assert.Equal(2, form.mainView.Rows.Count);
                Assert.Equal(new[] { "会議の資料", "歯医者" }, new[] { Cell(form, 0, "cText"), Cell(form, 1, "cText") });
                Assert.Equal(Sooner.ToString("yyyy/MM/dd HH:mm"), Cell(form, 0, "cEDate"));
                Assert.Equal("仕事", Cell(form, 0, "cType"));
                TimeSpan left = Later - DateTime.Now;
                // Only the days are fixed; hours and minutes follow 時 and 分 and shift as time
                // passes.
                Assert.Matches("^" + left.Days + "日" + "\\d+時\\d+分$", Cell(form, 1, "cTime"));
                Assert.Equal(new[] { "成功", "失敗", "消去" }, new[] { Cell(form, 1, "cState1"), Cell(form, 1, "cState2"), Cell(form, 1, "cState3") });
                Assert.Equal(1, myDays.MyDays.htCount[Sooner.ToString("yyyyMMdd")]);
                // The day count includes finished tasks: Later's day has the pending 歯医者 and the
                // finished 報告書, giving 2.
                Assert.Equal(2, myDays.MyDays.htCount[Later.ToString("yyyyMMdd")]);
                Assert.Single(form.rowArr2);
            }
        }

        [Fact]
        public void ExitAsksFirstAndThenWritesTheSameLinesBack()
        {
            WriteData(ThreeTasks);
            bool stayedOpen = false;
            OnNextForm(main =>
            {
                // The file is deleted after opening, so its reappearance can only come from the
                // exit.
                File.Delete(DataFile);
                Answer(DialogResult.No);
                ClickMenu((MainFrom)main, "終了");
                // After No the window is still shown and nothing has been written.
                stayedOpen = main.Visible && !File.Exists(DataFile);
                Answer(DialogResult.Yes);
                ClickMenu((MainFrom)main, "終了");
            });
            RunProgram();

            Assert.True(stayedOpen);
            // The lines come back identical and in the order they were seeded.
            Assert.Equal(ThreeTasks, ReadData());
        }

        /// <summary>
        /// Of the two tasks left, only the one due within a day flashes: its own row alternates
        /// between the two colours and is painted again in the second.
        /// </summary>
        [Fact]
        public void PendingTaskPastItsDeadlineFailsOnTheNextTickAndANearOneFlashes()
        {
            // An hour past fails on the tick; the task an hour ahead is due within a day and
            // flashes, while Later, three days ahead, does not.
            DateTime passed = DateTime.Now.AddHours(-1);
            WriteData(Line(passed, "期限切れ", "仕事", 0), Line(Later, "歯医者", "私用", 0), Line(DateTime.Now.AddHours(1), "電話", "仕事", 0));
            using (MainFrom form = Open())
            {
                // Waits, up to 3000 ms, until the passed task has left the pending list.
                Pump(3000, () => form.rowArr1.Count == 2);
                Pump(3000, () => form.mainView.Rows[0].DefaultCellStyle.BackColor == PubFunc.Color1);
                Assert.NotEqual(PubFunc.Color1, form.mainView.Rows[1].DefaultCellStyle.BackColor);
                int paintedInColor2 = 0;
                // Counts paints of row 0 while it is in Color2, showing the row is redrawn and not
                // only recoloured.
                form.mainView.RowPostPaint += (s, e) =>
                {
                    if (e.RowIndex == 0 && form.mainView.Rows[0].DefaultCellStyle.BackColor == PubFunc.Color2)
                        paintedInColor2++;
                };
                Pump(3000, () => paintedInColor2 > 0);
                Assert.True(paintedInColor2 > 0);

                Assert.Equal(new[] { "電話", "歯医者" }, new[] { Cell(form, 0, "cText"), Cell(form, 1, "cText") });
                rowStruct failed = (rowStruct)form.rowArr2.Cast<rowStruct>().Single();
                Assert.Equal("期限切れ", failed.text);
                Assert.Equal(2, failed.flg);

                ClickMenu(form, "過去");
                Assert.Equal("戻る", form.MainMenuStrip.Items[0].Text);
                Assert.Equal(1, form.mainView.Rows.Count);
                Assert.Equal("期限切れ", Cell(form, 0, "cText"));
                // A finished row shows only the state matching its flag, here 失敗 in the middle
                // column.
                Assert.Equal(new[] { "", "失敗", "" }, new[] { Cell(form, 0, "cState1"), Cell(form, 0, "cState2"), Cell(form, 0, "cState3") });

                ClickMenu(form, "戻る");
                Assert.Equal("電話", Cell(form, 0, "cText"));
            }
        }

        [Fact]
        public void SuccessMovesATaskToThePastAndRemoveDropsItAfterConfirmation()
        {
            WriteData(ThreeTasks);
            using (MainFrom form = Open())
            {
                Answer(DialogResult.Yes);
                // Row 0 is 会議の資料, the sooner task; Yes answers its confirmation.
                ClickCell(form, 0, "cState1");
                Assert.Equal(1, form.mainView.Rows.Count);
                // The success is appended after the already finished 報告書, with flag 1.
                Assert.Equal(new[] { "報告書", "会議の資料" }, form.rowArr2.Cast<rowStruct>().Select(r => r.text));
                Assert.Equal(1, form.rowArr2.Cast<rowStruct>().Last().flg);

                // Answering No to removal leaves the pending task in place.
                Answer(DialogResult.No);
                ClickCell(form, 0, "cState3");
                Assert.Single(form.rowArr1);

                Answer(DialogResult.Yes);
                ClickCell(form, 0, "cState3");
                Assert.Equal(0, form.mainView.Rows.Count);
                Assert.Empty(form.rowArr1);
                Assert.Equal(2, form.rowArr2.Count);
            }
        }

        [Fact]
        public void ActionsAreIgnoredWhileThePastIsShown()
        {
            WriteData(ThreeTasks);
            using (MainFrom form = Open())
            {
                ClickMenu(form, "過去");
                // Clicking 消去 in the past view changes neither the shown row nor the pending list.
                ClickCell(form, 0, "cState3");
                Assert.Equal(1, form.mainView.Rows.Count);
                Assert.Equal(2, form.rowArr1.Count);
            }
        }

        [Fact]
        public void DoubleClickOnATextShowsItWhole()
        {
            WriteData(ThreeTasks);
            using (MainFrom form = Open())
            {
                // The true argument asks for a double-click on the cell.
                ClickCell(form, 0, "cText", true);
                // The pop-up is found among the open forms after the call returns, so it is shown
                // without blocking, and the test closes it.
                TipsFrm tips = Application.OpenForms.OfType<TipsFrm>().Single();
                Assert.Equal("会議の資料", Find<TextBox>(tips, "txtText").Text);
                tips.Close();
            }
        }

        [Fact]
        public void HelpOpensTheHelpDialog()
        {
            File.Delete(DataFile);
            using (MainFrom form = Open())
            {
                Form opened = null;
                // The handler closes the dialog so that the menu click can return.
                OnNextForm(f => { opened = f; f.Close(); });
                ClickMenu(form, "ヘルプ");
                Assert.IsType<HelpFrm>(opened);
            }
        }

        [Fact]
        public void TheSecondCalendarShowsTheMonthAfterTheFirst()
        {
            File.Delete(DataFile);
            using (MainFrom form = Open())
            {
                // Setting December moves the second calendar to January of the next year.
                Find<NumericUpDown>(form, "nudMonth").Value = 12;
                Assert.Equal(12, form.myDays1.Month);
                Assert.Equal(1, form.myDays2.Month);
                Assert.Equal(form.myDays1.Year + 1, form.myDays2.Year);
            }
        }
    }
}
