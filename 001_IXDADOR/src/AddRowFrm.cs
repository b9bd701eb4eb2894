using System;
using System.Windows.Forms;

namespace IXDADOR
{
    /// <summary>
    /// Adds one pending task for each day chosen in the calendars (MyDays.GetDays), at the time of
    /// day picked here, with the text and type typed in.
    /// </summary>
    public partial class AddRowFrm : Form
    {
        private MainFrom owner;

        public AddRowFrm(MainFrom owner)
        {
            InitializeComponent();
            this.owner = owner;
        }

        /// <summary>
        /// An empty text keeps the dialog open.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            if (txtText.Text == "")
            {
                MessageBox.Show(this, "内容を入力してください。", "未来にやるべき事");
                return;
            }
            rowStruct row = new rowStruct();
            foreach (int day in myDays.MyDays.GetDays)
            {
                // GetDays holds yyyyMMdd integers.
                row.datetime = new DateTime(day / 10000, day / 100 % 100, day % 100, dtpTime.Value.Hour, dtpTime.Value.Minute, 0);
                row.text = txtText.Text;
                row.type = txtType.Text;
                row.flg = 0;
                owner.rowArr1.Add(row);
                MainFrom.CountTaskOnDay(day.ToString());
            }
            if (!owner.isShowNew)
            {
                owner.ChangeNewOld();
            }
            else
            {
                owner.FillMainView();
            }
            owner.myDays1.ReDraw();
            owner.myDays2.ReDraw();
            DialogResult = DialogResult.OK;
        }
    }
}
