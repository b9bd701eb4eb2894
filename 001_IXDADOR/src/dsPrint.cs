/*
 * Gives the print report a typed table: dtMain builds its four text columns by name, and its two
 * overrides make every row the table creates a dtMainRow, whose properties read and write those
 * same columns.
 */
using System;
using System.Data;

namespace IXDADOR
{
    /// <summary>
    /// The report's typed DataSet: the table dtMain holds one row per task, its columns as text.
    /// </summary>
    public class dsPrint : DataSet
    {
        public class dtMainDataTable : DataTable
        {
            public dtMainDataTable() : base("dtMain")
            {
                Columns.Add("cID", typeof(string));
                Columns.Add("cEDate", typeof(string));
                Columns.Add("cText", typeof(string));
                Columns.Add("cType", typeof(string));
            }

            /// <summary>
            /// Together with NewRowFromBuilder below, this makes NewRow and loaded rows come back
            /// as dtMainRow, so callers can cast them and use the typed properties.
            /// </summary>
            protected override Type GetRowType()
            {
                return typeof(dtMainRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new dtMainRow(builder);
            }
        }

        public class dtMainRow : DataRow
        {
            internal dtMainRow(DataRowBuilder rb) : base(rb)
            {
            }

            public string cID
            {
                // The cast to string throws InvalidCastException when the cell holds DBNull, so
                // each column should be set before it is read.
                get { return (string)this["cID"]; }
                set { this["cID"] = value; }
            }

            public string cEDate
            {
                get { return (string)this["cEDate"]; }
                set { this["cEDate"] = value; }
            }

            public string cText
            {
                get { return (string)this["cText"]; }
                set { this["cText"] = value; }
            }

            public string cType
            {
                get { return (string)this["cType"]; }
                set { this["cType"] = value; }
            }
        }
    }
}
