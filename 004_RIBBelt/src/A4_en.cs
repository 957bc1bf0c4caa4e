/*
 * Strongly typed Crystal Reports wrapper for the report embedded as A4_en.rpt. ReportClass locates
 * the layout through the resource names returned here, and each Section property then returns one
 * section of the loaded ReportDefinition by its fixed position, from 0 to 13. The configuration
 * properties all return constants and have empty setters, so the report a caller gets cannot be
 * redirected at run time. The indices are tied to the current .rpt: if sections are added, removed
 * or reordered there, these properties return the wrong section or fail with an out-of-range
 * index.
 */
using System.ComponentModel;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;

namespace RIB_Belt
{
	/// <summary>
	/// Summary description for A4_en.
	/// </summary>
	public class A4_en : ReportClass
	{
		public A4_en() {}
		
		/// <summary>
		/// Short file name of the embedded layout; it has to match the .rpt shipped in the
		/// assembly, and assigning a value does nothing.
		/// </summary>
		public override string ResourceName
		{
			get { return "A4_en.rpt"; }
			set {}
		}

		/// <summary>
		/// Fixed at true; the empty setter ignores any attempt to change it.
		/// </summary>
		public override bool NewGenerator
		{
			get { return true; }
			set {}
		}

		/// <summary>
		/// Manifest resource name, the RIB_Belt namespace plus the file name; moving the .rpt to
		/// another namespace or folder means updating this string to match.
		/// </summary>
		public override string FullResourceName
		{
			get { return "RIB_Belt.A4_en.rpt"; }
			set {}
		}

		/// <summary>
		/// Hidden from the property grid and from designer serialization, like every section
		/// property here; returns section index 0.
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

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section DetailSection5
		{
			get { return ReportDefinition.Sections[6]; }
		}

		/// <summary>
		/// Property names do not follow index order: DetailSection10 is index 7, DetailSection1 is
		/// 8, and DetailSection8, 7 and 6 take 9, 10 and 11.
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
		/// Index 13 is the highest used, so the report needs at least fourteen sections for every
		/// property to resolve.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section5
		{
			get { return ReportDefinition.Sections[13]; }
		}
	}
}
