/*
 * Defines a strongly typed DataSet holding eighteen named tables. Each table is a DataTable
 * subclass paired with a DataRow subclass whose properties read and write its columns by name. The
 * RIBBeltPrint constructor creates every table once. Each typed table property then finds its
 * table again by the name passed to that table's base constructor, so those names are the shared
 * key between the two. To add data, a caller gets a typed row from the table's NewRow, casts it,
 * fills its properties and adds it to Rows; no keys, constraints or relations are declared, so
 * duplicate or unmatched values are accepted as given.
 */
using System;
using System.Data;

namespace RIB_Belt
{
    /// <summary>
    /// Typed data set of the ribbed-belt report: PrintForm.PdfOut fills one table per report
    /// section and hands the set to the report engine.
    /// </summary>
    [Serializable()]
    public class RIBBeltPrint : DataSet
    {
        /// <summary>
        /// Builds the fixed set of tables in code, so a new instance is ready to fill without
        /// reading a schema. Tables.Add rejects a second table with the same name, so each name
        /// given in a table's own constructor must stay unique across the set. The order of these
        /// calls only sets the index order in Tables; the properties below look tables up by name
        /// and do not depend on it.
        /// </summary>
        public RIBBeltPrint()
        {
            // DataSetName becomes the root element name when the set is written with WriteXml or
            // its schema with WriteXmlSchema.
            DataSetName = "RIBBeltPrint";
            // The Config table is created with its UserType column already added, as are all the
            // tables below with their columns, so callers never add columns themselves.
            Tables.Add(new ConfigDataTable());
            Tables.Add(new PrintPrepareDataTable());
            Tables.Add(new PrintImageDataTable());
            Tables.Add(new PrintUnitDataTable());
            Tables.Add(new PrintResultDataTable());
            Tables.Add(new PrintLayoutDataTable());
            Tables.Add(new PrintSelectDataTable());
            Tables.Add(new PrintDriveDataTable());
            Tables.Add(new PrintResultListDataTable());
            Tables.Add(new PrintSFDataTable());
            Tables.Add(new PrintUseEnvironmentsDataTable());
            Tables.Add(new PrintIdlersDataTable());
            Tables.Add(new PrintServiceFactorDataTable());
            Tables.Add(new PrintTensionDataTable());
            Tables.Add(new PrintMoveInfoDataTable());
            Tables.Add(new PrintSpringDataTable());
            Tables.Add(new PrintMessageDataTable());
            Tables.Add(new PrintFootDataTable());
        }

        /// <summary>
        /// Each table property looks its table up by name and casts it. The string here has to
        /// equal the name passed to the table's base constructor; otherwise the lookup finds no
        /// table and the property returns null instead of the table.
        /// </summary>
        public ConfigDataTable Config
        {
            get { return (ConfigDataTable)Tables["Config"]; }
        }

        public PrintPrepareDataTable PrintPrepare
        {
            get { return (PrintPrepareDataTable)Tables["PrintPrepare"]; }
        }

        public PrintImageDataTable PrintImage
        {
            get { return (PrintImageDataTable)Tables["PrintImage"]; }
        }

        public PrintUnitDataTable PrintUnit
        {
            get { return (PrintUnitDataTable)Tables["PrintUnit"]; }
        }

        public PrintResultDataTable PrintResult
        {
            get { return (PrintResultDataTable)Tables["PrintResult"]; }
        }

        public PrintLayoutDataTable PrintLayout
        {
            get { return (PrintLayoutDataTable)Tables["PrintLayout"]; }
        }

        public PrintSelectDataTable PrintSelect
        {
            get { return (PrintSelectDataTable)Tables["PrintSelect"]; }
        }

        public PrintDriveDataTable PrintDrive
        {
            get { return (PrintDriveDataTable)Tables["PrintDrive"]; }
        }

        public PrintResultListDataTable PrintResultList
        {
            get { return (PrintResultListDataTable)Tables["PrintResultList"]; }
        }

        public PrintSFDataTable PrintSF
        {
            get { return (PrintSFDataTable)Tables["PrintSF"]; }
        }

        public PrintUseEnvironmentsDataTable PrintUseEnvironments
        {
            get { return (PrintUseEnvironmentsDataTable)Tables["PrintUseEnvironments"]; }
        }

        public PrintIdlersDataTable PrintIdlers
        {
            get { return (PrintIdlersDataTable)Tables["PrintIdlers"]; }
        }

        public PrintServiceFactorDataTable PrintServiceFactor
        {
            get { return (PrintServiceFactorDataTable)Tables["PrintServiceFactor"]; }
        }

        public PrintTensionDataTable PrintTension
        {
            get { return (PrintTensionDataTable)Tables["PrintTension"]; }
        }

        public PrintMoveInfoDataTable PrintMoveInfo
        {
            get { return (PrintMoveInfoDataTable)Tables["PrintMoveInfo"]; }
        }

        public PrintSpringDataTable PrintSpring
        {
            get { return (PrintSpringDataTable)Tables["PrintSpring"]; }
        }

        public PrintMessageDataTable PrintMessage
        {
            get { return (PrintMessageDataTable)Tables["PrintMessage"]; }
        }

        public PrintFootDataTable PrintFoot
        {
            // PrintFoot is both this table's name and the name of one of its columns; the two
            // lookups are separate, so renaming one leaves the other unchanged.
            get { return (PrintFootDataTable)Tables["PrintFoot"]; }
        }

        /// <summary>
        /// Single-column table whose base constructor call sets the TableName that the Config
        /// property above uses to find it.
        /// </summary>
        public class ConfigDataTable : DataTable
        {
            public ConfigDataTable() : base("Config")
            {
                Columns.Add("UserType", typeof(string));
            }

            /// <summary>
            /// Names ConfigRow as the row class, kept in step with NewRowFromBuilder below so the
            /// declared row type and the rows actually created agree.
            /// </summary>
            protected override Type GetRowType()
            {
                return typeof(ConfigRow);
            }

            /// <summary>
            /// DataTable.NewRow calls this for each new row, so NewRow hands back a ConfigRow that
            /// can be cast, given a UserType and then added to Rows.
            /// </summary>
            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new ConfigRow(builder);
            }
        }

        /// <summary>
        /// The constructor is internal, so code outside this assembly gets rows only from the
        /// table's NewRow, never by constructing them directly.
        /// </summary>
        public class ConfigRow : DataRow
        {
            internal ConfigRow(DataRowBuilder builder) : base(builder)
            {
            }

            /// <summary>
            /// Casts the stored object straight to string; a new row's column holds DBNull until
            /// assigned, so reading UserType before setting it throws InvalidCastException.
            /// </summary>
            public string UserType { get { return (string)this["UserType"]; } set { this["UserType"] = value; } }
        }

        /// <summary>
        /// Three string columns with no key, so nothing limits the table to a single row; every row
        /// added is kept.
        /// </summary>
        public class PrintPrepareDataTable : DataTable
        {
            public PrintPrepareDataTable() : base("PrintPrepare")
            {
                Columns.Add("Customer", typeof(string));
                Columns.Add("Title", typeof(string));
                Columns.Add("DocNumber", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintPrepareRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                // Same construction hook as in ConfigDataTable, here yielding PrintPrepareRow.
                return new PrintPrepareRow(builder);
            }
        }

        public class PrintPrepareRow : DataRow
        {
            /// <summary>
            /// Hands the builder to DataRow, which binds the row to this table's columns; reached
            /// only through NewRowFromBuilder.
            /// </summary>
            internal PrintPrepareRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string Customer { get { return (string)this["Customer"]; } set { this["Customer"] = value; } }
            public string Title { get { return (string)this["Title"]; } set { this["Title"] = value; } }
            public string DocNumber { get { return (string)this["DocNumber"]; } set { this["DocNumber"] = value; } }
        }

        /// <summary>
        /// Stores image data in a byte[] column; the table neither checks nor converts the bytes,
        /// so the reader receives exactly what the writer assigned.
        /// </summary>
        public class PrintImageDataTable : DataTable
        {
            public PrintImageDataTable() : base("PrintImage")
            {
                // A byte[] column type means the value is kept as a binary object, not text.
                Columns.Add("Picture", typeof(byte[]));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintImageRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintImageRow(builder);
            }
        }

        public class PrintImageRow : DataRow
        {
            internal PrintImageRow(DataRowBuilder builder) : base(builder)
            {
            }

            /// <summary>
            /// Casts to byte[] rather than string; an unset Picture still holds DBNull and throws
            /// on read, just like the string getters.
            /// </summary>
            public byte[] Picture { get { return (byte[])this["Picture"]; } set { this["Picture"] = value; } }
        }

        /// <summary>
        /// Six string columns, so unit labels are held as text; nothing here converts between
        /// units.
        /// </summary>
        public class PrintUnitDataTable : DataTable
        {
            public PrintUnitDataTable() : base("PrintUnit")
            {
                Columns.Add("UnitLength", typeof(string));
                Columns.Add("UnitForce", typeof(string));
                Columns.Add("UnitForcePerOne", typeof(string));
                Columns.Add("UnitPower", typeof(string));
                Columns.Add("UnitVelocity", typeof(string));
                Columns.Add("UnitHz", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintUnitRow);
            }

            /// <summary>
            /// Returns PrintUnitRow so the object created by NewRow matches the type named in
            /// GetRowType.
            /// </summary>
            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintUnitRow(builder);
            }
        }

        public class PrintUnitRow : DataRow
        {
            internal PrintUnitRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string UnitLength { get { return (string)this["UnitLength"]; } set { this["UnitLength"] = value; } }
            public string UnitForce { get { return (string)this["UnitForce"]; } set { this["UnitForce"] = value; } }
            public string UnitForcePerOne { get { return (string)this["UnitForcePerOne"]; } set { this["UnitForcePerOne"] = value; } }
            public string UnitPower { get { return (string)this["UnitPower"]; } set { this["UnitPower"] = value; } }
            public string UnitVelocity { get { return (string)this["UnitVelocity"]; } set { this["UnitVelocity"] = value; } }
            public string UnitHz { get { return (string)this["UnitHz"]; } set { this["UnitHz"] = value; } }
        }

        /// <summary>
        /// Ten string columns whose setters take strings, so any numeric formatting or rounding is
        /// done before the row is filled, not by the table.
        /// </summary>
        public class PrintResultDataTable : DataTable
        {
            public PrintResultDataTable() : base("PrintResult")
            {
                Columns.Add("lblArea", typeof(string));
                Columns.Add("lblBeltSpec", typeof(string));
                Columns.Add("lblForm", typeof(string));
                Columns.Add("lblBeltSize", typeof(string));
                Columns.Add("lblRibNumber", typeof(string));
                Columns.Add("lblBeltLength", typeof(string));
                Columns.Add("lblLogicTension", typeof(string));
                Columns.Add("lblInstallTension", typeof(string));
                Columns.Add("lblReInstallTension", typeof(string));
                // lblSFResult is text like its neighbours, so a service-factor number must already
                // be formatted when it is stored.
                Columns.Add("lblSFResult", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintResultRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintResultRow(builder);
            }
        }

        public class PrintResultRow : DataRow
        {
            internal PrintResultRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string lblArea { get { return (string)this["lblArea"]; } set { this["lblArea"] = value; } }
            public string lblBeltSpec { get { return (string)this["lblBeltSpec"]; } set { this["lblBeltSpec"] = value; } }
            public string lblForm { get { return (string)this["lblForm"]; } set { this["lblForm"] = value; } }
            public string lblBeltSize { get { return (string)this["lblBeltSize"]; } set { this["lblBeltSize"] = value; } }
            public string lblRibNumber { get { return (string)this["lblRibNumber"]; } set { this["lblRibNumber"] = value; } }
            public string lblBeltLength { get { return (string)this["lblBeltLength"]; } set { this["lblBeltLength"] = value; } }
            public string lblLogicTension { get { return (string)this["lblLogicTension"]; } set { this["lblLogicTension"] = value; } }
            public string lblInstallTension { get { return (string)this["lblInstallTension"]; } set { this["lblInstallTension"] = value; } }
            public string lblReInstallTension { get { return (string)this["lblReInstallTension"]; } set { this["lblReInstallTension"] = value; } }
            public string lblSFResult { get { return (string)this["lblSFResult"]; } set { this["lblSFResult"] = value; } }
        }

        /// <summary>
        /// Unlike most tables in the set, its columns are typed int and double, so values keep
        /// numeric form and any display format is left to whatever reads the table.
        /// </summary>
        public class PrintLayoutDataTable : DataTable
        {
            public PrintLayoutDataTable() : base("PrintLayout")
            {
                // No is an int but is neither unique nor a key, so two rows with the same No are
                // both kept.
                Columns.Add("No", typeof(int));
                Columns.Add("Xcoord", typeof(double));
                Columns.Add("Ycoord", typeof(double));
                Columns.Add("Pulley", typeof(double));
                Columns.Add("ArcContact", typeof(double));
                Columns.Add("SpanLen", typeof(double));
                Columns.Add("CenterDistance", typeof(double));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintLayoutRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintLayoutRow(builder);
            }
        }

        public class PrintLayoutRow : DataRow
        {
            internal PrintLayoutRow(DataRowBuilder builder) : base(builder)
            {
            }

            /// <summary>
            /// Unboxes with an int cast; a row whose No was never set holds DBNull and this getter
            /// throws InvalidCastException rather than returning zero.
            /// </summary>
            public int No { get { return (int)this["No"]; } set { this["No"] = value; } }
            /// <summary>
            /// The double getters follow the same rule: an unset coordinate or length throws on
            /// read instead of reading as 0.0.
            /// </summary>
            public double Xcoord { get { return (double)this["Xcoord"]; } set { this["Xcoord"] = value; } }
            public double Ycoord { get { return (double)this["Ycoord"]; } set { this["Ycoord"] = value; } }
            public double Pulley { get { return (double)this["Pulley"]; } set { this["Pulley"] = value; } }
            public double ArcContact { get { return (double)this["ArcContact"]; } set { this["ArcContact"] = value; } }
            public double SpanLen { get { return (double)this["SpanLen"]; } set { this["SpanLen"] = value; } }
            public double CenterDistance { get { return (double)this["CenterDistance"]; } set { this["CenterDistance"] = value; } }
        }

        /// <summary>
        /// Two string columns that hold choices as text, so the table places no limit on which
        /// values may appear.
        /// </summary>
        public class PrintSelectDataTable : DataTable
        {
            public PrintSelectDataTable() : base("PrintSelect")
            {
                Columns.Add("SelectTension", typeof(string));
                Columns.Add("LoadInputMethod", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintSelectRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintSelectRow(builder);
            }
        }

        public class PrintSelectRow : DataRow
        {
            internal PrintSelectRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string SelectTension { get { return (string)this["SelectTension"]; } set { this["SelectTension"] = value; } }
            public string LoadInputMethod { get { return (string)this["LoadInputMethod"]; } set { this["LoadInputMethod"] = value; } }
        }

        /// <summary>
        /// Mixes types in one row: Cond is an int, Velocity a string and CentTension a double, and
        /// each row property accepts only its column's type.
        /// </summary>
        public class PrintDriveDataTable : DataTable
        {
            public PrintDriveDataTable() : base("PrintDrive")
            {
                // Cond also appears in PrintResultList and PrintTension, but the set declares no
                // DataRelation between them, so matching rows by Cond is left to whatever reads
                // them.
                Columns.Add("Cond", typeof(int));
                Columns.Add("Velocity", typeof(string));
                Columns.Add("CentTension", typeof(double));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintDriveRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintDriveRow(builder);
            }
        }

        public class PrintDriveRow : DataRow
        {
            internal PrintDriveRow(DataRowBuilder builder) : base(builder)
            {
            }

            public int Cond { get { return (int)this["Cond"]; } set { this["Cond"] = value; } }
            public string Velocity { get { return (string)this["Velocity"]; } set { this["Velocity"] = value; } }
            /// <summary>
            /// CentTension stays a double while Velocity in the same row is stored as text.
            /// </summary>
            public double CentTension { get { return (double)this["CentTension"]; } set { this["CentTension"] = value; } }
        }

        /// <summary>
        /// Thirteen columns: Cond, No and SelectNumber are int; Rpm, TransPower, DesignPower,
        /// LengthFacter and NeedNumber are double; TransPowerwK, SpeedFacter, ArcContactFacter,
        /// TransPowerCorrect and SpanTension are string.
        /// </summary>
        public class PrintResultListDataTable : DataTable
        {
            public PrintResultListDataTable() : base("PrintResultList")
            {
                // Each row carries both Cond and No, but the pair is not declared a key, so a
                // repeated pair adds a second row rather than replacing the first.
                Columns.Add("Cond", typeof(int));
                Columns.Add("No", typeof(int));
                Columns.Add("Rpm", typeof(double));
                Columns.Add("TransPower", typeof(double));
                Columns.Add("DesignPower", typeof(double));
                // TransPowerwK is a string column beside the double TransPower, so the two can
                // carry different forms of related values without any check between them.
                Columns.Add("TransPowerwK", typeof(string));
                Columns.Add("SpeedFacter", typeof(string));
                Columns.Add("ArcContactFacter", typeof(string));
                Columns.Add("TransPowerCorrect", typeof(string));
                Columns.Add("LengthFacter", typeof(double));
                Columns.Add("NeedNumber", typeof(double));
                Columns.Add("SelectNumber", typeof(int));
                Columns.Add("SpanTension", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintResultListRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintResultListRow(builder);
            }
        }

        public class PrintResultListRow : DataRow
        {
            internal PrintResultListRow(DataRowBuilder builder) : base(builder)
            {
            }

            public int Cond { get { return (int)this["Cond"]; } set { this["Cond"] = value; } }
            public int No { get { return (int)this["No"]; } set { this["No"] = value; } }
            public double Rpm { get { return (double)this["Rpm"]; } set { this["Rpm"] = value; } }
            public double TransPower { get { return (double)this["TransPower"]; } set { this["TransPower"] = value; } }
            public double DesignPower { get { return (double)this["DesignPower"]; } set { this["DesignPower"] = value; } }
            public string TransPowerwK { get { return (string)this["TransPowerwK"]; } set { this["TransPowerwK"] = value; } }
            public string SpeedFacter { get { return (string)this["SpeedFacter"]; } set { this["SpeedFacter"] = value; } }
            public string ArcContactFacter { get { return (string)this["ArcContactFacter"]; } set { this["ArcContactFacter"] = value; } }
            public string TransPowerCorrect { get { return (string)this["TransPowerCorrect"]; } set { this["TransPowerCorrect"] = value; } }
            public double LengthFacter { get { return (double)this["LengthFacter"]; } set { this["LengthFacter"] = value; } }
            /// <summary>
            /// NeedNumber is a double and SelectNumber an int, and the table does not derive one
            /// from the other; whatever relation they have is set by the code that fills the row.
            /// </summary>
            public double NeedNumber { get { return (double)this["NeedNumber"]; } set { this["NeedNumber"] = value; } }
            public int SelectNumber { get { return (int)this["SelectNumber"]; } set { this["SelectNumber"] = value; } }
            public string SpanTension { get { return (string)this["SpanTension"]; } set { this["SpanTension"] = value; } }
        }

        /// <summary>
        /// Four string columns with the same read rule as the other string tables: each must be set
        /// before its property is read.
        /// </summary>
        public class PrintSFDataTable : DataTable
        {
            public PrintSFDataTable() : base("PrintSF")
            {
                Columns.Add("lblResultService", typeof(string));
                Columns.Add("UseMachine", typeof(string));
                Columns.Add("DrivingUnit", typeof(string));
                Columns.Add("RunningTime", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintSFRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                // Supplies PrintSFRow to NewRow, matching GetRowType above.
                return new PrintSFRow(builder);
            }
        }

        public class PrintSFRow : DataRow
        {
            internal PrintSFRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string lblResultService { get { return (string)this["lblResultService"]; } set { this["lblResultService"] = value; } }
            public string UseMachine { get { return (string)this["UseMachine"]; } set { this["UseMachine"] = value; } }
            public string DrivingUnit { get { return (string)this["DrivingUnit"]; } set { this["DrivingUnit"] = value; } }
            public string RunningTime { get { return (string)this["RunningTime"]; } set { this["RunningTime"] = value; } }
        }

        /// <summary>
        /// One string column Env with no key, so several rows may be added and each is kept in
        /// insertion order.
        /// </summary>
        public class PrintUseEnvironmentsDataTable : DataTable
        {
            public PrintUseEnvironmentsDataTable() : base("PrintUseEnvironments")
            {
                Columns.Add("Env", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintUseEnvironmentsRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintUseEnvironmentsRow(builder);
            }
        }

        public class PrintUseEnvironmentsRow : DataRow
        {
            internal PrintUseEnvironmentsRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string Env { get { return (string)this["Env"]; } set { this["Env"] = value; } }
        }

        /// <summary>
        /// Both columns are strings, so Numbers is kept as text. Sorting it through a DataView is
        /// therefore lexical: for example, "10" sorts before "9".
        /// </summary>
        public class PrintIdlersDataTable : DataTable
        {
            public PrintIdlersDataTable() : base("PrintIdlers")
            {
                Columns.Add("Idler", typeof(string));
                Columns.Add("Numbers", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintIdlersRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintIdlersRow(builder);
            }
        }

        public class PrintIdlersRow : DataRow
        {
            internal PrintIdlersRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string Idler { get { return (string)this["Idler"]; } set { this["Idler"] = value; } }
            public string Numbers { get { return (string)this["Numbers"]; } set { this["Numbers"] = value; } }
        }

        /// <summary>
        /// Holds SF as text in a single column, one value per row.
        /// </summary>
        public class PrintServiceFactorDataTable : DataTable
        {
            public PrintServiceFactorDataTable() : base("PrintServiceFactor")
            {
                Columns.Add("SF", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintServiceFactorRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintServiceFactorRow(builder);
            }
        }

        public class PrintServiceFactorRow : DataRow
        {
            internal PrintServiceFactorRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string SF { get { return (string)this["SF"]; } set { this["SF"] = value; } }
        }

        /// <summary>
        /// Uses int Cond and No columns like PrintResultList, with every measured value stored as a
        /// string. The three DefTension columns and the three Frequency columns share the suffixes
        /// New, Re and Min.
        /// </summary>
        public class PrintTensionDataTable : DataTable
        {
            public PrintTensionDataTable() : base("PrintTension")
            {
                // Cond and No are unboxed as int on read, so both need values before their getters
                // are used, even if the report shows only the string columns.
                Columns.Add("Cond", typeof(int));
                Columns.Add("No", typeof(int));
                Columns.Add("DefLength", typeof(string));
                Columns.Add("DefTensionNew", typeof(string));
                Columns.Add("DefTensionRe", typeof(string));
                Columns.Add("DefTensionMin", typeof(string));
                Columns.Add("FrequencyNew", typeof(string));
                Columns.Add("FrequencyRe", typeof(string));
                Columns.Add("FrequencyMin", typeof(string));
                Columns.Add("ShaftLoadStatic", typeof(string));
                Columns.Add("ShaftLoadDynamic", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintTensionRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintTensionRow(builder);
            }
        }

        public class PrintTensionRow : DataRow
        {
            internal PrintTensionRow(DataRowBuilder builder) : base(builder)
            {
            }

            public int Cond { get { return (int)this["Cond"]; } set { this["Cond"] = value; } }
            public int No { get { return (int)this["No"]; } set { this["No"] = value; } }
            public string DefLength { get { return (string)this["DefLength"]; } set { this["DefLength"] = value; } }
            public string DefTensionNew { get { return (string)this["DefTensionNew"]; } set { this["DefTensionNew"] = value; } }
            public string DefTensionRe { get { return (string)this["DefTensionRe"]; } set { this["DefTensionRe"] = value; } }
            public string DefTensionMin { get { return (string)this["DefTensionMin"]; } set { this["DefTensionMin"] = value; } }
            public string FrequencyNew { get { return (string)this["FrequencyNew"]; } set { this["FrequencyNew"] = value; } }
            public string FrequencyRe { get { return (string)this["FrequencyRe"]; } set { this["FrequencyRe"] = value; } }
            public string FrequencyMin { get { return (string)this["FrequencyMin"]; } set { this["FrequencyMin"] = value; } }
            public string ShaftLoadStatic { get { return (string)this["ShaftLoadStatic"]; } set { this["ShaftLoadStatic"] = value; } }
            public string ShaftLoadDynamic { get { return (string)this["ShaftLoadDynamic"]; } set { this["ShaftLoadDynamic"] = value; } }
        }

        /// <summary>
        /// Nine string columns, including X and Y stored as text, unlike the double Xcoord and
        /// Ycoord of PrintLayout.
        /// </summary>
        public class PrintMoveInfoDataTable : DataTable
        {
            public PrintMoveInfoDataTable() : base("PrintMoveInfo")
            {
                Columns.Add("MoveType", typeof(string));
                Columns.Add("TargetLength", typeof(string));
                Columns.Add("LinearMove", typeof(string));
                Columns.Add("Direction", typeof(string));
                Columns.Add("Rotation", typeof(string));
                Columns.Add("RotationalMove", typeof(string));
                Columns.Add("X", typeof(string));
                Columns.Add("Y", typeof(string));
                Columns.Add("Length", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintMoveInfoRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintMoveInfoRow(builder);
            }
        }

        public class PrintMoveInfoRow : DataRow
        {
            internal PrintMoveInfoRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string MoveType { get { return (string)this["MoveType"]; } set { this["MoveType"] = value; } }
            public string TargetLength { get { return (string)this["TargetLength"]; } set { this["TargetLength"] = value; } }
            public string LinearMove { get { return (string)this["LinearMove"]; } set { this["LinearMove"] = value; } }
            public string Direction { get { return (string)this["Direction"]; } set { this["Direction"] = value; } }
            public string Rotation { get { return (string)this["Rotation"]; } set { this["Rotation"] = value; } }
            public string RotationalMove { get { return (string)this["RotationalMove"]; } set { this["RotationalMove"] = value; } }
            /// <summary>
            /// X and Y are strings here, so values taken from PrintLayout's doubles have to be
            /// formatted before they are assigned.
            /// </summary>
            public string X { get { return (string)this["X"]; } set { this["X"] = value; } }
            public string Y { get { return (string)this["Y"]; } set { this["Y"] = value; } }
            public string Length { get { return (string)this["Length"]; } set { this["Length"] = value; } }
        }

        /// <summary>
        /// Six string columns. Length shares its column name with PrintMoveInfo, but the two tables
        /// are separate and nothing ties those values together.
        /// </summary>
        public class PrintSpringDataTable : DataTable
        {
            public PrintSpringDataTable() : base("PrintSpring")
            {
                Columns.Add("Length", typeof(string));
                Columns.Add("BeltTension", typeof(string));
                Columns.Add("AngleTension", typeof(string));
                Columns.Add("AngleSpring", typeof(string));
                Columns.Add("BeltForce", typeof(string));
                Columns.Add("SpringForce", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintSpringRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintSpringRow(builder);
            }
        }

        public class PrintSpringRow : DataRow
        {
            internal PrintSpringRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string Length { get { return (string)this["Length"]; } set { this["Length"] = value; } }
            public string BeltTension { get { return (string)this["BeltTension"]; } set { this["BeltTension"] = value; } }
            public string AngleTension { get { return (string)this["AngleTension"]; } set { this["AngleTension"] = value; } }
            public string AngleSpring { get { return (string)this["AngleSpring"]; } set { this["AngleSpring"] = value; } }
            public string BeltForce { get { return (string)this["BeltForce"]; } set { this["BeltForce"] = value; } }
            public string SpringForce { get { return (string)this["SpringForce"]; } set { this["SpringForce"] = value; } }
        }

        /// <summary>
        /// One Message string per row; DataTable.Rows keeps rows in the order they were added, so
        /// messages come out in that order.
        /// </summary>
        public class PrintMessageDataTable : DataTable
        {
            public PrintMessageDataTable() : base("PrintMessage")
            {
                Columns.Add("Message", typeof(string));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintMessageRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintMessageRow(builder);
            }
        }

        public class PrintMessageRow : DataRow
        {
            internal PrintMessageRow(DataRowBuilder builder) : base(builder)
            {
            }

            public string Message { get { return (string)this["Message"]; } set { this["Message"] = value; } }
        }

        /// <summary>
        /// Two string columns and one byte[] column; the first column carries the same name as the
        /// table itself.
        /// </summary>
        public class PrintFootDataTable : DataTable
        {
            public PrintFootDataTable() : base("PrintFoot")
            {
                // This column name is matched by the string in PrintFootRow.PrintFoot, so the two
                // have to be changed together.
                Columns.Add("PrintFoot", typeof(string));
                Columns.Add("PritntFootVer", typeof(string));
                Columns.Add("PrintFootLogo", typeof(byte[]));
            }

            protected override Type GetRowType()
            {
                return typeof(PrintFootRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new PrintFootRow(builder);
            }
        }

        public class PrintFootRow : DataRow
        {
            internal PrintFootRow(DataRowBuilder builder) : base(builder)
            {
            }

            /// <summary>
            /// Reads the PrintFoot column of this row, not the table of that name reached through
            /// the set's PrintFoot property.
            /// </summary>
            public string PrintFoot { get { return (string)this["PrintFoot"]; } set { this["PrintFoot"] = value; } }
            public string PritntFootVer { get { return (string)this["PritntFootVer"]; } set { this["PritntFootVer"] = value; } }
            /// <summary>
            /// Returns the stored byte[]; like Picture, it throws InvalidCastException on read if
            /// never assigned.
            /// </summary>
            public byte[] PrintFootLogo { get { return (byte[])this["PrintFootLogo"]; } set { this["PrintFootLogo"] = value; } }
        }
    }
}
