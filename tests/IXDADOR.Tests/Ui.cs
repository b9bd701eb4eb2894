using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

namespace IXDADOR.Tests
{
    /// <summary>
    /// Drives the windows as a user would: answers the next dialog that opens, clicks cells and
    /// menus, and writes data.txt beside the program.
    /// </summary>
    static class Ui
    {
        public static readonly string DataFile = Path.Combine(Application.StartupPath, "data.txt");

        private static Timer pending;

        /// <summary>
        /// Runs the action on the next form that opens, once it is shown (a modal dialog too). A
        /// wait left over from a failed test is dropped.
        /// </summary>
        public static Timer OnNextForm(Action<Form> action)
        {
            List<Form> known = Application.OpenForms.Cast<Form>().ToList();
            if (pending != null)
                pending.Dispose();
            Timer timer = pending = new Timer();
            timer.Interval = 50;
            timer.Tick += delegate
            {
                Form f = Application.OpenForms.Cast<Form>().FirstOrDefault(x => !known.Contains(x) && x.Visible);
                if (f == null)
                    return;
                timer.Stop();
                timer.Dispose();
                // MainFrom leaves its dialogs undisposed. Mono finalizes them at exit, in any
                // order with the fonts they lay out with, which can fail, so they are left out.
                GC.SuppressFinalize(f);
                action(f);
            };
            timer.Start();
            return timer;
        }

        /// <summary>
        /// Answers the next dialog, such as a confirmation.
        /// </summary>
        public static void Answer(DialogResult result)
        {
            OnNextForm(f => f.DialogResult = result);
        }

        public static T Find<T>(Control parent, string name) where T : Control
        {
            return (T)parent.Controls.Find(name, true).Single();
        }

        public static void ClickMenu(MainFrom form, string text)
        {
            form.MainMenuStrip.Items.Cast<ToolStripItem>().Single(i => i.Text == text).PerformClick();
        }

        /// <summary>
        /// A single click goes through the grid's own mouse down, up and click at the centre of
        /// the cell, as a user's does.
        /// </summary>
        public static void ClickCell(MainFrom form, int row, string column, bool doubleClick = false)
        {
            int col = form.mainView.Columns[column].Index;
            if (!doubleClick)
            {
                System.Drawing.Rectangle r = form.mainView.GetCellDisplayRectangle(col, row, false);
                MouseEventArgs m = new MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width / 2, r.Y + r.Height / 2, 0);
                foreach (string name in new[] { "OnMouseDown", "OnMouseUp", "OnMouseClick" })
                    typeof(DataGridView).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form.mainView, new object[] { m });
                return;
            }
            DataGridViewCellMouseEventArgs e = new DataGridViewCellMouseEventArgs(col, row, 5, 5, new MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0));
            typeof(DataGridView).GetMethod("OnCellMouseDoubleClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form.mainView, new object[] { e });
        }

        /// <summary>
        /// Lets the window's timers and painting run for the given time, or until the condition holds.
        /// </summary>
        public static void Pump(int milliseconds, Func<bool> until = null)
        {
            DateTime end = DateTime.Now.AddMilliseconds(milliseconds);
            while (DateTime.Now < end && (until == null || !until()))
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(20);
            }
        }

        public static string Line(DateTime deadline, string text, string type, int flg)
        {
            return deadline.ToString("yyyy/MM/dd HH:mm:ss") + "|" + text + "|" + type + "|" + flg;
        }

        public static void WriteData(params string[] lines)
        {
            File.WriteAllLines(DataFile, lines, Encoding.Unicode);
        }

        public static string[] ReadData()
        {
            return File.ReadAllLines(DataFile, Encoding.Unicode);
        }

        /// <summary>
        /// Opens the main window as the program does, loading data.txt.
        /// </summary>
        public static MainFrom Open()
        {
            MainFrom form = new MainFrom();
            form.Show();
            return form;
        }

        /// <summary>
        /// Starts the program as its users do. Under Mono, the Application.Exit in
        /// MainFrom_FormClosed can leave a quit message behind that would end the next message
        /// loop at once, so it is taken here.
        /// </summary>
        public static void RunProgram()
        {
            typeof(MainFrom).Assembly.EntryPoint.Invoke(null, null);
            Application.DoEvents();
        }

        public static string Cell(MainFrom form, int row, string column)
        {
            return Convert.ToString(form.mainView.Rows[row].Cells[column].Value);
        }
    }
}
