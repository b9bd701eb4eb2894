/*
 * Shows the fixed help text in a dialog closed by OK.
 */
using System.Windows.Forms;

namespace IXDADOR
{
    public partial class HelpFrm : Form
    {
        public HelpFrm()
        {
            InitializeComponent();
        }
    }
}
