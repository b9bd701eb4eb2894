using CrystalDecisions.CrystalReports.Engine;

namespace IXDADOR
{
    /// <summary>
    /// The task list report, filled from a dsPrint.dtMainDataTable. Its layout is the report
    /// designer's file, which is not part of this source.
    /// </summary>
    public class crtMain : ReportClass
    {
    }
}
