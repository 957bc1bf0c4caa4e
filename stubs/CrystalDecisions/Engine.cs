// Stand-in for the Windows-only report engine (CrystalDecisions.CrystalReports.Engine). It does not
// read the template: Load only checks that the file exists, and Export writes a plain PDF listing the
// data source's tables, columns and rows and the sections suppressed and objects moved.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        public string FileName { get; private set; }
        public object DataSource { get; private set; }
        public ExportOptions ExportOptions { get; } = new ExportOptions();
        public ReportDefinition ReportDefinition { get; } = new ReportDefinition();

        public void Load(string filename)
        {
            // The real engine reports a missing template with a LoadSaveReportException; this stub
            // throws FileNotFoundException instead.
            if (!File.Exists(filename)) throw new FileNotFoundException("Report template not found: " + filename, filename);
            FileName = filename;
        }

        public void SetDataSource(object dataSource) => DataSource = dataSource;

        public void Close()
        {
            FileName = null;
            DataSource = null;
        }

        /// <summary>
        /// The real engine exports to many formats and destinations; this stub throws
        /// InvalidOperationException unless the export is a PDF written to a disk file.
        /// </summary>
        public void Export()
        {
            var o = ExportOptions;
            var disk = o.ExportDestinationOptions as DiskFileDestinationOptions;
            if (o.ExportDestinationType != ExportDestinationType.DiskFile || disk == null || string.IsNullOrEmpty(disk.DiskFileName))
                throw new InvalidOperationException("Only export to a disk file is supported.");
            if (o.ExportFormatType != ExportFormatType.PortableDocFormat)
                throw new InvalidOperationException("Only PDF export is supported.");
            var lines = new List<string> { "Report: " + Path.GetFileName(FileName ?? "") };
            var d = ReportDefinition;
            lines.Add("Suppressed sections: " + string.Join(", ", d.Sections.All.Where(s => s.SectionFormat.EnableSuppress).Select(s => s.Name)));
            lines.Add("Moved objects: " + string.Join(", ", d.ReportObjects.All.Where(r => r.Moved).Select(r => r.Name + " (Top " + r.Top + ")")));
            var tables = DataSource is DataSet ds ? ds.Tables.Cast<DataTable>() : DataSource is DataTable dt ? new[] { dt } : null;
            if (tables == null)
                lines.Add("Data: " + DataSource);
            else
                foreach (var t in tables)
                {
                    lines.Add("");
                    lines.Add("Table " + t.TableName);
                    lines.Add("  Columns: " + string.Join(" | ", t.Columns.Cast<DataColumn>().Select(c => c.ColumnName)));
                    for (int i = 0; i < t.Rows.Count; i++)
                        lines.Add("  Row " + (i + 1) + ": " + string.Join(" | ", t.Rows[i].ItemArray.Select(Cell)));
                }
            PdfText.Write(disk.DiskFileName, lines);
        }

        static string Cell(object v) => v is byte[] b ? "<" + b.Length + " bytes>" : Convert.ToString(v);
    }

    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; }
        public virtual bool NewGenerator { get; set; }
        public virtual string FullResourceName { get; set; }
    }

    public class ReportDefinition
    {
        public Sections Sections { get; } = new Sections();
        public ReportObjects ReportObjects { get; } = new ReportObjects();
    }

    /// <summary>Sections by position or by name; the template is not read, so each is made when first asked for.</summary>
    public class Sections
    {
        internal readonly List<Section> All = new List<Section>();

        public Section this[int index]
        {
            get
            {
                while (All.Count <= index) All.Add(new Section("Section" + (All.Count + 1)));
                return All[index];
            }
        }

        public Section this[string name]
        {
            get
            {
                var s = All.FirstOrDefault(x => x.Name == name);
                if (s == null) All.Add(s = new Section(name));
                return s;
            }
        }
    }

    public class Section
    {
        internal Section(string name) { Name = name; }
        public string Name { get; }
        public SectionFormat SectionFormat { get; } = new SectionFormat();
    }

    public class SectionFormat
    {
        public bool EnableSuppress { get; set; }
    }

    /// <summary>Report objects by name, made when first asked for.</summary>
    public class ReportObjects
    {
        internal readonly List<ReportObject> All = new List<ReportObject>();

        public ReportObject this[string name]
        {
            get
            {
                var r = All.FirstOrDefault(x => x.Name == name);
                if (r == null) All.Add(r = new ReportObject(name));
                return r;
            }
        }
    }

    public class ReportObject
    {
        int top;
        internal ReportObject(string name) { Name = name; }
        public string Name { get; }
        internal bool Moved { get; private set; }
        public int Top { get => top; set { top = value; Moved = true; } }
    }
}
