/*
 * Keeps a list of tasks with due times in a pipe-separated text file, loads it into two lists and
 * shows one of them in the grid. The first list holds open tasks (flag 0) and the second holds
 * closed ones (flag 1 to 3). The grid is the working copy: clicks and the one-second timer remove
 * rows from it, and FillArrayList then rebuilds the open list from the rows that remain, so those
 * paths only act while the open list is shown. A 20-second timer recomputes each row's remaining
 * time and re-sorts, while the one-second timer blinks and sounds for rows with under a day left
 * and closes rows already past due. Saving rewrites the whole file from both lists after the add
 * dialog, before printing and on close.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.Text;
using System.IO;
using System.Drawing.Printing;
using System.ComponentModel;
using System.Media;

namespace IXDADOR
{
    public partial class MainFrom : Form
    {
        /// <summary>
        /// The store is data.txt in the startup folder, read and written as UTF-16
        /// (Encoding.Unicode), with one task per line as "yyyy/MM/dd HH:mm:ss|text|type|flag".
        /// </summary>
        private string dbFullName = Application.StartupPath + "\\data.txt";
        /// <summary>
        /// Blink phase for due rows; timer2_Tick flips it every tick, so a row alternates between
        /// PubFunc.Color1 and Color2 once a second.
        /// </summary>
        private bool isColor1;
        /// <summary>
        /// True while the grid shows rowArr1 and false while it shows rowArr2. Click and timer
        /// handlers that edit rows return early when it is false, because they rebuild rowArr1 from
        /// the grid.
        /// </summary>
        public bool isShowNew;
        private SoundPlayer tipsSound;
        /// <summary>
        /// Open tasks; every entry loaded from the file here has flag 0.
        /// </summary>
        public ArrayList rowArr1;
        /// <summary>
        /// Closed tasks: flag 1 or 2 when moved from the grid, or any non-zero flag read from the
        /// file.
        /// </summary>
        public ArrayList rowArr2;
        private Font printFont;
        /// <summary>
        /// Created by Print and then read page by page in printDocument1_PrintPage, so Print has to
        /// run before the document prints.
        /// </summary>
        private GridViewPrinter gvp;
        #region          

        public MainFrom()
        {
            InitializeComponent();
            isColor1 = true;
            isShowNew = true;
            // Raises the designer minimum of 1980 so that no year before the current one can be
            // chosen; the designer maximum of 2050 still applies.
            nudYear.Minimum = DateTime.Now.Year;
            rowArr1 = new ArrayList();
            rowArr2 = new ArrayList();
            tipsSound = new SoundPlayer(Resource.tips);
        }

        private void MainFrom_Load(object sender, EventArgs e)
        {
            // The lists, the day counts and the grid are filled before the first time refresh. The
            // timers start only at the end, so no tick runs against an unfilled grid.
            readTXT2DataGridView();
            RefreshAll();
            // Setting these values raises ValueChanged only when a value actually changes, so the
            // explicit call below makes sure both calendars are set.
            nudYear.Value = DateTime.Now.Year;
            nudMonth.Value = DateTime.Now.Month;
            RefreshMyDays();
            timer1.Enabled = true;
            timer2.Enabled = true;
        }
        private void tolNew_Click(object sender, EventArgs e)
        {
            // The dialog receives this form. After it closes the file is rewritten, whether or not
            // anything was added.
            AddRowFrm f = new AddRowFrm(this);
            f.ShowDialog();
            SaveAll();
        }
        private void SaveAll()
        {
            // Truncates the file and rewrites it from both lists, open tasks first. The order does
            // not matter on reading, because each line's flag decides its list. Any exception is
            // only shown in a message box.
            try
            {
                // The writer is closed also when a write fails, so that later saves can open the file.
                using (StreamWriter f = new StreamWriter(dbFullName, false, Encoding.Unicode))
                {
                    foreach (rowStruct row in rowArr1)
                    {
                        f.WriteLine(row.datetime.ToString("yyyy/MM/dd HH:mm:ss") + "|" + row.text + "|" + row.type + "|" + row.flg);
                    }
                    foreach (rowStruct row in rowArr2)
                    {
                        f.WriteLine(row.datetime.ToString("yyyy/MM/dd HH:mm:ss") + "|" + row.text + "|" + row.type + "|" + row.flg);
                    }
                }
            }
            catch (Exception err)
            {
                MessageBox.Show("Exception: " + err.Message);
            }
        }
        private void readTXT2DataGridView()
        {
            // If the file does not exist yet, the lists and counts are left as they are and the
            // grid stays empty.
            if (!File.Exists(dbFullName))
            {
                return;
            }

            // Clearing first makes a reload replace the lists and per-day counts instead of
            // appending to them.
            rowArr1.Clear();
            rowArr2.Clear();
            myDays.MyDays.htCount.Clear();
            rowStruct row = new rowStruct();
            StreamReader f = null;
            try
            {
                f = new StreamReader(dbFullName, Encoding.Unicode);
                string stline = f.ReadLine();
                while (stline != null)
                {
                    // Fields are taken by position: 0 is the due time, 1 the text, 2 the type and
                    // 3 the flag. A line with fewer than four fields, or with a date or flag that
                    // cannot be parsed, throws and ends the load in the catch below.
                    string[] stLineArr = stline.Split('|');
                    row.datetime = Convert.ToDateTime(stLineArr[0]);
                    row.text = stLineArr[1];
                    row.type = stLineArr[2];

                    row.flg = int.Parse(stLineArr[3]);

                    // Flag 0 marks an open task; any other value, including unknown ones, files
                    // the task as closed.
                    if (row.flg == 0)
                    {
                        rowArr1.Add(row);
                    }
                    else
                    {
                        rowArr2.Add(row);
                    }
                    //HT
                    CountTaskOnDay(row.datetime.ToString("yyyyMMdd"));
                    stline = f.ReadLine();
                }
                // The grid is filled once, after every line has been read, from whichever list
                // isShowNew selects.
                FillMainView();
            }
            catch (Exception err)
            {
                MessageBox.Show("Exception: " + err.Message);
                // When a read fails, the message is shown and this form is disposed.
                Dispose();
            }
            finally
            {
                if (f != null) f.Close();
            }
            
        }
        /// <summary>
        /// Adds one to the calendars' task count for a yyyyMMdd day.
        /// </summary>
        public static void CountTaskOnDay(string day)
        {
            // htCount maps a yyyyMMdd key to a number of tasks. The load counts both open and
            // closed tasks, so three lines due on the same day give that key the value 3.
            if (myDays.MyDays.htCount.ContainsKey(day))
            {
                myDays.MyDays.htCount[day] = myDays.MyDays.htCount[day] + 1;
            }
            else
            {
                myDays.MyDays.htCount.Add(day, 1);
            }
        }
        private void timer1_Tick(object sender, EventArgs e)
        {
            RefreshAll();
        }
        private void RefreshAll()
        {
            if (mainView.Rows.Count > 0)
            {
                reCountTime();
            }
            RefreshNowTime();
        }
        private void reCountTime()
        {
            TimeSpan ts;
            // For each row the remaining time is the hidden cEDate2 value minus now. For example,
            // 1 day, 2 h, 30 min and 40 s left shows as "1日2時30分", with the seconds dropped; any
            // past due time shows "0日0時0分".
            for (int i = 0; i < mainView.Rows.Count; i++)
            {
                ts = Convert.ToDateTime(mainView.Rows[i].Cells["ceDate2"].Value) - DateTime.Now;
                if (ts.TotalSeconds < 0)
                {
                    mainView.Rows[i].Cells["cTime"].Value = "0日0時0分";
                }
                else if (ts.TotalMinutes > 0)
                {
                    mainView.Rows[i].Cells["cTime"].Value = ts.Days + "日" + ts.Hours + "時" + ts.Minutes + "分";
                }
            }
            // The rows are re-sorted by the visible due-date text after every recount, and the cID
            // numbers follow in mainView_RowPostPaint.
            mainView.Sort(mainView.Columns["cEDate"], ListSortDirection.Ascending);
        }

        private void RefreshNowTime()
        {
            labNowTime.Text = DateTime.Now.ToString(PubFunc.pubDataFormat);
        }

        /// <summary>
        /// Values go in column order. cID and cTime start empty and are filled later by painting
        /// and by reCountTime; cEDate2 keeps the full DateTime text for parsing back, and cStateFLG
        /// keeps the numeric flag.
        /// </summary>
        public void InsertRow(DateTime _eDate2, string _Text, string _Type, int _StateFLG)
        {
            // Columns 5 to 7 hold the three outcome labels. An open row (flag 0) shows all three
            // so they can be clicked in mainView_CellMouseUp; a closed row keeps only its own
            // label, so flag 2 shows just "失敗".
            string flg1 = "成功";
            string flg2 = "失敗";
            string flg3 = "消去";
            switch (_StateFLG)
            {
                case 1:
                    flg2 = "";
                    flg3 = "";
                    break;
                case 2:
                    flg1 = "";
                    flg3 = "";
                    break;
                case 3:
                    flg1 = "";
                    flg2 = "";
                    break;
            }
            //insert vlaue
            int idx = mainView.Rows.Add("", "", _eDate2.ToString(PubFunc.pubDataFormat), _Text, _Type, flg1, flg2, flg3, _eDate2.ToString(), _StateFLG);               
            // Each row gets a style of its own: under Mono the added rows share the template's.
            mainView.Rows[idx].DefaultCellStyle = new DataGridViewCellStyle(mainView.RowTemplate.DefaultCellStyle);
        }

        public void InsertRow(rowStruct row)
        {
            InsertRow(row.datetime, row.text, row.type, row.flg);
        }
        private void tolHelp_Click(object sender, EventArgs e)
        {
            HelpFrm f = new HelpFrm();
            f.ShowDialog();
        }
        private void tolExit_Click(object sender, EventArgs e)
        {
            Close();
        }
        private void MainFrom_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Button2 makes "No" the default answer. Cancelling here stops FormClosed, and the
            // save inside it, from running.
            if (MessageBox.Show(this, "本当に終了してよろしいですか？", "未来にやるべき事",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.No)
            {
                ///Cancel the application exit.
                e.Cancel = true;
            }
        }
        /// <summary>
        /// Reached only when closing was not cancelled in MainFrom_FormClosing. The lists are saved
        /// before the application exits.
        /// </summary>
        private void MainFrom_FormClosed(object sender, FormClosedEventArgs e)
        {
            SaveAll();
            Application.Exit();
        }
        #endregion          

        //printfile
        #region          
        //Printer
        private void tolPrint_Click(object sender, EventArgs e)
        {
            try
            {
                // The save runs before the empty check, so printing with an empty grid still
                // writes the file.
                SaveAll();
                if (mainView.Rows.Count == 0)
                {
                    return;
                }
                dsPrint.dtMainDataTable dt = new dsPrint.dtMainDataTable();
                dsPrint.dtMainRow drow;
                // Adds one report row per grid row in display order, numbered from 1; only the due
                // date, text and type are printed.
                for (int i = 0; i < mainView.Rows.Count; i++)
                {
                    drow = (dsPrint.dtMainRow)dt.Rows.Add();
                    drow.cID = Convert.ToString(i + 1);
                    drow.cEDate = mainView.Rows[i].Cells["cEDate"].Value.ToString();
                    drow.cText = mainView.Rows[i].Cells["cText"].Value.ToString();
                    drow.cType = mainView.Rows[i].Cells["cType"].Value.ToString();
                }
                crtMain crtMain1 = new crtMain();
                crtMain1.SetDataSource(dt);

                ReportFrm f = new ReportFrm();
                f.crystalReportViewer1.ReportSource = crtMain1;
                f.ShowDialog();

            }
            catch (Exception err)
            {
                MessageBox.Show(err.Message);
            }
           
        }

        private void Print(object sender, EventArgs e)
        {
            printFont = new Font("MS Gothic", 9);
            // One printer for the whole document, so that each page goes on from the last.
            gvp = new GridViewPrinter(mainView, printDocument1, true, true, "未来にやるべき事2    見本商会", printFont, Color.Black, true);
            printDocument1.Print();
        }

        private void printDocument1_PrintPage(object sender, PrintPageEventArgs e)
        {
            // DrawDataGridView returns whether rows remain, and a true value makes PrintDocument
            // raise PrintPage again for the next page.
            e.HasMorePages = gvp.DrawDataGridView(e.Graphics);
        }
        #endregion          

        //Timer Event
        private string GetFLGName(int flg)
        {
            // Uses the same labels as columns 5 to 7 in InsertRow; an unknown flag gives a single
            // space.
            switch (flg)
            {
                case 1:
                    return "成功";
                case 2:
                    return "失敗";
                case 3:
                    return "消去";
                default:
                    return " ";
            }
        }
        private void timer2_Tick(object sender, EventArgs e)
        {
            // While closed tasks are shown, nothing blinks and nothing is closed.
            if (!isShowNew)
                return;
            DateTime eDate;
            int aryPlus = 0;
            try
            {
                for (int i = 0; i < mainView.Rows.Count; i++)
                {
                    eDate = Convert.ToDateTime(mainView.Rows[i].Cells["cEDate2"].Value.ToString());
                    // Stops at the first row whose remaining time does not begin with "0", meaning
                    // a day or more is left, as in "1日…"; rows below it are not checked. Rows with
                    // under a day left, and rows already past due, read "0日…".
                    if (mainView.Rows[i].Cells["cTime"].Value.ToString().Substring(0, 1) != "0")
                        break;
                    if (eDate < DateTime.Now)
                    {
                        // A past-due row is closed as failed (flag 2) and removed, so the next row
                        // moves into index i; i-- makes the loop visit that index again.
                        Arr1toArr2(i, 2);
                        i--;
                    }
                    else
                    {
                        // A row that is still ahead with under a day left blinks.
                        if (isColor1)
                        {
                            mainView.Rows[i].DefaultCellStyle.BackColor = PubFunc.Color1;
                        }
                        else
                        {
                            mainView.Rows[i].DefaultCellStyle.BackColor = PubFunc.Color2;
                        }
                        mainView.InvalidateRow(i);
                        aryPlus++;
                    }
                }//end for
                // Flipped once per tick, after all rows are done, so every blinking row shares the
                // same phase.
                isColor1 = !isColor1;
                // With two or more blinking rows the sound plays on every tick. With exactly one,
                // it plays only on ticks that leave isColor1 true, which is every other second.
                if (aryPlus > 0)
                {
                    if (aryPlus > 1)
                    {
                        //sound play
                        tipsSound.Play();
                    }
                    else
                    {
                        if (isColor1)
                        {
                            //sound play
                            tipsSound.Play();
                        }
                    }
                }
            }
            catch (Exception)
            { }
        }
        #region          
        /// <summary>
        /// Renumbers cID from 1 on each paint, so the numbers follow the current sort order. Only a
        /// changed number is written: under Mono every write repaints the row, so the grid would
        /// repaint without end and the dialogs opened over it would not paint.
        /// </summary>
        private void mainView_RowPostPaint(object sender, DataGridViewRowPostPaintEventArgs e)
        {
            if (!Equals(mainView.Rows[e.RowIndex].Cells["cID"].Value, e.RowIndex + 1))
                mainView.Rows[e.RowIndex].Cells["cID"].Value = e.RowIndex + 1;
        }
        private void mainView_CellMouseUp(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (!isShowNew)
                return;
            if (e.RowIndex == -1)
                return;
            if (e.Button != MouseButtons.Left)
                return;
            // Columns 5, 6 and 7 are cState1 to cState3, going by their order in the designer's
            // column list.
            switch (e.ColumnIndex)
            {
                case -1:
                    return;
                case 5:            //succeed?
                    if (MessageBox.Show(this, "本当に成功してよろしいですか？", "未来にやるべき事",
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.No)
                        return;
                    Arr1toArr2(e.RowIndex, 1);
                    break;
                case 6:            //fail?
                    if (MessageBox.Show(this, "本当に失敗してよろしいですか？", "未来にやるべき事",
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.No)
                        return;
                    Arr1toArr2(e.RowIndex, 2);
                    break;
                case 7:            //remove?
                    if (MessageBox.Show(this, "本当に消去してよろしいですか？", "未来にやるべき事",
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.No)
                        return;
                    // Removing a row drops the task entirely. It is not added to rowArr2, so the
                    // next save leaves it out of the file.
                    mainView.Rows.RemoveAt(e.RowIndex);
                    FillArrayList(rowArr1);
                    break;
            }
        }
        // Arry1 : no state
        // Arry2 : success or fail
        // flg : success or fail or remove
        private void Arr1toArr2(int rowidx, int flg)
        {
            // Copies the row's due time, text and type into a closed entry with the given flag;
            // the day's count in htCount is left unchanged.
            rowStruct row = new rowStruct();
            row.datetime = Convert.ToDateTime(mainView.Rows[rowidx].Cells["cEDate2"].Value.ToString());
            row.text = mainView.Rows[rowidx].Cells["cText"].Value.ToString();
            row.type = mainView.Rows[rowidx].Cells["cType"].Value.ToString();
            row.flg = flg;

            rowArr2.Add(row);
            // Removing the row and then rebuilding rowArr1 from the grid keeps the open list equal
            // to the rows still shown.
            mainView.Rows.RemoveAt(rowidx);
            FillArrayList(rowArr1);
        }

        private void mainView_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex == -1)
                return;
            if (e.Button != MouseButtons.Left)
                return;
            // Only the text column opens the popup. It shows the full text at the mouse position
            // and is modeless, so the main form stays usable.
            if (mainView.Columns[e.ColumnIndex].Name != "cText")
                return;
            TipsFrm f = new TipsFrm(mainView.Rows[e.RowIndex].Cells["cText"].Value.ToString());
            f.Left = Cursor.Position.X;
            f.Top = Cursor.Position.Y;
            f.Show();
            f.Focus();
        }
        #endregion          
        //Tool Click
        #region          
        private void tolsNewOld_Click(object sender, EventArgs e)
        {
            ChangeNewOld();
        }
        public void ChangeNewOld()
        {
            // The menu text names the view the next click will switch to: 過去 while open tasks are
            // shown, 戻る while closed ones are shown.
            isShowNew = !isShowNew;
            if (isShowNew)
            {
                tolsNewOld.Text = "過去";
            }
            else
            {
                tolsNewOld.Text = "戻る";
            }
            FillMainView();
        }
        #endregion          
        //DataGridView
        #region          
        public void FillMainView()
        {
            ArrayList arr;
            if (isShowNew)
            {
                arr = rowArr1;
            }
            else
            {
                arr = rowArr2;
            }

            // Rows are added in list order; the reCountTime call below then fills in the remaining
            // times and sorts the rows.
            mainView.Rows.Clear();
            foreach (rowStruct row in arr)
            {
                InsertRow(row);
            }
            reCountTime();
        }

        private void FillArrayList(ArrayList l)
        {
            // Rebuilds l from every grid row in display order, parsing the hidden cEDate2 and
            // cStateFLG columns. The calls here always pass rowArr1, so it is only correct while
            // the grid shows open tasks.
            l.Clear();
            rowStruct row = new rowStruct();
            for (int i = 0; i < mainView.Rows.Count; i++)
            {
                row.datetime = Convert.ToDateTime(mainView.Rows[i].Cells["cEDate2"].Value);
                row.text = mainView.Rows[i].Cells["cText"].Value.ToString();
                row.type = mainView.Rows[i].Cells["cType"].Value.ToString();
                row.flg = int.Parse(mainView.Rows[i].Cells["cStateFLG"].Value.ToString());
                l.Add(row);
            }
        }
        #endregion          

        private void nudYear_ValueChanged(object sender, EventArgs e)
        {
            RefreshMyDays();
        }
        private void RefreshMyDays()
        {
            // myDays1 shows the chosen month from its first day, and myDays2 the month after it
            // through AddMonths, so December of one year gives January of the next.
            myDays1.Year = (int)nudYear.Value;
            myDays1.Month = (int)nudMonth.Value;
            myDays1.Day = 1;

            myDays2.FullDate = myDays1.FullDate.AddMonths(1);
        }

        private void nudMonth_ValueChanged(object sender, EventArgs e)
        {
            RefreshMyDays();
        }
    }
}        
