/*
 * Typed Crystal Reports wrapper for the embedded Letter_en.rpt. ReportClass resolves the layout
 * through the two resource-name properties, and each Section or DetailSection property reads one
 * section of the loaded ReportDefinition at a fixed index between 0 and 13. All configuration
 * properties return constants and drop assigned values, so the wrapper always points at this one
 * resource. Since sections are looked up by position, editing the .rpt so that its section count
 * or order changes makes these properties return different sections or throw for indices past the
 * end.
 */
using System.ComponentModel;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;

namespace RIB_Belt
{
	/// <summary>
	/// Summary description for Letter_en.
	/// </summary>
	public class Letter_en : ReportClass
	{
		public Letter_en() {}
		
		/// <summary>
		/// File name of the embedded layout; it must name the .rpt actually compiled into the
		/// assembly; writes are ignored.
		/// </summary>
		public override string ResourceName
		{
			get { return "Letter_en.rpt"; }
			set {}
		}

		/// <summary>
		/// Constant true; the setter does nothing.
		/// </summary>
		public override bool NewGenerator
		{
			get { return true; }
			set {}
		}

		/// <summary>
		/// Full manifest name, namespace RIB_Belt plus file name; a change of namespace or resource
		/// location needs this string updated too.
		/// </summary>
		public override string FullResourceName
		{
			get { return "RIB_Belt.Letter_en.rpt"; }
			set {}
		}

		/// <summary>
		/// Hidden from property browsing and designer serialization; returns the section at
		/// position 0.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section1
		{
			get { return ReportDefinition.Sections[0]; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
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
		/// From here names no longer match positions: DetailSection10 is index 7, DetailSection1 is
		/// 8, and DetailSection8, 7, 6 follow at 9, 10, 11.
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
		/// Reads index 13, the highest used, so fewer than fourteen sections in the report makes
		/// this property fail.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Section Section5
		{
			get { return ReportDefinition.Sections[13]; }
		}
	}
}
