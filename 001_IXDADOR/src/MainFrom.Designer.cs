namespace IXDADOR
{
    partial class MainFrom
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainFrom));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle6 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle7 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle8 = new System.Windows.Forms.DataGridViewCellStyle();
            this.tolNew = new System.Windows.Forms.ToolStripMenuItem();
            this.tolPrint = new System.Windows.Forms.ToolStripMenuItem();
            this.tolHelp = new System.Windows.Forms.ToolStripMenuItem();
            this.tolExit = new System.Windows.Forms.ToolStripMenuItem();
            this.mainView = new System.Windows.Forms.DataGridView();
            this.cID = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cEDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cText = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cType = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cState1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cState2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cState3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cEDate2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cStateFLG = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.labNowTime = new System.Windows.Forms.Label();
            this.printDocument1 = new System.Drawing.Printing.PrintDocument();
            this.timer2 = new System.Windows.Forms.Timer(this.components);
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.tolsNewOld = new System.Windows.Forms.ToolStripMenuItem();
            this.tolsAddNew = new System.Windows.Forms.ToolStripMenuItem();
            this.tolsPrint = new System.Windows.Forms.ToolStripMenuItem();
            this.tolsHelp = new System.Windows.Forms.ToolStripMenuItem();
            this.tolsEXIT = new System.Windows.Forms.ToolStripMenuItem();
            this.nudYear = new System.Windows.Forms.NumericUpDown();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.nudMonth = new System.Windows.Forms.NumericUpDown();
            this.myDays2 = new myDays.MyDays();
            this.myDays1 = new myDays.MyDays();
            ((System.ComponentModel.ISupportInitialize)(this.mainView)).BeginInit();
            this.menuStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudYear)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudMonth)).BeginInit();
            this.SuspendLayout();
            // 
            // tolNew
            // 
            this.tolNew.Name = "tolNew";
            resources.ApplyResources(this.tolNew, "tolNew");
            this.tolNew.Click += new System.EventHandler(this.tolNew_Click);
            // 
            // tolPrint
            // 
            this.tolPrint.Name = "tolPrint";
            resources.ApplyResources(this.tolPrint, "tolPrint");
            this.tolPrint.Click += new System.EventHandler(this.tolPrint_Click);
            // 
            // tolHelp
            // 
            this.tolHelp.Name = "tolHelp";
            resources.ApplyResources(this.tolHelp, "tolHelp");
            this.tolHelp.Click += new System.EventHandler(this.tolHelp_Click);
            // 
            // tolExit
            // 
            this.tolExit.Name = "tolExit";
            resources.ApplyResources(this.tolExit, "tolExit");
            this.tolExit.Click += new System.EventHandler(this.tolExit_Click);
            // 
            // mainView
            // 
            this.mainView.AllowUserToAddRows = false;
            this.mainView.AllowUserToDeleteRows = false;
            this.mainView.AllowUserToResizeColumns = false;
            this.mainView.AllowUserToResizeRows = false;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro;
            this.mainView.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("MS PGothic", 9F);
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.mainView.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2;
            this.mainView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.mainView.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.cID,
            this.cTime,
            this.cEDate,
            this.cText,
            this.cType,
            this.cState1,
            this.cState2,
            this.cState3,
            this.cEDate2,
            this.cStateFLG});
            resources.ApplyResources(this.mainView, "mainView");
            this.mainView.Name = "mainView";
            this.mainView.ReadOnly = true;
            this.mainView.RowHeadersVisible = false;
            this.mainView.RowTemplate.DefaultCellStyle.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.mainView.RowTemplate.Height = 23;
            this.mainView.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.mainView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
            this.mainView.CellMouseUp += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.mainView_CellMouseUp);
            this.mainView.RowPostPaint += new System.Windows.Forms.DataGridViewRowPostPaintEventHandler(this.mainView_RowPostPaint);
            this.mainView.CellMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.mainView_CellMouseDoubleClick);
            // 
            // cID
            // 
            this.cID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.cID.DefaultCellStyle = dataGridViewCellStyle3;
            resources.ApplyResources(this.cID, "cID");
            this.cID.Name = "cID";
            this.cID.ReadOnly = true;
            this.cID.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.cID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cTime
            // 
            this.cTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            dataGridViewCellStyle4.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.cTime.DefaultCellStyle = dataGridViewCellStyle4;
            resources.ApplyResources(this.cTime, "cTime");
            this.cTime.Name = "cTime";
            this.cTime.ReadOnly = true;
            this.cTime.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.cTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cEDate
            // 
            this.cEDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.cEDate.DefaultCellStyle = dataGridViewCellStyle5;
            resources.ApplyResources(this.cEDate, "cEDate");
            this.cEDate.Name = "cEDate";
            this.cEDate.ReadOnly = true;
            this.cEDate.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.cEDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cText
            // 
            this.cText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            resources.ApplyResources(this.cText, "cText");
            this.cText.Name = "cText";
            this.cText.ReadOnly = true;
            this.cText.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.cText.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cType
            // 
            this.cType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            resources.ApplyResources(this.cType, "cType");
            this.cType.Name = "cType";
            this.cType.ReadOnly = true;
            this.cType.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.cType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cState1
            // 
            this.cState1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.cState1.DefaultCellStyle = dataGridViewCellStyle6;
            resources.ApplyResources(this.cState1, "cState1");
            this.cState1.Name = "cState1";
            this.cState1.ReadOnly = true;
            this.cState1.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.cState1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cState2
            // 
            this.cState2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.cState2.DefaultCellStyle = dataGridViewCellStyle7;
            resources.ApplyResources(this.cState2, "cState2");
            this.cState2.Name = "cState2";
            this.cState2.ReadOnly = true;
            this.cState2.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.cState2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cState3
            // 
            this.cState3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.cState3.DefaultCellStyle = dataGridViewCellStyle8;
            resources.ApplyResources(this.cState3, "cState3");
            this.cState3.Name = "cState3";
            this.cState3.ReadOnly = true;
            this.cState3.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.cState3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cEDate2
            // 
            resources.ApplyResources(this.cEDate2, "cEDate2");
            this.cEDate2.Name = "cEDate2";
            this.cEDate2.ReadOnly = true;
            this.cEDate2.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // cStateFLG
            // 
            resources.ApplyResources(this.cStateFLG, "cStateFLG");
            this.cStateFLG.Name = "cStateFLG";
            this.cStateFLG.ReadOnly = true;
            this.cStateFLG.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // timer1
            // 
            this.timer1.Interval = 20000;
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // labNowTime
            // 
            resources.ApplyResources(this.labNowTime, "labNowTime");
            this.labNowTime.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.labNowTime.Name = "labNowTime";
            // 
            // printDocument1
            // 
            this.printDocument1.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.printDocument1_PrintPage);
            // 
            // timer2
            // 
            this.timer2.Interval = 1000;
            this.timer2.Tick += new System.EventHandler(this.timer2_Tick);
            // 
            // menuStrip1
            // 
            this.menuStrip1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            resources.ApplyResources(this.menuStrip1, "menuStrip1");
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tolsNewOld,
            this.tolsAddNew,
            this.tolsPrint,
            this.tolsHelp,
            this.tolsEXIT});
            this.menuStrip1.Name = "menuStrip1";
            // 
            // tolsNewOld
            // 
            resources.ApplyResources(this.tolsNewOld, "tolsNewOld");
            this.tolsNewOld.Name = "tolsNewOld";
            this.tolsNewOld.Click += new System.EventHandler(this.tolsNewOld_Click);
            // 
            // tolsAddNew
            // 
            this.tolsAddNew.Name = "tolsAddNew";
            resources.ApplyResources(this.tolsAddNew, "tolsAddNew");
            this.tolsAddNew.Click += new System.EventHandler(this.tolNew_Click);
            // 
            // tolsPrint
            // 
            this.tolsPrint.Name = "tolsPrint";
            resources.ApplyResources(this.tolsPrint, "tolsPrint");
            this.tolsPrint.Click += new System.EventHandler(this.tolPrint_Click);
            // 
            // tolsHelp
            // 
            this.tolsHelp.Name = "tolsHelp";
            resources.ApplyResources(this.tolsHelp, "tolsHelp");
            this.tolsHelp.Click += new System.EventHandler(this.tolHelp_Click);
            // 
            // tolsEXIT
            // 
            this.tolsEXIT.Name = "tolsEXIT";
            resources.ApplyResources(this.tolsEXIT, "tolsEXIT");
            this.tolsEXIT.Click += new System.EventHandler(this.tolExit_Click);
            // 
            // nudYear
            // 
            resources.ApplyResources(this.nudYear, "nudYear");
            this.nudYear.Maximum = new decimal(new int[] {
            2050,
            0,
            0,
            0});
            this.nudYear.Minimum = new decimal(new int[] {
            1980,
            0,
            0,
            0});
            this.nudYear.Name = "nudYear";
            this.nudYear.Value = new decimal(new int[] {
            1980,
            0,
            0,
            0});
            this.nudYear.ValueChanged += new System.EventHandler(this.nudYear_ValueChanged);
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // nudMonth
            // 
            resources.ApplyResources(this.nudMonth, "nudMonth");
            this.nudMonth.Maximum = new decimal(new int[] {
            12,
            0,
            0,
            0});
            this.nudMonth.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.nudMonth.Name = "nudMonth";
            this.nudMonth.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.nudMonth.ValueChanged += new System.EventHandler(this.nudMonth_ValueChanged);
            // 
            // myDays2
            // 
            this.myDays2.Day = 1;
            this.myDays2.DayFont = new System.Drawing.Font("MS PGothic", 9F, System.Drawing.FontStyle.Bold);
            this.myDays2.FullDate = new System.DateTime(2008, 12, 1, 0, 0, 0, 0);
            resources.ApplyResources(this.myDays2, "myDays2");
            this.myDays2.Month = 12;
            this.myDays2.MonthFont = new System.Drawing.Font("Times New Roman", 18F, System.Drawing.FontStyle.Bold);
            this.myDays2.Name = "myDays2";
            this.myDays2.NormalFont = new System.Drawing.Font("MS PGothic", 9F);
            this.myDays2.Year = 2008;
            this.myDays2.YearFont = new System.Drawing.Font("Times New Roman", 9F);
            // 
            // myDays1
            // 
            this.myDays1.Day = 1;
            this.myDays1.DayFont = new System.Drawing.Font("MS PGothic", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.myDays1.FullDate = new System.DateTime(2008, 12, 1, 0, 0, 0, 0);
            resources.ApplyResources(this.myDays1, "myDays1");
            this.myDays1.Month = 12;
            this.myDays1.MonthFont = new System.Drawing.Font("Times New Roman", 18F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.myDays1.Name = "myDays1";
            this.myDays1.NormalFont = new System.Drawing.Font("MS PGothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.myDays1.Year = 2008;
            this.myDays1.YearFont = new System.Drawing.Font("Times New Roman", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            // 
            // MainFrom
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.nudMonth);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.nudYear);
            this.Controls.Add(this.myDays2);
            this.Controls.Add(this.myDays1);
            this.Controls.Add(this.labNowTime);
            this.Controls.Add(this.mainView);
            this.Controls.Add(this.menuStrip1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MainMenuStrip = this.menuStrip1;
            this.MaximizeBox = false;
            this.Name = "MainFrom";
            this.Load += new System.EventHandler(this.MainFrom_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.MainFrom_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MainFrom_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.mainView)).EndInit();
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudYear)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudMonth)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.ToolStripMenuItem tolNew;
        private System.Windows.Forms.ToolStripMenuItem tolPrint;
        private System.Windows.Forms.ToolStripMenuItem tolHelp;
        private System.Windows.Forms.ToolStripMenuItem tolExit;
        private System.Windows.Forms.Timer timer1;
        private System.Windows.Forms.Label labNowTime;
        public System.Windows.Forms.DataGridView mainView;
        private System.Drawing.Printing.PrintDocument printDocument1;
        private System.Windows.Forms.Timer timer2;
        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem tolsAddNew;
        private System.Windows.Forms.ToolStripMenuItem tolsPrint;
        private System.Windows.Forms.ToolStripMenuItem tolsHelp;
        private System.Windows.Forms.ToolStripMenuItem tolsEXIT;
        private System.Windows.Forms.ToolStripMenuItem tolsNewOld;
        private System.Windows.Forms.NumericUpDown nudYear;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.NumericUpDown nudMonth;
        private System.Windows.Forms.DataGridViewTextBoxColumn cID;
        private System.Windows.Forms.DataGridViewTextBoxColumn cTime;
        private System.Windows.Forms.DataGridViewTextBoxColumn cEDate;
        private System.Windows.Forms.DataGridViewTextBoxColumn cText;
        private System.Windows.Forms.DataGridViewTextBoxColumn cType;
        private System.Windows.Forms.DataGridViewTextBoxColumn cState1;
        private System.Windows.Forms.DataGridViewTextBoxColumn cState2;
        private System.Windows.Forms.DataGridViewTextBoxColumn cState3;
        private System.Windows.Forms.DataGridViewTextBoxColumn cEDate2;
        private System.Windows.Forms.DataGridViewTextBoxColumn cStateFLG;
        public myDays.MyDays myDays1;
        public myDays.MyDays myDays2;
    }
}
