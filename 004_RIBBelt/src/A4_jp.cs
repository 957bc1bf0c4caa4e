/*
 * Typed Crystal Reports wrapper for the embedded A4_jp.rpt, built on the same pattern as A4_en.
 * ReportClass finds the layout through the two resource-name properties, and the Section and
 * DetailSection properties return sections of the loaded ReportDefinition by hard-coded position 0
 * through 13. Every configuration property returns a constant and ignores assignment. Because
 * positions, not section names, are used, any change to the number or order of sections in the
 * .rpt shifts which section each property returns or makes the last ones fail with an out-of-range
 * index.
 */
using System.ComponentModel;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;

namespace RIB_Belt
{
	/// <summary>
	/// Summary description for A4_jp.
	/// </summary>
	public class A4_jp : ReportClass
	{
		public A4_jp() {}
		
		/// <summary>
		/// File name of the embedded layout; must agree with the .rpt included in the assembly; the
		/// setter discards values.
		/// </summary>
		public override string ResourceName
		{
			get { return "A4_jp.rpt"; }
			set {}
		}

		/// <summary>
		/// Always reports true; the setter is a no-op.
		/// </summary>
		public override bool NewGenerator
		{
			get { return true; }
			set {}
		}

		/// <summary>
		/// Namespace-qualified resource name used to locate the embedded .rpt; keep it in step with
		/// the project namespace and the resource file name.
		/// </summary>
		public override string FullResourceName
		{
			get { return "RIB_Belt.A4_jp.rpt"; }
			set {}
		}

		/// <summary>
		/// Kept out of the property grid and designer serialization; returns the section at index
		/// 0.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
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

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section3
		{
			get { return ReportDefinition.Sections[2]; }
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section DetailSection2
		{
			get { return ReportDefinition.Sections[3]; }
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section DetailSection3
		{
			get { return ReportDefinition.Sections[4]; }
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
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
		/// Names and indices diverge from here: DetailSection10 maps to index 7, then
		/// DetailSection1, 8, 7 and 6 map to 8, 9, 10 and 11.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section DetailSection10
		{
			get { return ReportDefinition.Sections[7]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section DetailSection1
		{
			get { return ReportDefinition.Sections[8]; }
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section DetailSection8
		{
			get { return ReportDefinition.Sections[9]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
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

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section4
		{
			get { return ReportDefinition.Sections[12]; }
		}

		/// <summary>
		/// Last position read is 13, so the report must define at least fourteen sections.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section Section5
		{
			get { return ReportDefinition.Sections[13]; }
		}
    }
}
