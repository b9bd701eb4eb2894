namespace IXDADOR
{
    partial class HelpFrm
    {
        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.labHelp = new System.Windows.Forms.Label();
            this.btnOK = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // labHelp
            // 
            this.labHelp.Location = new System.Drawing.Point(12, 12);
            this.labHelp.Name = "labHelp";
            this.labHelp.Size = new System.Drawing.Size(456, 170);
            this.labHelp.TabIndex = 0;
            this.labHelp.Text = "・カレンダーで今日以降の日をクリックして選びます。Ctrlを押しながらクリックすると、日を追加したり外したりできます。\r\n" +
                "・「新規」で、選んだ日ごとに時刻・内容・種類を決めて予定を追加します。\r\n" +
                "・一覧の「成功」「失敗」「消去」をクリックすると、その予定を終えます。期限を過ぎた予定は「失敗」になります。\r\n" +
                "・内容をダブルクリックすると、全文を表示します。\r\n" +
                "・「過去」で終わった予定を表示し、「戻る」で今の予定に戻ります。\r\n" +
                "・「印刷」で一覧を印刷用に表示します。\r\n" +
                "・「終了」で保存して閉じます。";
            // 
            // btnOK
            // 
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.Location = new System.Drawing.Point(393, 190);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(75, 23);
            this.btnOK.TabIndex = 1;
            this.btnOK.Text = "OK";
            // 
            // HelpFrm
            // 
            this.AcceptButton = this.btnOK;
            this.ClientSize = new System.Drawing.Size(480, 225);
            this.Controls.Add(this.labHelp);
            this.Controls.Add(this.btnOK);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "HelpFrm";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "ヘルプ";
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Label labHelp;
        private System.Windows.Forms.Button btnOK;
    }
}
