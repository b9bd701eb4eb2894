/*
 * Holds a public report viewer, filling the window, for the caller's report.
 */
using System.Windows.Forms;

namespace IXDADOR
{
    public partial class ReportFrm : Form
    {
        public ReportFrm()
        {
            InitializeComponent();
        }
    }
}
