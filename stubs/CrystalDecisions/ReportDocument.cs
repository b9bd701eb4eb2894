// Stand-in for the report runtime's ReportDocument and ReportClass (CrystalDecisions.CrystalReports.Engine).
// It renders nothing: it keeps the data source handed to it, which the stand-in viewer shows.
namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument
    {
        internal object DataSource;

        public void SetDataSource(System.Data.DataTable dataTable)
        {
            DataSource = dataTable;
        }
    }

    public class ReportClass : ReportDocument
    {
    }
}
