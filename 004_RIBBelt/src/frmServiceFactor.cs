/*
 * Runs a modal dialog where the user picks an application, driving unit, running time, any number
 * of use environments and up to four idler counts, and shows the service factor computed from
 * those picks. Load fills resource texts, gathers the option controls into name-keyed collections
 * and copies the current Main.ServiceFactor onto the controls. Every selection change rebuilds the
 * form's own ServiceFactor object from the controls and asks Main.RibFact.GetSF for the total.
 * Only the Set button publishes that object to Main.ServiceFactor and Main.Input.SF. Any other way
 * of closing puts back the object that was current when the dialog opened.
 */
using System;
using ClassLibrary;
using Utils = ClassLibrary.Utils;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.ComponentModel;
using System.IO;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using GarneLor;
using System.Drawing;
using System.Windows.Forms;

namespace RIB_Belt
{
	/// <summary>
	/// Dialog form for the service factor; the control fields below are created in
	/// InitializeComponent and each is reached through a property whose setter wires its event
	/// handlers.
	/// </summary>
	[DesignerGenerated()]
	public class frmServiceFactor : System.Windows.Forms.Form
	{
		/// <summary>
		/// Designer component container, disposed together with the form in Dispose.
		/// </summary>
		private System.ComponentModel.IContainer components;
		[AccessedThroughProperty("Label1")]
		private Label _Label1;
		[AccessedThroughProperty("grpDrivingUnit")]
		private GroupBox _grpDrivingUnit;
		[AccessedThroughProperty("optDrivingUnit1")]
		private RadioButton _optDrivingUnit1;
		[AccessedThroughProperty("optDrivingUnit2")]
		private RadioButton _optDrivingUnit2;
		[AccessedThroughProperty("grpRunningTime")]
		private GroupBox _grpRunningTime;
		[AccessedThroughProperty("optRunningTime3")]
		private RadioButton _optRunningTime3;
		[AccessedThroughProperty("optRunningTime2")]
		private RadioButton _optRunningTime2;
		[AccessedThroughProperty("optRunningTime1")]
		private RadioButton _optRunningTime1;
		[AccessedThroughProperty("grpUseEnv")]
		private GroupBox _grpUseEnv;
		[AccessedThroughProperty("lblServiceFactorName")]
		private Label _lblServiceFactorName;
		[AccessedThroughProperty("lblServiceFactor")]
		private Label _lblServiceFactor;
		[AccessedThroughProperty("btnReturn")]
		private Button _btnReturn;
		[AccessedThroughProperty("btnClear")]
		private Button _btnClear;
		[AccessedThroughProperty("btnSet")]
		private Button _btnSet;
		[AccessedThroughProperty("grpNumberOfIdlers")]
		private GroupBox _grpNumberOfIdlers;
		[AccessedThroughProperty("chkNumberOfIdlers4")]
		private CheckBox _chkNumberOfIdlers4;
		[AccessedThroughProperty("chkNumberOfIdlers3")]
		private CheckBox _chkNumberOfIdlers3;
		[AccessedThroughProperty("chkNumberOfIdlers2")]
		private CheckBox _chkNumberOfIdlers2;
		[AccessedThroughProperty("chkNumberOfIdlers1")]
		private CheckBox _chkNumberOfIdlers1;
		[AccessedThroughProperty("txtNumberOfIdlers3")]
		private TextBox _txtNumberOfIdlers3;
		[AccessedThroughProperty("txtNumberOfIdlers1")]
		private TextBox _txtNumberOfIdlers1;
		[AccessedThroughProperty("txtNumberOfIdlers2")]
		private TextBox _txtNumberOfIdlers2;
		[AccessedThroughProperty("txtNumberOfIdlers4")]
		private TextBox _txtNumberOfIdlers4;
		[AccessedThroughProperty("grpApplication")]
		private GroupBox _grpApplication;
		[AccessedThroughProperty("chkUseEnv1")]
		private CheckBox _chkUseEnv1;
		[AccessedThroughProperty("pnlApplication")]
		private Panel _pnlApplication;
		[AccessedThroughProperty("lblUseMachine33")]
		private Label _lblUseMachine33;
		[AccessedThroughProperty("lblUseMachine32")]
		private Label _lblUseMachine32;
		[AccessedThroughProperty("lblUseMachine31")]
		private Label _lblUseMachine31;
		[AccessedThroughProperty("lblUseMachine30")]
		private Label _lblUseMachine30;
		[AccessedThroughProperty("lblUseMachine29")]
		private Label _lblUseMachine29;
		[AccessedThroughProperty("lblUseMachine28")]
		private Label _lblUseMachine28;
		[AccessedThroughProperty("lblUseMachine27")]
		private Label _lblUseMachine27;
		[AccessedThroughProperty("lblUseMachine26")]
		private Label _lblUseMachine26;
		[AccessedThroughProperty("lblUseMachine25")]
		private Label _lblUseMachine25;
		[AccessedThroughProperty("lblUseMachine24")]
		private Label _lblUseMachine24;
		[AccessedThroughProperty("lblUseMachine23")]
		private Label _lblUseMachine23;
		[AccessedThroughProperty("lblUseMachine22")]
		private Label _lblUseMachine22;
		[AccessedThroughProperty("lblUseMachine21")]
		private Label _lblUseMachine21;
		[AccessedThroughProperty("lblUseMachine20")]
		private Label _lblUseMachine20;
		[AccessedThroughProperty("lblUseMachine18")]
		private Label _lblUseMachine18;
		[AccessedThroughProperty("lblUseMachine17")]
		private Label _lblUseMachine17;
		[AccessedThroughProperty("lblUseMachine16")]
		private Label _lblUseMachine16;
		[AccessedThroughProperty("lblUseMachine15")]
		private Label _lblUseMachine15;
		[AccessedThroughProperty("lblUseMachine14")]
		private Label _lblUseMachine14;
		[AccessedThroughProperty("lblUseMachine13")]
		private Label _lblUseMachine13;
		[AccessedThroughProperty("lblUseMachine12")]
		private Label _lblUseMachine12;
		[AccessedThroughProperty("lblUseMachine11")]
		private Label _lblUseMachine11;
		[AccessedThroughProperty("lblUseMachine10")]
		private Label _lblUseMachine10;
		[AccessedThroughProperty("lblUseMachine9")]
		private Label _lblUseMachine9;
		[AccessedThroughProperty("lblUseMachine8")]
		private Label _lblUseMachine8;
		[AccessedThroughProperty("lblUseMachine7")]
		private Label _lblUseMachine7;
		[AccessedThroughProperty("lblUseMachine6")]
		private Label _lblUseMachine6;
		[AccessedThroughProperty("lblUseMachine5")]
		private Label _lblUseMachine5;
		[AccessedThroughProperty("lblUseMachine4")]
		private Label _lblUseMachine4;
		[AccessedThroughProperty("lblUseMachine3")]
		private Label _lblUseMachine3;
		[AccessedThroughProperty("lblUseMachine19")]
		private Label _lblUseMachine19;
		[AccessedThroughProperty("lblUseMachine2")]
		private Label _lblUseMachine2;
		[AccessedThroughProperty("lblUseMachine1")]
		private Label _lblUseMachine1;
		[AccessedThroughProperty("optApplication4")]
		private RadioButton _optApplication4;
		[AccessedThroughProperty("optApplication3")]
		private RadioButton _optApplication3;
		[AccessedThroughProperty("optApplication2")]
		private RadioButton _optApplication2;
		[AccessedThroughProperty("optApplication1")]
		private RadioButton _optApplication1;
		[AccessedThroughProperty("chkUseEnv5")]
		private CheckBox _chkUseEnv5;
		[AccessedThroughProperty("chkUseEnv4")]
		private CheckBox _chkUseEnv4;
		[AccessedThroughProperty("chkUseEnv3")]
		private CheckBox _chkUseEnv3;
		[AccessedThroughProperty("chkUseEnv2")]
		private CheckBox _chkUseEnv2;
		/// <summary>
		/// Name-keyed lookups filled in Load, so the code can find a control by building its name
		/// (for example "optApplication" + 2) instead of naming each field. Keys are the controls'
		/// Name values, and the numeric suffix is the 1-based index stored in ServiceFactor.
		/// </summary>
		private Microsoft.VisualBasic.Collection optApplication;
		private Microsoft.VisualBasic.Collection optDrivingUnit;
		private Microsoft.VisualBasic.Collection optRunningTime;
		private Microsoft.VisualBasic.Collection chkUseEnv;
		private Microsoft.VisualBasic.Collection txtNumberOfIdlers;
		private Microsoft.VisualBasic.Collection chkNumberOfIdlers;

		/// <summary>
		/// Last control visited by the Load loops; it stays null until Load has run, and
		/// CalcServiceFactor and frmServiceFactor_init use that null as a "collections not built
		/// yet" guard.
		/// </summary>
		private Control tmpControl;

		/// <summary>
		/// Working copy that CalcServiceFactor rebuilds on every change; it is published to
		/// Main.ServiceFactor only by btnSet_Click.
		/// </summary>
		private RIB_Belt.ServiceFactor ServiceFactor;
		/// <summary>
		/// Reference to the Main.ServiceFactor object that was current when the dialog opened, put
		/// back by FormClosing unless Set was pressed.
		/// </summary>
		private RIB_Belt.ServiceFactor ServiceFactorbk;
		/// <summary>
		/// Last total computed by CalcServiceFactor, copied to Main.Input.SF on Set; 0 when any of
		/// the three required groups has no pick.
		/// </summary>
		private double SF;

		/// <summary>
		/// True means closing should undo changes to Main.ServiceFactor; Form_show sets it and only
		/// btnSet_Click clears it.
		/// </summary>
		private bool bkFlg;

		/// <summary>
		/// Event hookups and collection creation come before InitializeComponent, so the
		/// collections exist before any control is created; they stay empty until Load.
		/// </summary>
		public frmServiceFactor()
		{
			this.Shown += Form_show;
			this.FormClosing += frmServiceFactor_FormClosing;
			this.Load += frmServiceFactor_Load;
			optApplication = new Microsoft.VisualBasic.Collection();
			optDrivingUnit = new Microsoft.VisualBasic.Collection();
			optRunningTime = new Microsoft.VisualBasic.Collection();
			chkUseEnv = new Microsoft.VisualBasic.Collection();
			txtNumberOfIdlers = new Microsoft.VisualBasic.Collection();
			chkNumberOfIdlers = new Microsoft.VisualBasic.Collection();
			this.InitializeComponent();
		}

		//Form overrides dispose to clean up the components.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// The try/finally makes sure the base Form is disposed even if disposing the component
			// container throws.
			try {
				if (disposing && this.components != null) {
					this.components.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		/// <summary>
		/// Builds and lays out every control. Assigning each control through its property runs that
		/// property's setter, and the setter attaches the event handlers. Texts and positions come
		/// from the form's resources.
		/// </summary>
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmServiceFactor));
			this.Label1 = new Label();
			this.grpDrivingUnit = new GroupBox();
			this.optDrivingUnit2 = new RadioButton();
			this.optDrivingUnit1 = new RadioButton();
			this.grpRunningTime = new GroupBox();
			this.optRunningTime3 = new RadioButton();
			this.optRunningTime2 = new RadioButton();
			this.optRunningTime1 = new RadioButton();
			this.grpUseEnv = new GroupBox();
			this.chkUseEnv5 = new CheckBox();
			this.chkUseEnv4 = new CheckBox();
			this.chkUseEnv3 = new CheckBox();
			this.chkUseEnv2 = new CheckBox();
			this.chkUseEnv1 = new CheckBox();
			this.lblServiceFactorName = new Label();
			this.lblServiceFactor = new Label();
			this.btnReturn = new Button();
			this.btnClear = new Button();
			this.btnSet = new Button();
			this.grpNumberOfIdlers = new GroupBox();
			this.chkNumberOfIdlers4 = new CheckBox();
			this.chkNumberOfIdlers3 = new CheckBox();
			this.chkNumberOfIdlers2 = new CheckBox();
			this.chkNumberOfIdlers1 = new CheckBox();
			this.txtNumberOfIdlers3 = new TextBox();
			this.txtNumberOfIdlers1 = new TextBox();
			this.txtNumberOfIdlers2 = new TextBox();
			this.txtNumberOfIdlers4 = new TextBox();
			this.grpApplication = new GroupBox();
			this.pnlApplication = new Panel();
			this.lblUseMachine33 = new Label();
			this.lblUseMachine32 = new Label();
			this.lblUseMachine31 = new Label();
			this.lblUseMachine30 = new Label();
			this.lblUseMachine29 = new Label();
			this.lblUseMachine28 = new Label();
			this.lblUseMachine27 = new Label();
			this.lblUseMachine26 = new Label();
			this.lblUseMachine25 = new Label();
			this.lblUseMachine24 = new Label();
			this.lblUseMachine23 = new Label();
			this.lblUseMachine22 = new Label();
			this.lblUseMachine21 = new Label();
			this.lblUseMachine20 = new Label();
			this.lblUseMachine18 = new Label();
			this.lblUseMachine17 = new Label();
			this.lblUseMachine16 = new Label();
			this.lblUseMachine15 = new Label();
			this.lblUseMachine14 = new Label();
			this.lblUseMachine13 = new Label();
			this.lblUseMachine12 = new Label();
			this.lblUseMachine11 = new Label();
			this.lblUseMachine10 = new Label();
			this.lblUseMachine9 = new Label();
			this.lblUseMachine8 = new Label();
			this.lblUseMachine7 = new Label();
			this.lblUseMachine6 = new Label();
			this.lblUseMachine5 = new Label();
			this.lblUseMachine4 = new Label();
			this.lblUseMachine3 = new Label();
			this.lblUseMachine19 = new Label();
			this.lblUseMachine2 = new Label();
			this.lblUseMachine1 = new Label();
			this.optApplication4 = new RadioButton();
			this.optApplication3 = new RadioButton();
			this.optApplication2 = new RadioButton();
			this.optApplication1 = new RadioButton();
			this.grpDrivingUnit.SuspendLayout();
			this.grpRunningTime.SuspendLayout();
			this.grpUseEnv.SuspendLayout();
			this.grpNumberOfIdlers.SuspendLayout();
			this.grpApplication.SuspendLayout();
			this.pnlApplication.SuspendLayout();
			this.SuspendLayout();
			//
			//Label1
			//
			resources.ApplyResources(this.Label1, "Label1");
			this.Label1.Name = "Label1";
			//
			//grpDrivingUnit
			//
			resources.ApplyResources(this.grpDrivingUnit, "grpDrivingUnit");
			this.grpDrivingUnit.Controls.Add(this.optDrivingUnit2);
			this.grpDrivingUnit.Controls.Add(this.optDrivingUnit1);
			this.grpDrivingUnit.Name = "grpDrivingUnit";
			this.grpDrivingUnit.TabStop = false;
			//
			//optDrivingUnit2
			//
			resources.ApplyResources(this.optDrivingUnit2, "optDrivingUnit2");
			this.optDrivingUnit2.Name = "optDrivingUnit2";
			this.optDrivingUnit2.UseVisualStyleBackColor = true;
			//
			//optDrivingUnit1
			//
			resources.ApplyResources(this.optDrivingUnit1, "optDrivingUnit1");
			this.optDrivingUnit1.Name = "optDrivingUnit1";
			this.optDrivingUnit1.UseVisualStyleBackColor = true;
			//
			//grpRunningTime
			//
			resources.ApplyResources(this.grpRunningTime, "grpRunningTime");
			this.grpRunningTime.Controls.Add(this.optRunningTime3);
			this.grpRunningTime.Controls.Add(this.optRunningTime2);
			this.grpRunningTime.Controls.Add(this.optRunningTime1);
			this.grpRunningTime.Name = "grpRunningTime";
			this.grpRunningTime.TabStop = false;
			//
			//optRunningTime3
			//
			resources.ApplyResources(this.optRunningTime3, "optRunningTime3");
			this.optRunningTime3.Name = "optRunningTime3";
			this.optRunningTime3.UseVisualStyleBackColor = true;
			//
			//optRunningTime2
			//
			resources.ApplyResources(this.optRunningTime2, "optRunningTime2");
			this.optRunningTime2.Name = "optRunningTime2";
			this.optRunningTime2.UseVisualStyleBackColor = true;
			//
			//optRunningTime1
			//
			resources.ApplyResources(this.optRunningTime1, "optRunningTime1");
			this.optRunningTime1.Name = "optRunningTime1";
			this.optRunningTime1.UseVisualStyleBackColor = true;
			//
			//grpUseEnv
			//
			resources.ApplyResources(this.grpUseEnv, "grpUseEnv");
			this.grpUseEnv.Controls.Add(this.chkUseEnv5);
			this.grpUseEnv.Controls.Add(this.chkUseEnv4);
			this.grpUseEnv.Controls.Add(this.chkUseEnv3);
			this.grpUseEnv.Controls.Add(this.chkUseEnv2);
			this.grpUseEnv.Controls.Add(this.chkUseEnv1);
			this.grpUseEnv.Name = "grpUseEnv";
			this.grpUseEnv.TabStop = false;
			//
			//chkUseEnv5
			//
			resources.ApplyResources(this.chkUseEnv5, "chkUseEnv5");
			this.chkUseEnv5.Name = "chkUseEnv5";
			this.chkUseEnv5.UseVisualStyleBackColor = true;
			//
			//chkUseEnv4
			//
			resources.ApplyResources(this.chkUseEnv4, "chkUseEnv4");
			this.chkUseEnv4.Name = "chkUseEnv4";
			this.chkUseEnv4.UseVisualStyleBackColor = true;
			//
			//chkUseEnv3
			//
			resources.ApplyResources(this.chkUseEnv3, "chkUseEnv3");
			this.chkUseEnv3.Name = "chkUseEnv3";
			this.chkUseEnv3.UseVisualStyleBackColor = true;
			//
			//chkUseEnv2
			//
			resources.ApplyResources(this.chkUseEnv2, "chkUseEnv2");
			this.chkUseEnv2.Name = "chkUseEnv2";
			this.chkUseEnv2.UseVisualStyleBackColor = true;
			//
			//chkUseEnv1
			//
			resources.ApplyResources(this.chkUseEnv1, "chkUseEnv1");
			this.chkUseEnv1.Name = "chkUseEnv1";
			this.chkUseEnv1.UseVisualStyleBackColor = true;
			//
			//lblServiceFactorName
			//
			resources.ApplyResources(this.lblServiceFactorName, "lblServiceFactorName");
			this.lblServiceFactorName.BorderStyle = BorderStyle.FixedSingle;
			this.lblServiceFactorName.Cursor = Cursors.IBeam;
			this.lblServiceFactorName.Name = "lblServiceFactorName";
			//
			//lblServiceFactor
			//
			resources.ApplyResources(this.lblServiceFactor, "lblServiceFactor");
			this.lblServiceFactor.BorderStyle = BorderStyle.FixedSingle;
			this.lblServiceFactor.Cursor = Cursors.IBeam;
			this.lblServiceFactor.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblServiceFactor.Name = "lblServiceFactor";
			//
			//btnReturn
			//
			resources.ApplyResources(this.btnReturn, "btnReturn");
			this.btnReturn.BackColor = System.Drawing.SystemColors.ControlDark;
			this.btnReturn.ForeColor = System.Drawing.SystemColors.ButtonHighlight;
			this.btnReturn.Name = "btnReturn";
			this.btnReturn.UseVisualStyleBackColor = false;
			//
			//btnClear
			//
			resources.ApplyResources(this.btnClear, "btnClear");
			this.btnClear.BackColor = System.Drawing.SystemColors.ControlDark;
			this.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight;
			this.btnClear.Name = "btnClear";
			this.btnClear.UseVisualStyleBackColor = false;
			//
			//btnSet
			//
			resources.ApplyResources(this.btnSet, "btnSet");
			this.btnSet.BackColor = System.Drawing.SystemColors.ControlDark;
			this.btnSet.ForeColor = System.Drawing.SystemColors.ButtonHighlight;
			this.btnSet.Name = "btnSet";
			this.btnSet.UseVisualStyleBackColor = false;
			//
			//grpNumberOfIdlers
			//
			resources.ApplyResources(this.grpNumberOfIdlers, "grpNumberOfIdlers");
			this.grpNumberOfIdlers.Controls.Add(this.chkNumberOfIdlers4);
			this.grpNumberOfIdlers.Controls.Add(this.chkNumberOfIdlers3);
			this.grpNumberOfIdlers.Controls.Add(this.chkNumberOfIdlers2);
			this.grpNumberOfIdlers.Controls.Add(this.chkNumberOfIdlers1);
			this.grpNumberOfIdlers.Controls.Add(this.txtNumberOfIdlers3);
			this.grpNumberOfIdlers.Controls.Add(this.txtNumberOfIdlers1);
			this.grpNumberOfIdlers.Controls.Add(this.txtNumberOfIdlers2);
			this.grpNumberOfIdlers.Controls.Add(this.txtNumberOfIdlers4);
			this.grpNumberOfIdlers.Name = "grpNumberOfIdlers";
			this.grpNumberOfIdlers.TabStop = false;
			//
			//chkNumberOfIdlers4
			//
			resources.ApplyResources(this.chkNumberOfIdlers4, "chkNumberOfIdlers4");
			this.chkNumberOfIdlers4.Name = "chkNumberOfIdlers4";
			this.chkNumberOfIdlers4.UseVisualStyleBackColor = true;
			//
			//chkNumberOfIdlers3
			//
			resources.ApplyResources(this.chkNumberOfIdlers3, "chkNumberOfIdlers3");
			this.chkNumberOfIdlers3.Name = "chkNumberOfIdlers3";
			this.chkNumberOfIdlers3.UseVisualStyleBackColor = true;
			//
			//chkNumberOfIdlers2
			//
			resources.ApplyResources(this.chkNumberOfIdlers2, "chkNumberOfIdlers2");
			this.chkNumberOfIdlers2.Name = "chkNumberOfIdlers2";
			this.chkNumberOfIdlers2.UseVisualStyleBackColor = true;
			//
			//chkNumberOfIdlers1
			//
			resources.ApplyResources(this.chkNumberOfIdlers1, "chkNumberOfIdlers1");
			this.chkNumberOfIdlers1.Name = "chkNumberOfIdlers1";
			this.chkNumberOfIdlers1.UseVisualStyleBackColor = true;
			//
			//txtNumberOfIdlers3
			//
			resources.ApplyResources(this.txtNumberOfIdlers3, "txtNumberOfIdlers3");
			this.txtNumberOfIdlers3.Name = "txtNumberOfIdlers3";
			//
			//txtNumberOfIdlers1
			//
			resources.ApplyResources(this.txtNumberOfIdlers1, "txtNumberOfIdlers1");
			this.txtNumberOfIdlers1.Name = "txtNumberOfIdlers1";
			//
			//txtNumberOfIdlers2
			//
			resources.ApplyResources(this.txtNumberOfIdlers2, "txtNumberOfIdlers2");
			this.txtNumberOfIdlers2.Name = "txtNumberOfIdlers2";
			//
			//txtNumberOfIdlers4
			//
			resources.ApplyResources(this.txtNumberOfIdlers4, "txtNumberOfIdlers4");
			this.txtNumberOfIdlers4.Name = "txtNumberOfIdlers4";
			//
			//grpApplication
			//
			resources.ApplyResources(this.grpApplication, "grpApplication");
			this.grpApplication.BackColor = System.Drawing.SystemColors.Control;
			this.grpApplication.Controls.Add(this.pnlApplication);
			this.grpApplication.Name = "grpApplication";
			this.grpApplication.TabStop = false;
			//
			//pnlApplication
			//
			resources.ApplyResources(this.pnlApplication, "pnlApplication");
			this.pnlApplication.BackColor = System.Drawing.Color.DarkGray;
			this.pnlApplication.Controls.Add(this.lblUseMachine33);
			this.pnlApplication.Controls.Add(this.lblUseMachine32);
			this.pnlApplication.Controls.Add(this.lblUseMachine31);
			this.pnlApplication.Controls.Add(this.lblUseMachine30);
			this.pnlApplication.Controls.Add(this.lblUseMachine29);
			this.pnlApplication.Controls.Add(this.lblUseMachine28);
			this.pnlApplication.Controls.Add(this.lblUseMachine27);
			this.pnlApplication.Controls.Add(this.lblUseMachine26);
			this.pnlApplication.Controls.Add(this.lblUseMachine25);
			this.pnlApplication.Controls.Add(this.lblUseMachine24);
			this.pnlApplication.Controls.Add(this.lblUseMachine23);
			this.pnlApplication.Controls.Add(this.lblUseMachine22);
			this.pnlApplication.Controls.Add(this.lblUseMachine21);
			this.pnlApplication.Controls.Add(this.lblUseMachine20);
			this.pnlApplication.Controls.Add(this.lblUseMachine18);
			this.pnlApplication.Controls.Add(this.lblUseMachine17);
			this.pnlApplication.Controls.Add(this.lblUseMachine16);
			this.pnlApplication.Controls.Add(this.lblUseMachine15);
			this.pnlApplication.Controls.Add(this.lblUseMachine14);
			this.pnlApplication.Controls.Add(this.lblUseMachine13);
			this.pnlApplication.Controls.Add(this.lblUseMachine12);
			this.pnlApplication.Controls.Add(this.lblUseMachine11);
			this.pnlApplication.Controls.Add(this.lblUseMachine10);
			this.pnlApplication.Controls.Add(this.lblUseMachine9);
			this.pnlApplication.Controls.Add(this.lblUseMachine8);
			this.pnlApplication.Controls.Add(this.lblUseMachine7);
			this.pnlApplication.Controls.Add(this.lblUseMachine6);
			this.pnlApplication.Controls.Add(this.lblUseMachine5);
			this.pnlApplication.Controls.Add(this.lblUseMachine4);
			this.pnlApplication.Controls.Add(this.lblUseMachine3);
			this.pnlApplication.Controls.Add(this.lblUseMachine19);
			this.pnlApplication.Controls.Add(this.lblUseMachine2);
			this.pnlApplication.Controls.Add(this.lblUseMachine1);
			this.pnlApplication.Controls.Add(this.optApplication4);
			this.pnlApplication.Controls.Add(this.optApplication3);
			this.pnlApplication.Controls.Add(this.optApplication2);
			this.pnlApplication.Controls.Add(this.optApplication1);
			this.pnlApplication.Name = "pnlApplication";
			//
			//lblUseMachine33
			//
			resources.ApplyResources(this.lblUseMachine33, "lblUseMachine33");
			this.lblUseMachine33.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine33.Name = "lblUseMachine33";
			//
			//lblUseMachine32
			//
			resources.ApplyResources(this.lblUseMachine32, "lblUseMachine32");
			this.lblUseMachine32.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine32.Name = "lblUseMachine32";
			//
			//lblUseMachine31
			//
			resources.ApplyResources(this.lblUseMachine31, "lblUseMachine31");
			this.lblUseMachine31.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine31.Name = "lblUseMachine31";
			//
			//lblUseMachine30
			//
			resources.ApplyResources(this.lblUseMachine30, "lblUseMachine30");
			this.lblUseMachine30.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine30.Name = "lblUseMachine30";
			//
			//lblUseMachine29
			//
			resources.ApplyResources(this.lblUseMachine29, "lblUseMachine29");
			this.lblUseMachine29.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine29.Name = "lblUseMachine29";
			//
			//lblUseMachine28
			//
			resources.ApplyResources(this.lblUseMachine28, "lblUseMachine28");
			this.lblUseMachine28.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine28.Name = "lblUseMachine28";
			//
			//lblUseMachine27
			//
			resources.ApplyResources(this.lblUseMachine27, "lblUseMachine27");
			this.lblUseMachine27.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine27.Name = "lblUseMachine27";
			//
			//lblUseMachine26
			//
			resources.ApplyResources(this.lblUseMachine26, "lblUseMachine26");
			this.lblUseMachine26.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine26.Name = "lblUseMachine26";
			//
			//lblUseMachine25
			//
			resources.ApplyResources(this.lblUseMachine25, "lblUseMachine25");
			this.lblUseMachine25.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine25.Name = "lblUseMachine25";
			//
			//lblUseMachine24
			//
			resources.ApplyResources(this.lblUseMachine24, "lblUseMachine24");
			this.lblUseMachine24.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine24.Name = "lblUseMachine24";
			//
			//lblUseMachine23
			//
			resources.ApplyResources(this.lblUseMachine23, "lblUseMachine23");
			this.lblUseMachine23.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine23.Name = "lblUseMachine23";
			//
			//lblUseMachine22
			//
			resources.ApplyResources(this.lblUseMachine22, "lblUseMachine22");
			this.lblUseMachine22.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine22.Name = "lblUseMachine22";
			//
			//lblUseMachine21
			//
			resources.ApplyResources(this.lblUseMachine21, "lblUseMachine21");
			this.lblUseMachine21.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine21.Name = "lblUseMachine21";
			//
			//lblUseMachine20
			//
			resources.ApplyResources(this.lblUseMachine20, "lblUseMachine20");
			this.lblUseMachine20.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine20.Name = "lblUseMachine20";
			//
			//lblUseMachine18
			//
			resources.ApplyResources(this.lblUseMachine18, "lblUseMachine18");
			this.lblUseMachine18.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine18.Name = "lblUseMachine18";
			//
			//lblUseMachine17
			//
			resources.ApplyResources(this.lblUseMachine17, "lblUseMachine17");
			this.lblUseMachine17.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine17.Name = "lblUseMachine17";
			//
			//lblUseMachine16
			//
			resources.ApplyResources(this.lblUseMachine16, "lblUseMachine16");
			this.lblUseMachine16.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine16.Name = "lblUseMachine16";
			//
			//lblUseMachine15
			//
			resources.ApplyResources(this.lblUseMachine15, "lblUseMachine15");
			this.lblUseMachine15.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine15.Name = "lblUseMachine15";
			//
			//lblUseMachine14
			//
			resources.ApplyResources(this.lblUseMachine14, "lblUseMachine14");
			this.lblUseMachine14.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine14.Name = "lblUseMachine14";
			//
			//lblUseMachine13
			//
			resources.ApplyResources(this.lblUseMachine13, "lblUseMachine13");
			this.lblUseMachine13.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine13.Name = "lblUseMachine13";
			//
			//lblUseMachine12
			//
			resources.ApplyResources(this.lblUseMachine12, "lblUseMachine12");
			this.lblUseMachine12.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine12.Name = "lblUseMachine12";
			//
			//lblUseMachine11
			//
			resources.ApplyResources(this.lblUseMachine11, "lblUseMachine11");
			this.lblUseMachine11.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine11.Name = "lblUseMachine11";
			//
			//lblUseMachine10
			//
			resources.ApplyResources(this.lblUseMachine10, "lblUseMachine10");
			this.lblUseMachine10.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine10.Name = "lblUseMachine10";
			//
			//lblUseMachine9
			//
			resources.ApplyResources(this.lblUseMachine9, "lblUseMachine9");
			this.lblUseMachine9.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine9.Name = "lblUseMachine9";
			//
			//lblUseMachine8
			//
			resources.ApplyResources(this.lblUseMachine8, "lblUseMachine8");
			this.lblUseMachine8.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine8.Name = "lblUseMachine8";
			//
			//lblUseMachine7
			//
			resources.ApplyResources(this.lblUseMachine7, "lblUseMachine7");
			this.lblUseMachine7.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine7.Name = "lblUseMachine7";
			//
			//lblUseMachine6
			//
			resources.ApplyResources(this.lblUseMachine6, "lblUseMachine6");
			this.lblUseMachine6.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine6.Name = "lblUseMachine6";
			//
			//lblUseMachine5
			//
			resources.ApplyResources(this.lblUseMachine5, "lblUseMachine5");
			this.lblUseMachine5.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine5.Name = "lblUseMachine5";
			//
			//lblUseMachine4
			//
			resources.ApplyResources(this.lblUseMachine4, "lblUseMachine4");
			this.lblUseMachine4.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine4.Name = "lblUseMachine4";
			//
			//lblUseMachine3
			//
			resources.ApplyResources(this.lblUseMachine3, "lblUseMachine3");
			this.lblUseMachine3.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine3.Name = "lblUseMachine3";
			//
			//lblUseMachine19
			//
			resources.ApplyResources(this.lblUseMachine19, "lblUseMachine19");
			this.lblUseMachine19.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine19.Name = "lblUseMachine19";
			//
			//lblUseMachine2
			//
			resources.ApplyResources(this.lblUseMachine2, "lblUseMachine2");
			this.lblUseMachine2.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine2.Name = "lblUseMachine2";
			//
			//lblUseMachine1
			//
			resources.ApplyResources(this.lblUseMachine1, "lblUseMachine1");
			this.lblUseMachine1.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine1.Name = "lblUseMachine1";
			//
			//optApplication4
			//
			resources.ApplyResources(this.optApplication4, "optApplication4");
			this.optApplication4.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication4.Name = "optApplication4";
			this.optApplication4.UseVisualStyleBackColor = false;
			//
			//optApplication3
			//
			resources.ApplyResources(this.optApplication3, "optApplication3");
			this.optApplication3.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication3.Name = "optApplication3";
			this.optApplication3.UseVisualStyleBackColor = false;
			//
			//optApplication2
			//
			resources.ApplyResources(this.optApplication2, "optApplication2");
			this.optApplication2.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication2.Name = "optApplication2";
			this.optApplication2.UseVisualStyleBackColor = false;
			//
			//optApplication1
			//
			resources.ApplyResources(this.optApplication1, "optApplication1");
			this.optApplication1.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication1.Name = "optApplication1";
			this.optApplication1.UseVisualStyleBackColor = false;
			//
			//frmServiceFactor
			//
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = AutoScaleMode.None;
			this.Controls.Add(this.grpApplication);
			this.Controls.Add(this.grpNumberOfIdlers);
			this.Controls.Add(this.btnSet);
			this.Controls.Add(this.btnClear);
			this.Controls.Add(this.btnReturn);
			this.Controls.Add(this.lblServiceFactor);
			this.Controls.Add(this.lblServiceFactorName);
			this.Controls.Add(this.grpUseEnv);
			this.Controls.Add(this.grpRunningTime);
			this.Controls.Add(this.grpDrivingUnit);
			this.Controls.Add(this.Label1);
			this.FormBorderStyle = FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmServiceFactor";
			this.grpDrivingUnit.ResumeLayout(false);
			this.grpRunningTime.ResumeLayout(false);
			this.grpUseEnv.ResumeLayout(false);
			this.grpNumberOfIdlers.ResumeLayout(false);
			this.grpNumberOfIdlers.PerformLayout();
			this.grpApplication.ResumeLayout(false);
			this.pnlApplication.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		internal virtual Label Label1 {
			get { return _Label1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label1 = value; }
		}
		internal virtual GroupBox grpDrivingUnit {
			get { return _grpDrivingUnit; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpDrivingUnit = value; }
		}
		/// <summary>
		/// Setter pattern shared by the properties that have handlers: detach the handler from the
		/// old control, store the new one, attach the handler to it. Reassigning a control
		/// therefore never leaves a handler on a stale control or attaches the handler twice.
		/// </summary>
		internal virtual RadioButton optDrivingUnit1 {
			get { return _optDrivingUnit1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optDrivingUnitChanged;
				if (_optDrivingUnit1 != null) {
					_optDrivingUnit1.CheckedChanged -= handler;
				}
				_optDrivingUnit1 = value;
				if (_optDrivingUnit1 != null) {
					_optDrivingUnit1.CheckedChanged += handler;
				}
			}
		}
		internal virtual RadioButton optDrivingUnit2 {
			get { return _optDrivingUnit2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optDrivingUnitChanged;
				if (_optDrivingUnit2 != null) {
					_optDrivingUnit2.CheckedChanged -= handler;
				}
				_optDrivingUnit2 = value;
				if (_optDrivingUnit2 != null) {
					_optDrivingUnit2.CheckedChanged += handler;
				}
			}
		}
		internal virtual GroupBox grpRunningTime {
			get { return _grpRunningTime; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpRunningTime = value; }
		}
		/// <summary>
		/// All three running-time buttons share optRunningTimeChanged. When the user picks one, the
		/// button that turns off also raises CheckedChanged, so the total is recomputed once for
		/// each of the two buttons.
		/// </summary>
		internal virtual RadioButton optRunningTime3 {
			get { return _optRunningTime3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optRunningTimeChanged;
				if (_optRunningTime3 != null) {
					_optRunningTime3.CheckedChanged -= handler;
				}
				_optRunningTime3 = value;
				if (_optRunningTime3 != null) {
					_optRunningTime3.CheckedChanged += handler;
				}
			}
		}
		internal virtual RadioButton optRunningTime2 {
			get { return _optRunningTime2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optRunningTimeChanged;
				if (_optRunningTime2 != null) {
					_optRunningTime2.CheckedChanged -= handler;
				}
				_optRunningTime2 = value;
				if (_optRunningTime2 != null) {
					_optRunningTime2.CheckedChanged += handler;
				}
			}
		}
		internal virtual RadioButton optRunningTime1 {
			get { return _optRunningTime1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optRunningTimeChanged;
				if (_optRunningTime1 != null) {
					_optRunningTime1.CheckedChanged -= handler;
				}
				_optRunningTime1 = value;
				if (_optRunningTime1 != null) {
					_optRunningTime1.CheckedChanged += handler;
				}
			}
		}
		internal virtual GroupBox grpUseEnv {
			get { return _grpUseEnv; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpUseEnv = value; }
		}
		internal virtual Label lblServiceFactorName {
			get { return _lblServiceFactorName; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblServiceFactorName = value; }
		}
		internal virtual Label lblServiceFactor {
			get { return _lblServiceFactor; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblServiceFactor = value; }
		}
		internal virtual Button btnReturn {
			get { return _btnReturn; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = btnReturn_Click;
				if (_btnReturn != null) {
					_btnReturn.Click -= handler;
				}
				_btnReturn = value;
				if (_btnReturn != null) {
					_btnReturn.Click += handler;
				}
			}
		}
		internal virtual Button btnClear {
			get { return _btnClear; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = btnClear_Click;
				if (_btnClear != null) {
					_btnClear.Click -= handler;
				}
				_btnClear = value;
				if (_btnClear != null) {
					_btnClear.Click += handler;
				}
			}
		}
		internal virtual Button btnSet {
			get { return _btnSet; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = btnSet_Click;
				if (_btnSet != null) {
					_btnSet.Click -= handler;
				}
				_btnSet = value;
				if (_btnSet != null) {
					_btnSet.Click += handler;
				}
			}
		}
		internal virtual GroupBox grpNumberOfIdlers {
			get { return _grpNumberOfIdlers; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpNumberOfIdlers = value; }
		}
		/// <summary>
		/// All four idler checkboxes share one handler, which resynchronises every idler text box,
		/// not only the one whose box changed.
		/// </summary>
		internal virtual CheckBox chkNumberOfIdlers4 {
			get { return _chkNumberOfIdlers4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = chkNumberOfIdlers_CheckedChanged;
				if (_chkNumberOfIdlers4 != null) {
					_chkNumberOfIdlers4.CheckedChanged -= handler;
				}
				_chkNumberOfIdlers4 = value;
				if (_chkNumberOfIdlers4 != null) {
					_chkNumberOfIdlers4.CheckedChanged += handler;
				}
			}
		}
		internal virtual CheckBox chkNumberOfIdlers3 {
			get { return _chkNumberOfIdlers3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = chkNumberOfIdlers_CheckedChanged;
				if (_chkNumberOfIdlers3 != null) {
					_chkNumberOfIdlers3.CheckedChanged -= handler;
				}
				_chkNumberOfIdlers3 = value;
				if (_chkNumberOfIdlers3 != null) {
					_chkNumberOfIdlers3.CheckedChanged += handler;
				}
			}
		}
		internal virtual CheckBox chkNumberOfIdlers2 {
			get { return _chkNumberOfIdlers2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = chkNumberOfIdlers_CheckedChanged;
				if (_chkNumberOfIdlers2 != null) {
					_chkNumberOfIdlers2.CheckedChanged -= handler;
				}
				_chkNumberOfIdlers2 = value;
				if (_chkNumberOfIdlers2 != null) {
					_chkNumberOfIdlers2.CheckedChanged += handler;
				}
			}
		}
		internal virtual CheckBox chkNumberOfIdlers1 {
			get { return _chkNumberOfIdlers1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = chkNumberOfIdlers_CheckedChanged;
				if (_chkNumberOfIdlers1 != null) {
					_chkNumberOfIdlers1.CheckedChanged -= handler;
				}
				_chkNumberOfIdlers1 = value;
				if (_chkNumberOfIdlers1 != null) {
					_chkNumberOfIdlers1.CheckedChanged += handler;
				}
			}
		}
		/// <summary>
		/// Each idler text box gets three handlers: Return selects its text, KeyPress drops
		/// non-digit keys, and Leave resyncs the checkboxes and recomputes.
		/// </summary>
		internal virtual TextBox txtNumberOfIdlers3 {
			get { return _txtNumberOfIdlers3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				KeyEventHandler handler = Select_All;
				EventHandler handler1 = txtNumberOfIdlers_Leave;
				KeyPressEventHandler handler2 = txtNumberOfIdlers_KeyPress;
				if (_txtNumberOfIdlers3 != null) {
					_txtNumberOfIdlers3.KeyDown -= handler;
					_txtNumberOfIdlers3.Leave -= handler1;
					_txtNumberOfIdlers3.KeyPress -= handler2;
				}
				_txtNumberOfIdlers3 = value;
				if (_txtNumberOfIdlers3 != null) {
					_txtNumberOfIdlers3.KeyDown += handler;
					_txtNumberOfIdlers3.Leave += handler1;
					_txtNumberOfIdlers3.KeyPress += handler2;
				}
			}
		}
		internal virtual TextBox txtNumberOfIdlers1 {
			get { return _txtNumberOfIdlers1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				KeyEventHandler handler = Select_All;
				EventHandler handler1 = txtNumberOfIdlers_Leave;
				KeyPressEventHandler handler2 = txtNumberOfIdlers_KeyPress;
				if (_txtNumberOfIdlers1 != null) {
					_txtNumberOfIdlers1.KeyDown -= handler;
					_txtNumberOfIdlers1.Leave -= handler1;
					_txtNumberOfIdlers1.KeyPress -= handler2;
				}
				_txtNumberOfIdlers1 = value;
				if (_txtNumberOfIdlers1 != null) {
					_txtNumberOfIdlers1.KeyDown += handler;
					_txtNumberOfIdlers1.Leave += handler1;
					_txtNumberOfIdlers1.KeyPress += handler2;
				}
			}
		}
		internal virtual TextBox txtNumberOfIdlers2 {
			get { return _txtNumberOfIdlers2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				KeyEventHandler handler = Select_All;
				EventHandler handler1 = txtNumberOfIdlers_Leave;
				KeyPressEventHandler handler2 = txtNumberOfIdlers_KeyPress;
				if (_txtNumberOfIdlers2 != null) {
					_txtNumberOfIdlers2.KeyDown -= handler;
					_txtNumberOfIdlers2.Leave -= handler1;
					_txtNumberOfIdlers2.KeyPress -= handler2;
				}
				_txtNumberOfIdlers2 = value;
				if (_txtNumberOfIdlers2 != null) {
					_txtNumberOfIdlers2.KeyDown += handler;
					_txtNumberOfIdlers2.Leave += handler1;
					_txtNumberOfIdlers2.KeyPress += handler2;
				}
			}
		}
		internal virtual TextBox txtNumberOfIdlers4 {
			get { return _txtNumberOfIdlers4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				KeyEventHandler handler = Select_All;
				EventHandler handler1 = txtNumberOfIdlers_Leave;
				KeyPressEventHandler handler2 = txtNumberOfIdlers_KeyPress;
				if (_txtNumberOfIdlers4 != null) {
					_txtNumberOfIdlers4.KeyDown -= handler;
					_txtNumberOfIdlers4.Leave -= handler1;
					_txtNumberOfIdlers4.KeyPress -= handler2;
				}
				_txtNumberOfIdlers4 = value;
				if (_txtNumberOfIdlers4 != null) {
					_txtNumberOfIdlers4.KeyDown += handler;
					_txtNumberOfIdlers4.Leave += handler1;
					_txtNumberOfIdlers4.KeyPress += handler2;
				}
			}
		}
		internal virtual GroupBox grpApplication {
			get { return _grpApplication; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpApplication = value; }
		}
		/// <summary>
		/// The use-environment checkboxes all go through optSpeedRatioChanged, which only triggers
		/// CalcServiceFactor.
		/// </summary>
		internal virtual CheckBox chkUseEnv1 {
			get { return _chkUseEnv1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optSpeedRatioChanged;
				if (_chkUseEnv1 != null) {
					_chkUseEnv1.CheckedChanged -= handler;
				}
				_chkUseEnv1 = value;
				if (_chkUseEnv1 != null) {
					_chkUseEnv1.CheckedChanged += handler;
				}
			}
		}
		internal virtual Panel pnlApplication {
			get { return _pnlApplication; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _pnlApplication = value; }
		}
		/// <summary>
		/// The machine labels have no handlers; Load only gives them text.
		/// </summary>
		internal virtual Label lblUseMachine33 {
			get { return _lblUseMachine33; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine33 = value; }
		}
		internal virtual Label lblUseMachine32 {
			get { return _lblUseMachine32; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine32 = value; }
		}
		internal virtual Label lblUseMachine31 {
			get { return _lblUseMachine31; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine31 = value; }
		}
		internal virtual Label lblUseMachine30 {
			get { return _lblUseMachine30; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine30 = value; }
		}
		internal virtual Label lblUseMachine29 {
			get { return _lblUseMachine29; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine29 = value; }
		}
		internal virtual Label lblUseMachine28 {
			get { return _lblUseMachine28; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine28 = value; }
		}
		internal virtual Label lblUseMachine27 {
			get { return _lblUseMachine27; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine27 = value; }
		}
		internal virtual Label lblUseMachine26 {
			get { return _lblUseMachine26; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine26 = value; }
		}
		internal virtual Label lblUseMachine25 {
			get { return _lblUseMachine25; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine25 = value; }
		}
		internal virtual Label lblUseMachine24 {
			get { return _lblUseMachine24; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine24 = value; }
		}
		internal virtual Label lblUseMachine23 {
			get { return _lblUseMachine23; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine23 = value; }
		}
		internal virtual Label lblUseMachine22 {
			get { return _lblUseMachine22; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine22 = value; }
		}
		internal virtual Label lblUseMachine21 {
			get { return _lblUseMachine21; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine21 = value; }
		}
		internal virtual Label lblUseMachine20 {
			get { return _lblUseMachine20; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine20 = value; }
		}
		internal virtual Label lblUseMachine18 {
			get { return _lblUseMachine18; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine18 = value; }
		}
		internal virtual Label lblUseMachine17 {
			get { return _lblUseMachine17; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine17 = value; }
		}
		internal virtual Label lblUseMachine16 {
			get { return _lblUseMachine16; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine16 = value; }
		}
		internal virtual Label lblUseMachine15 {
			get { return _lblUseMachine15; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine15 = value; }
		}
		internal virtual Label lblUseMachine14 {
			get { return _lblUseMachine14; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine14 = value; }
		}
		internal virtual Label lblUseMachine13 {
			get { return _lblUseMachine13; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine13 = value; }
		}
		internal virtual Label lblUseMachine12 {
			get { return _lblUseMachine12; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine12 = value; }
		}
		internal virtual Label lblUseMachine11 {
			get { return _lblUseMachine11; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine11 = value; }
		}
		internal virtual Label lblUseMachine10 {
			get { return _lblUseMachine10; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine10 = value; }
		}
		internal virtual Label lblUseMachine9 {
			get { return _lblUseMachine9; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine9 = value; }
		}
		internal virtual Label lblUseMachine8 {
			get { return _lblUseMachine8; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine8 = value; }
		}
		internal virtual Label lblUseMachine7 {
			get { return _lblUseMachine7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine7 = value; }
		}
		internal virtual Label lblUseMachine6 {
			get { return _lblUseMachine6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine6 = value; }
		}
		internal virtual Label lblUseMachine5 {
			get { return _lblUseMachine5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine5 = value; }
		}
		internal virtual Label lblUseMachine4 {
			get { return _lblUseMachine4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine4 = value; }
		}
		internal virtual Label lblUseMachine3 {
			get { return _lblUseMachine3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine3 = value; }
		}
		internal virtual Label lblUseMachine19 {
			get { return _lblUseMachine19; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine19 = value; }
		}
		internal virtual Label lblUseMachine2 {
			get { return _lblUseMachine2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine2 = value; }
		}
		internal virtual Label lblUseMachine1 {
			get { return _lblUseMachine1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine1 = value; }
		}
		/// <summary>
		/// The application radio buttons sit together in pnlApplication, so checking one unchecks
		/// the others, and both changes reach optApplicationChanged.
		/// </summary>
		internal virtual RadioButton optApplication4 {
			get { return _optApplication4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optApplicationChanged;
				if (_optApplication4 != null) {
					_optApplication4.CheckedChanged -= handler;
				}
				_optApplication4 = value;
				if (_optApplication4 != null) {
					_optApplication4.CheckedChanged += handler;
				}
			}
		}
		internal virtual RadioButton optApplication3 {
			get { return _optApplication3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optApplicationChanged;
				if (_optApplication3 != null) {
					_optApplication3.CheckedChanged -= handler;
				}
				_optApplication3 = value;
				if (_optApplication3 != null) {
					_optApplication3.CheckedChanged += handler;
				}
			}
		}
		internal virtual RadioButton optApplication2 {
			get { return _optApplication2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optApplicationChanged;
				if (_optApplication2 != null) {
					_optApplication2.CheckedChanged -= handler;
				}
				_optApplication2 = value;
				if (_optApplication2 != null) {
					_optApplication2.CheckedChanged += handler;
				}
			}
		}
		internal virtual RadioButton optApplication1 {
			get { return _optApplication1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optApplicationChanged;
				if (_optApplication1 != null) {
					_optApplication1.CheckedChanged -= handler;
				}
				_optApplication1 = value;
				if (_optApplication1 != null) {
					_optApplication1.CheckedChanged += handler;
				}
			}
		}
		internal virtual CheckBox chkUseEnv5 {
			get { return _chkUseEnv5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optSpeedRatioChanged;
				if (_chkUseEnv5 != null) {
					_chkUseEnv5.CheckedChanged -= handler;
				}
				_chkUseEnv5 = value;
				if (_chkUseEnv5 != null) {
					_chkUseEnv5.CheckedChanged += handler;
				}
			}
		}
		internal virtual CheckBox chkUseEnv4 {
			get { return _chkUseEnv4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optSpeedRatioChanged;
				if (_chkUseEnv4 != null) {
					_chkUseEnv4.CheckedChanged -= handler;
				}
				_chkUseEnv4 = value;
				if (_chkUseEnv4 != null) {
					_chkUseEnv4.CheckedChanged += handler;
				}
			}
		}
		internal virtual CheckBox chkUseEnv3 {
			get { return _chkUseEnv3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optSpeedRatioChanged;
				if (_chkUseEnv3 != null) {
					_chkUseEnv3.CheckedChanged -= handler;
				}
				_chkUseEnv3 = value;
				if (_chkUseEnv3 != null) {
					_chkUseEnv3.CheckedChanged += handler;
				}
			}
		}
		internal virtual CheckBox chkUseEnv2 {
			get { return _chkUseEnv2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler handler = optSpeedRatioChanged;
				if (_chkUseEnv2 != null) {
					_chkUseEnv2.CheckedChanged -= handler;
				}
				_chkUseEnv2 = value;
				if (_chkUseEnv2 != null) {
					_chkUseEnv2.CheckedChanged += handler;
				}
			}
		}

		/// <summary>
		/// Runs once when the form first loads. It sets resource texts, builds the lookup
		/// collections and then copies Main.ServiceFactor onto the controls. frmServiceFactor_init
		/// must come after the collections are filled, because it finds every control through them.
		/// </summary>
		private void frmServiceFactor_Load(System.Object sender, System.EventArgs e)
		{

			// This writer is created here and not used further in this method.
			var objSWWK = new StringWriter();

			// A fresh object, separate from Main.ServiceFactor, so edits made in the dialog do not
			// touch the global object until Set.
			this.ServiceFactor = new RIB_Belt.ServiceFactor();

			ServiceFactorbk = new RIB_Belt.ServiceFactor();
			// Replaces the object built on the line above with a reference to the current global
			// object. FormClosing can then restore exactly that instance, even after Clear has
			// replaced Main.ServiceFactor.
			ServiceFactorbk = Main.ServiceFactor;

			//グループ「適用データ」
			optApplication1.Text = RIB_Belt.My.Resources.UseMachine.Application01;
			optApplication2.Text = RIB_Belt.My.Resources.UseMachine.Application02;
			optApplication3.Text = RIB_Belt.My.Resources.UseMachine.Application03;
			optApplication4.Text = RIB_Belt.My.Resources.UseMachine.Application04;
			//グループ「使用機械」
			lblUseMachine1.Text = RIB_Belt.My.Resources.UseMachine.UseMachine01 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC01);
			lblUseMachine2.Text = RIB_Belt.My.Resources.UseMachine.UseMachine02 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC02);
			lblUseMachine3.Text = RIB_Belt.My.Resources.UseMachine.UseMachine03 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC03);
			lblUseMachine4.Text = RIB_Belt.My.Resources.UseMachine.UseMachine04 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC04);
			lblUseMachine5.Text = RIB_Belt.My.Resources.UseMachine.UseMachine05 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC05);
			lblUseMachine6.Text = RIB_Belt.My.Resources.UseMachine.UseMachine06 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC06);
			lblUseMachine7.Text = RIB_Belt.My.Resources.UseMachine.UseMachine07 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC07);
			lblUseMachine8.Text = RIB_Belt.My.Resources.UseMachine.UseMachine08 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC08);
			lblUseMachine9.Text = RIB_Belt.My.Resources.UseMachine.UseMachine09 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC09);
			lblUseMachine10.Text = RIB_Belt.My.Resources.UseMachine.UseMachine10 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC10);
			lblUseMachine11.Text = RIB_Belt.My.Resources.UseMachine.UseMachine11 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC11);
			lblUseMachine12.Text = RIB_Belt.My.Resources.UseMachine.UseMachine12 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC12);
			lblUseMachine13.Text = RIB_Belt.My.Resources.UseMachine.UseMachine13 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC13);
			lblUseMachine14.Text = RIB_Belt.My.Resources.UseMachine.UseMachine14 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC14);
			lblUseMachine15.Text = RIB_Belt.My.Resources.UseMachine.UseMachine15 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC15);
			lblUseMachine16.Text = RIB_Belt.My.Resources.UseMachine.UseMachine16 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC16);
			lblUseMachine17.Text = RIB_Belt.My.Resources.UseMachine.UseMachine17 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC17);
			lblUseMachine18.Text = RIB_Belt.My.Resources.UseMachine.UseMachine18 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC18);
			lblUseMachine19.Text = RIB_Belt.My.Resources.UseMachine.UseMachine19 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC19);
			lblUseMachine20.Text = RIB_Belt.My.Resources.UseMachine.UseMachine20 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC20);
			lblUseMachine21.Text = RIB_Belt.My.Resources.UseMachine.UseMachine21 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC21);
			lblUseMachine22.Text = RIB_Belt.My.Resources.UseMachine.UseMachine22 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC22);
			lblUseMachine23.Text = RIB_Belt.My.Resources.UseMachine.UseMachine23 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC23);
			lblUseMachine24.Text = RIB_Belt.My.Resources.UseMachine.UseMachine24 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC24);
			lblUseMachine25.Text = RIB_Belt.My.Resources.UseMachine.UseMachine25 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC25);
			lblUseMachine26.Text = RIB_Belt.My.Resources.UseMachine.UseMachine26 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC26);
			lblUseMachine27.Text = RIB_Belt.My.Resources.UseMachine.UseMachine27 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC27);
			lblUseMachine28.Text = RIB_Belt.My.Resources.UseMachine.UseMachine28 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC28);
			lblUseMachine29.Text = RIB_Belt.My.Resources.UseMachine.UseMachine29 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC29);
			lblUseMachine30.Text = RIB_Belt.My.Resources.UseMachine.UseMachine30 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC30);
			lblUseMachine31.Text = RIB_Belt.My.Resources.UseMachine.UseMachine31 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC31);
			lblUseMachine32.Text = RIB_Belt.My.Resources.UseMachine.UseMachine32 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC32);
			lblUseMachine33.Text = RIB_Belt.My.Resources.UseMachine.UseMachine33 + AddParentheses(RIB_Belt.My.Resources.UseMachine.UseMachineC33);
			//グループ「使用環境」
			chkUseEnv1.Text = RIB_Belt.My.Resources.ResourcePrint.UseEnv01;
			chkUseEnv2.Text = RIB_Belt.My.Resources.ResourcePrint.UseEnv02;
			chkUseEnv3.Text = RIB_Belt.My.Resources.ResourcePrint.UseEnv03;
			chkUseEnv4.Text = RIB_Belt.My.Resources.ResourcePrint.UseEnv04;
			chkUseEnv5.Text = RIB_Belt.My.Resources.ResourcePrint.UseEnv05;

			// Controls[0] is pnlApplication, the only child of grpApplication. The exact type test
			// skips the 33 machine labels in that panel, so only the four radio buttons are
			// collected.
			foreach (Control tmpLoopVariable in grpApplication.Controls[0].Controls) {
				tmpControl = tmpLoopVariable;
				if (!typeof(RadioButton).Equals(tmpControl.GetType()))
					continue;

				optApplication.Add(tmpControl, tmpControl.Name, null, null);
			}

			// Keeps only children whose names start with "opt", which here are both driving-unit
			// radio buttons.
			foreach (Control tmpLoopVariable in grpDrivingUnit.Controls) {
				tmpControl = tmpLoopVariable;
				if (tmpControl.Name.Substring(0, 3) == "opt")
					optDrivingUnit.Add(tmpControl, tmpControl.Name, null, null);
			}

			// No filter is applied; the group holds only the three running-time radio buttons.
			foreach (Control tmpLoopVariable in grpRunningTime.Controls) {
				tmpControl = tmpLoopVariable;
				optRunningTime.Add(tmpControl, tmpControl.Name, null, null);
			}

			foreach (Control tmpLoopVariable in grpUseEnv.Controls) {
				tmpControl = tmpLoopVariable;
				chkUseEnv.Add(tmpControl, tmpControl.Name, null, null);
			}
			// The idler group mixes checkboxes and text boxes, so they are split by exact type
			// into two collections that share the suffixes 1 to 4.
			foreach (Control tmpLoopVariable in grpNumberOfIdlers.Controls) {
				tmpControl = tmpLoopVariable;
				if (typeof(CheckBox).Equals(tmpControl.GetType()))
					chkNumberOfIdlers.Add(tmpControl, tmpControl.Name, null, null);
				else if (typeof(TextBox).Equals(tmpControl.GetType()))
					txtNumberOfIdlers.Add(tmpControl, tmpControl.Name, null, null);
			}

			// Setting Checked inside init raises the CheckedChanged handlers. CalcServiceFactor
			// therefore already runs during Load and fills the form's working ServiceFactor.
			frmServiceFactor_init();

			// Load runs before the form is visible, so Form_show sets the focus again once the
			// form is shown.
			btnReturn.Focus();
		}


		/// <summary>
		/// Copies Main.ServiceFactor onto the controls. Stored indices are 1-based control
		/// suffixes, and 0 means "no pick", which unchecks the whole group. A positive index must
		/// match an existing control name, for example Application 3 selects optApplication3.
		/// </summary>
		private void frmServiceFactor_init()
		{
			// Nothing can be looked up before Load has filled the collections.
			if (tmpControl == null)
				return;

			RadioButton rdbtn;
			int i;

			// Example: Application = 2 checks optApplication2, and the panel unchecks the other
			// buttons.
			if (Main.ServiceFactor.Application > 0) {
				rdbtn = (RadioButton)(optApplication["optApplication" + Main.ServiceFactor.Application]);
				rdbtn.Checked = true;
			} else {
				for (i = 1; i <= optApplication.Count; i++) {
					rdbtn = (RadioButton)(optApplication["optApplication" + i]);
					rdbtn.Checked = false;
				}
			}
			if (Main.ServiceFactor.DrivingUnit > 0) {
				rdbtn = (RadioButton)(optDrivingUnit["optDrivingUnit" + Main.ServiceFactor.DrivingUnit]);
				rdbtn.Checked = true;
			} else {
				for (i = 1; i <= optDrivingUnit.Count; i++) {
					rdbtn = (RadioButton)(optDrivingUnit["optDrivingUnit" + i]);
					rdbtn.Checked = false;
				}
			}
			if (Main.ServiceFactor.RunningTime > 0) {
				rdbtn = (RadioButton)(optRunningTime["optRunningTime" + Main.ServiceFactor.RunningTime]);
				rdbtn.Checked = true;
			} else {
				for (i = 1; i <= optRunningTime.Count; i++) {
					rdbtn = (RadioButton)(optRunningTime["optRunningTime" + i]);
					rdbtn.Checked = false;
				}
			}

			CheckBox chkbox;

			// Clears use-environment boxes 1 through the idler checkbox count plus one; with four
			// idler checkboxes that is chkUseEnv1 to chkUseEnv5.
			for (i = 1; i <= chkNumberOfIdlers.Count + 1; i++) {
				chkbox = (CheckBox)(chkUseEnv["chkUseEnv" + i]);
				chkbox.Checked = false;
			}
			//実行環境の複数可に対応：20130726
			foreach (int tmpLoopVariable in Main.ServiceFactor.UseEnvironments) {
				// Each stored environment index checks its box, for example {1, 4} checks
				// chkUseEnv1 and chkUseEnv4, so several environments can be active at once.
				i = tmpLoopVariable;
				chkbox = (CheckBox)(chkUseEnv["chkUseEnv" + i]);
				chkbox.Checked = true;
			}

			//アイドラの各種情報の取得
			TextBox txtbox;
			// Idler list entries are 0-based while the control names are 1-based, so entry i goes
			// to txtNumberOfIdlers(i+1) and chkNumberOfIdlers(i+1).
			for (i = 0; i <= chkNumberOfIdlers.Count - 1; i++) {
				// The text is written before the checkbox changes. When the checkbox then raises
				// setNumberOfIdlersItems, it sees the loaded count and does not replace it with 1
				// or 0.
				txtbox = (TextBox)(txtNumberOfIdlers["txtNumberOfIdlers" + (i + 1)]);
				txtbox.Text = Main.ServiceFactor.GetNumberOfIdlers()[i].Num.ToString();

				chkbox = (CheckBox)(chkNumberOfIdlers["chkNumberOfIdlers" + (i + 1)]);
				// A count of 1 or more ticks the box; 0 or a negative count clears it.
				if (Main.ServiceFactor.GetNumberOfIdlers()[i].Num >= 1) {
					chkbox.Checked = true;
				} else {
					chkbox.Checked = false;
				}
			}

			//サービスファクター
			if (Main.ServiceFactor.TotalSF > 0) {
				// Example: 1.4 shows as "1.4" and 12.34 as "12.3"; the format always keeps one
				// decimal and at least one integer digit.
				lblServiceFactor.Text = Main.ServiceFactor.TotalSF.ToString("##0.0");
			} else {
				// A total of 0 or below means "not computed" and shows a blank label.
				lblServiceFactor.Text = "";
			}
		}

		/// <summary>
		/// Any idler checkbox change resyncs all four rows and recomputes.
		/// </summary>
		private void chkNumberOfIdlers_CheckedChanged(System.Object sender, System.EventArgs e)
		{
			setNumberOfIdlersItems();
			return;
		}
		/// <summary>
		/// Keeps each idler text box consistent with its checkbox. A ticked box with an empty or
		/// zero count gets "1", a ticked box with a count keeps it, and an unticked box gets "0".
		/// Example: ticking box 2 while its text is empty sets it to "1".
		/// </summary>
		private void setNumberOfIdlersItems()
		{
			int i, j;
			CheckBox chkbox;
			TextBox txtbox;
			for (i = 1; i <= chkNumberOfIdlers.Count; i++) {
				txtbox = (TextBox)(txtNumberOfIdlers["txtNumberOfIdlers" + i]);
				chkbox = (CheckBox)(chkNumberOfIdlers["chkNumberOfIdlers" + i]);
				if (chkbox.Checked == true) {
					if (txtbox.Text.Length > 0) {
						// The text is compared as a number, so "0" and "00" both count as zero and
						// are replaced by "1".
						if (Conversions.ToDouble(txtbox.Text) == 0) {
							txtbox.Text = 1.ToString();
						}
					} else {
						txtbox.Text = 1.ToString();
					}
				} else {
					txtbox.Text = 0.ToString();
				}
			}
			// The total is recomputed after all four rows are adjusted, so GetSF sees the
			// corrected counts.
			this.CalcServiceFactor();
		}

		/// <summary>
		/// Filters typing in the idler boxes: digits 0-9 and backspace (character code 8) pass, and
		/// every other key is swallowed by setting Handled.
		/// </summary>
		private void txtNumberOfIdlers_KeyPress(System.Object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			if ((e.KeyChar < '0' | '9' < e.KeyChar) & Strings.Asc(e.KeyChar) != 8) {
				e.Handled = true;
				return;
			}
		}

		/// <summary>
		/// On leaving an idler box, the checkboxes follow the typed counts first and the total is
		/// computed afterwards.
		/// </summary>
		private void txtNumberOfIdlers_Leave(System.Object sender, System.EventArgs e)
		{
			ChgchkNumberOfIdlers();
			this.CalcServiceFactor();
		}
		/// <summary>
		/// The reverse of setNumberOfIdlersItems: the typed count decides the checkbox, 0 unticks
		/// and any other value ticks. Each Checked change raises chkNumberOfIdlers_CheckedChanged,
		/// which may then rewrite the text of unticked rows to "0".
		/// </summary>
		private void ChgchkNumberOfIdlers()
		{
			int i;

			CheckBox chkbox;
			TextBox txtbox;
			for (i = 0; i <= chkNumberOfIdlers.Count - 1; i++) {
				txtbox = (TextBox)(txtNumberOfIdlers["txtNumberOfIdlers" + (i + 1)]);
				chkbox = (CheckBox)(chkNumberOfIdlers["chkNumberOfIdlers" + (i + 1)]);
				try {
					int idlernum;
					idlernum = Utils.ToInt(txtbox.Text);
					if (idlernum == 0)
						chkbox.Checked = false;
					else
						chkbox.Checked = true;
				} catch (Exception) {
					chkbox.Checked = false;
					txtbox.Text = "0";
					break;
				}
			}
		}
		/// <summary>
		/// Ticks every use-environment checkbox; each change raises optSpeedRatioChanged and so a
		/// recompute.
		/// </summary>
		private void ChgchkUseEnv()
		{
			int i;
			CheckBox chkbox;
			for (i = 0; i <= chkUseEnv.Count - 1; i++) {
				chkbox = (CheckBox)(chkUseEnv["chkUseEnv" + (i + 1)]);
				chkbox.Checked = true;
			}
		}
		/// <summary>
		/// Rebuilds the working ServiceFactor from the controls and computes its total. Each group
		/// stores the 1-based index of the first checked control, or 0 if none is checked. The
		/// environments become a list of checked indices, and each idler row becomes an (Idx, Num)
		/// pair. The total is computed only when application, driving unit and running time are all
		/// picked.
		/// </summary>
		private void CalcServiceFactor()
		{
			// Handlers can fire before Load has filled the collections; without this guard the
			// lookups below would fail.
			if (tmpControl == null)
				return;
			this.ServiceFactor.Application = 0;
			CheckBox chkbox;
			RadioButton radbtn;
			TextBox txtbox;
			int i;

			// Example: with optApplication3 checked, Application becomes 3. If none is checked it
			// stays at the 0 set above.
			for (i = 1; i <= optApplication.Count; i++) {
				radbtn = (RadioButton)(optApplication["optApplication" + i]);
				if (radbtn.Checked == true) {
					this.ServiceFactor.Application = i;
					break;
				}
			}

			this.ServiceFactor.DrivingUnit = 0;
			for (i = 1; i <= optDrivingUnit.Count; i++) {
				radbtn = (RadioButton)(optDrivingUnit["optDrivingUnit" + i]);
				if (radbtn.Checked == true) {
					this.ServiceFactor.DrivingUnit = i;
					break;
				}
			}

			this.ServiceFactor.RunningTime = 0;
			for (i = 1; i <= optRunningTime.Count; i++) {
				radbtn = (RadioButton)(optRunningTime["optRunningTime" + i]);
				if (radbtn.Checked == true) {
					this.ServiceFactor.RunningTime = i;
					break;
				}
			}
			//実行環境の複数化への対応　20130726
			this.ServiceFactor.UseEnvironments.Clear();
			// The list is cleared first and rebuilt, so an unticked box drops out, for example
			// ticking 2 and 5 gives [2, 5].
			for (i = 1; i <= chkUseEnv.Count; i++) {
				chkbox = (CheckBox)(chkUseEnv["chkUseEnv" + i]);
				if (chkbox.Checked == true) {
					this.ServiceFactor.UseEnvironments.Add(i);
				}
			}

			// One instance is reused for all four rows; each pass overwrites Idx and Num before it
			// is handed to SetNumberOfIdlers.
			NumberOfIdlers idler = default(NumberOfIdlers);
			for (i = 0; i <= chkNumberOfIdlers.Count - 1; i++) {
				txtbox = (TextBox)(txtNumberOfIdlers["txtNumberOfIdlers" + (i + 1)]);
				// Idx is the 1-based row number that matches the control suffix.
				idler.Idx = i + 1;

				// Non-empty text becomes an integer when Check.IsNum accepts it and 0 otherwise;
				// empty text gives 0. Example: "007" becomes 7.
				if (Strings.Len(txtbox.Text) > 0) {
					if (Check.IsNum(txtbox.Text, 0)) {
						idler.Num = Conversions.ToInteger(txtbox.Text);
					} else {
						idler.Num = 0;
					}
					txtbox.Text = idler.Num.ToString("#0");
				} else {
					idler.Num = 0;
				}

				// The text box is rewritten with the parsed count, so "007" reads "7" and
				// unparsable or empty text reads "0".
				txtbox.Text = idler.Num.ToString();
				this.ServiceFactor.SetNumberOfIdlers(idler);
			}

			// If any of the three single-choice groups has no pick, the total is 0 and the method
			// returns before updating lblServiceFactor, so the label keeps its previous text.
			if (this.ServiceFactor.Application == 0 | this.ServiceFactor.DrivingUnit == 0 | this.ServiceFactor.RunningTime == 0) {
				this.ServiceFactor.TotalSF = 0;
				SF = this.ServiceFactor.TotalSF;
				return;
			}

			// The factor itself comes from Main.RibFact.GetSF, which receives the whole working
			// object, including environments and idler counts.
			this.ServiceFactor.TotalSF = Main.RibFact.GetSF(this.ServiceFactor);
			SF = this.ServiceFactor.TotalSF;
			lblServiceFactor.Text = this.ServiceFactor.TotalSF.ToString("##0.0");
		}

		/// <summary>
		/// The four selection handlers only recompute; CalcServiceFactor reads every group, so it
		/// does not matter which control fired.
		/// </summary>
		private void optApplicationChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			CalcServiceFactor();
		}
		private void optDrivingUnitChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			CalcServiceFactor();
		}
		private void optRunningTimeChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			CalcServiceFactor();
		}
		private void optSpeedRatioChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			CalcServiceFactor();
		}

		/// <summary>
		/// Closes without applying. bkFlg is true, so FormClosing restores the object that was
		/// current at open, undoing any Clear.
		/// </summary>
		private void btnReturn_Click(System.Object sender, System.EventArgs e)
		{
			bkFlg = true;
			this.Close();
			this.Dispose();
		}

		/// <summary>
		/// Clear replaces the global object with a new default at once and redraws the controls
		/// from it. The replacement is undone on Return or any other close unless Set is pressed.
		/// </summary>
		private void btnClear_Click(System.Object sender, System.EventArgs e)
		{
			Main.ServiceFactor = null;
			Main.ServiceFactor = new RIB_Belt.ServiceFactor();
			frmServiceFactor_init();
		}

		/// <summary>
		/// Applies the dialog. It recomputes first so the published object matches the controls,
		/// then makes the working object the global one and stores its total in Main.Input.SF.
		/// </summary>
		private void btnSet_Click(System.Object sender, System.EventArgs e)
		{
			CalcServiceFactor();
			Main.ServiceFactor = this.ServiceFactor;
			// Updating the backup too means FormClosing would put back the new object even if the
			// flag were still set.
			ServiceFactorbk = Main.ServiceFactor;
			Main.Input.SF = SF;
			// Cleared just before Close, so FormClosing keeps the new values and does not restore
			// the backup.
			bkFlg = false;
			this.Close();
			this.Dispose();
		}

		/// <summary>
		/// Runs each time the form is shown. It arms the restore-on-close behaviour, so closing
		/// with the title bar or Esc acts like Return.
		/// </summary>
		private void Form_show(System.Object sender, System.EventArgs e)
		{
			btnReturn.Focus();

			bkFlg = true;
		}

		/// <summary>
		/// Every close passes through here. Unless Set cleared bkFlg, Main.ServiceFactor goes back
		/// to the reference saved in Load.
		/// </summary>
		private void frmServiceFactor_FormClosing(System.Object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if (bkFlg == true) {
				Main.ServiceFactor = ServiceFactorbk;
			}
		}

		//リターンキーを押されたら、テキストボックスの文字列を選択状態にする処理
		//（Maskedテキストボックスに対しては、SelectAll、SelectionWithStartが使用できないため。）
		public void Select_All(System.Object sender, System.Windows.Forms.KeyEventArgs e)
		{
			// Only the Return key is handled; every other key passes through untouched.
			if (e.KeyCode != System.Windows.Forms.Keys.Return)
				return;

			// Selecting the text is delegated to Main's Select_All on a new Main instance, passing
			// the text box that raised the event.
			Main Main_1 = new Main();
			Main_1.Select_All(RuntimeHelpers.GetObjectValue(sender), e);
		}

		/// <summary>
		/// Wraps non-empty text in parentheses for the machine labels, for example "abc" gives
		/// "(abc)". Null or empty input gives an empty string, so no empty "()" appears.
		/// </summary>
		public string AddParentheses(string str)
		{
			// Both tests run because | does not short-circuit, which is harmless here since
			// comparing null to "" is allowed.
			if (str == null | str == "") {
				return "";
			} else {
				return "(" + str + ")";
			}
		}
	}
}
