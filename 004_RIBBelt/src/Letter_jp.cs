/*
 * Typed Crystal Reports wrapper for the embedded Letter_jp.rpt, following the same pattern as
 * Letter_en. ReportClass loads the layout named by the resource properties, and each section
 * property returns one section of the loaded ReportDefinition by hard-coded index 0 to 13. The
 * configuration properties return constants and ignore assignment, fixing the wrapper to this
 * resource. Because lookups are positional, a change in how many sections the .rpt has or in their
 * order silently remaps the properties or raises an out-of-range error for the higher indices.
 */
using System.ComponentModel;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;

namespace RIB_Belt
{
	/// <summary>
	/// Summary description for Letter_jp.
	/// </summary>
	public class Letter_jp : ReportClass
	{
		public Letter_jp() {}
		
		/// <summary>
		/// Embedded layout file name; must match the .rpt in the assembly; the setter discards
		/// values.
		/// </summary>
		public override string ResourceName
		{
			get { return "Letter_jp.rpt"; }
			set {}
		}

		/// <summary>
		/// Always true; assignment is ignored.
		/// </summary>
		public override bool NewGenerator
		{
			get { return true; }
			set {}
		}

		/// <summary>
		/// Manifest resource name made of the RIB_Belt namespace and the file name; keep it
		/// consistent if either changes.
		/// </summary>
		public override string FullResourceName
		{
			get { return "RIB_Belt.Letter_jp.rpt"; }
			set {}
		}

		/// <summary>
		/// Not shown in the property grid or serialized by the designer; returns section index 0.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section1
		{
			get { return ReportDefinition.Sections[0]; }
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section2
		{
			get { return ReportDefinition.Sections[1]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section Section3
		{
			get { return ReportDefinition.Sections[2]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section DetailSection2
		{
			get { return ReportDefinition.Sections[3]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section DetailSection3
		{
			get { return ReportDefinition.Sections[4]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section DetailSection4
		{
			get { return ReportDefinition.Sections[5]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section DetailSection5
		{
			get { return ReportDefinition.Sections[6]; }
		}

		/// <summary>
		/// Index order and name order part here: DetailSection10 reads index 7, DetailSection1
		/// index 8, and DetailSection8, 7 and 6 read 9, 10 and 11.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section DetailSection10
		{
			get { return ReportDefinition.Sections[7]; }
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section DetailSection1
		{
			get { return ReportDefinition.Sections[8]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section DetailSection8
		{
			get { return ReportDefinition.Sections[9]; }
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section DetailSection7
		{
			get { return ReportDefinition.Sections[10]; }
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section DetailSection6
		{
			get { return ReportDefinition.Sections[11]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section Section4
		{
			get { return ReportDefinition.Sections[12]; }
		}

		/// <summary>
		/// Position 13 is the last one read, so the report must define at least fourteen sections.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section Section5
		{
			get { return ReportDefinition.Sections[13]; }
		}
	}
}
