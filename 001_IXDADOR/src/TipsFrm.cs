using System.Windows.Forms;

namespace IXDADOR
{
    /// <summary>
    /// Shows the whole text of one task. The caller places it at the mouse position.
    /// </summary>
    public partial class TipsFrm : Form
    {
        public TipsFrm(string text)
        {
            InitializeComponent();
            txtText.Text = text;
        }
    }
}
