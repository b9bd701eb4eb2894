/*
 * Tests the print command on the main window. The 印刷 menu should open a report whose grid lists
 * the tasks numbered in the main grid's order, and an empty grid should open no report. A print
 * run can also go to a controller that counts pages. Each test first writes data.txt and then
 * opens MainFrom, which loads that file. The form watcher from OnNextForm is set up before the
 * click, because a timer catches the report only once it is shown.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using static IXDADOR.Tests.Ui;

namespace IXDADOR.Tests
{
    [Collection("Windows")]
    public class PrintTests
    {
        [Fact]
        public void PrintShowsTheTasksNumberedInGridOrder()
        {
            DateTime sooner = DateTime.Today.AddDays(1).AddHours(18);
            DateTime later = DateTime.Today.AddDays(3).AddHours(9.5);
            // The later task is written first, so rows that list the sooner one first show the
            // grid's order, not the file's.
            WriteData(Line(later, "歯医者", "私用", 0), Line(sooner, "会議の資料", "仕事", 0));
            using (MainFrom form = Open())
            {
                string[][] shown = null;
                OnNextForm(f =>
                {
                    // Single throws unless the viewer holds exactly one DataGridView.
                    DataGridView grid = ((ReportFrm)f).crystalReportViewer1.Controls.OfType<DataGridView>().Single();
                    shown = grid.Rows.Cast<DataGridViewRow>()
                        .Select(r => r.Cells.Cast<DataGridViewCell>().Select(c => Convert.ToString(c.Value)).ToArray()).ToArray();
                    // Closing the report ends the wait; if it is shown modally, the menu click
                    // returns only then.
                    f.Close();
                });
                ClickMenu(form, "印刷");

                // If no report opened, shown stays null and this fails.
                Assert.Equal(new[]
                {
                    new[] { "1", sooner.ToString("yyyy/MM/dd HH:mm"), "会議の資料", "仕事" },
                    new[] { "2", later.ToString("yyyy/MM/dd HH:mm"), "歯医者", "私用" },
                }, shown);
            }
        }

        /// <summary>
        /// Counts the pages printed, each drawn on a bitmap instead of a printer.
        /// </summary>
        private class PageCounter : PrintController
        {
            public int Pages;
            private Bitmap page;
            private Graphics graphics;

            public override Graphics OnStartPage(PrintDocument document, PrintPageEventArgs e)
            {
                // Each page printed calls OnStartPage once, so this counts pages.
                Pages++;
                page = new Bitmap(e.PageBounds.Width, e.PageBounds.Height);
                graphics = Graphics.FromImage(page);
                return graphics;
            }

            public override void OnEndPage(PrintDocument document, PrintPageEventArgs e)
            {
                graphics.Dispose();
                page.Dispose();
            }
        }

        [Fact]
        public void PrintingTheGridGoesOnToMorePagesWhenItsRowsDoNotFitOnOne()
        {
            WriteData(Enumerable.Range(1, 100).Select(i => Line(DateTime.Today.AddDays(i), "用事" + i, "私用", 0)).ToArray());
            using (MainFrom form = Open())
            {
                PageCounter counter = new PageCounter();
                ((PrintDocument)typeof(MainFrom).GetField("printDocument1", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form)).PrintController = counter;
                typeof(MainFrom).GetMethod("Print", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { null, EventArgs.Empty });
                // With 100 rows, any count from 2 up shows that paging happened.
                Assert.InRange(counter.Pages, 2, 100);
            }
        }

        [Fact]
        public void PrintWithAnEmptyGridOpensNoReport()
        {
            WriteData();
            using (MainFrom form = Open())
            {
                Form opened = null;
                using (OnNextForm(f => { opened = f; f.Close(); }))
                {
                    ClickMenu(form, "印刷");
                    // In 300 ms the 50 ms watcher ticks several times, so any report would be
                    // caught before the timer is disposed.
                    Pump(300);
                }
                Assert.Null(opened);
            }
        }
    }
}
