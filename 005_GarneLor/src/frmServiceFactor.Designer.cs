using System;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
using System.Drawing;
namespace GarneLor
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class frmServiceFactor : System.Windows.Forms.Form
	{
		//Form overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try {
				if (disposing && components != null) {
					components.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmServiceFactor));
			this.Label1 = new System.Windows.Forms.Label();
			this.grpDrivingUnit = new System.Windows.Forms.GroupBox();
			this.optDrivingUnit2 = new System.Windows.Forms.RadioButton();
			this.optDrivingUnit1 = new System.Windows.Forms.RadioButton();
			this.grpRunningTime = new System.Windows.Forms.GroupBox();
			this.optRunningTime3 = new System.Windows.Forms.RadioButton();
			this.optRunningTime2 = new System.Windows.Forms.RadioButton();
			this.optRunningTime1 = new System.Windows.Forms.RadioButton();
			this.grpSpeedRatio = new System.Windows.Forms.GroupBox();
			this.optSpeedRatio5 = new System.Windows.Forms.RadioButton();
			this.optSpeedRatio4 = new System.Windows.Forms.RadioButton();
			this.optSpeedRatio3 = new System.Windows.Forms.RadioButton();
			this.optSpeedRatio2 = new System.Windows.Forms.RadioButton();
			this.optSpeedRatio1 = new System.Windows.Forms.RadioButton();
			this.lblServiceFactorName = new System.Windows.Forms.Label();
			this.lblServiceFactor = new System.Windows.Forms.Label();
			this.btnReturn = new System.Windows.Forms.Button();
			this.btnClear = new System.Windows.Forms.Button();
			this.btnSet = new System.Windows.Forms.Button();
			this.grpNumberOfIdlers = new System.Windows.Forms.GroupBox();
			this.chkNumberOfIdlers4 = new System.Windows.Forms.CheckBox();
			this.chkNumberOfIdlers3 = new System.Windows.Forms.CheckBox();
			this.chkNumberOfIdlers2 = new System.Windows.Forms.CheckBox();
			this.chkNumberOfIdlers1 = new System.Windows.Forms.CheckBox();
			this.txtNumberOfIdlers3 = new System.Windows.Forms.TextBox();
			this.txtNumberOfIdlers1 = new System.Windows.Forms.TextBox();
			this.txtNumberOfIdlers2 = new System.Windows.Forms.TextBox();
			this.txtNumberOfIdlers4 = new System.Windows.Forms.TextBox();
			this.grpApplication = new System.Windows.Forms.GroupBox();
			this.pnlApplication = new System.Windows.Forms.Panel();
			this.Label11 = new System.Windows.Forms.Label();
			this.Label10 = new System.Windows.Forms.Label();
			this.Label9 = new System.Windows.Forms.Label();
			this.Label8 = new System.Windows.Forms.Label();
			this.Label7 = new System.Windows.Forms.Label();
			this.Label6 = new System.Windows.Forms.Label();
			this.Label99 = new System.Windows.Forms.Label();
			this.Label4 = new System.Windows.Forms.Label();
			this.lblUseMachine12 = new System.Windows.Forms.Label();
			this.lblUseMachine11 = new System.Windows.Forms.Label();
			this.lblUseMachine10 = new System.Windows.Forms.Label();
			this.lblUseMachine9 = new System.Windows.Forms.Label();
			this.lblUseMachine8 = new System.Windows.Forms.Label();
			this.lblUseMachine7 = new System.Windows.Forms.Label();
			this.lblUseMachine6 = new System.Windows.Forms.Label();
			this.lblUseMachine5 = new System.Windows.Forms.Label();
			this.lblUseMachine4 = new System.Windows.Forms.Label();
			this.lblUseMachine2 = new System.Windows.Forms.Label();
			this.lblUseMachine1 = new System.Windows.Forms.Label();
			this.lblUseMachine3 = new System.Windows.Forms.Label();
			this.optApplication34 = new System.Windows.Forms.RadioButton();
			this.optApplication33 = new System.Windows.Forms.RadioButton();
			this.optApplication32 = new System.Windows.Forms.RadioButton();
			this.optApplication31 = new System.Windows.Forms.RadioButton();
			this.optApplication30 = new System.Windows.Forms.RadioButton();
			this.optApplication29 = new System.Windows.Forms.RadioButton();
			this.optApplication28 = new System.Windows.Forms.RadioButton();
			this.optApplication27 = new System.Windows.Forms.RadioButton();
			this.optApplication26 = new System.Windows.Forms.RadioButton();
			this.optApplication25 = new System.Windows.Forms.RadioButton();
			this.optApplication24 = new System.Windows.Forms.RadioButton();
			this.optApplication23 = new System.Windows.Forms.RadioButton();
			this.optApplication22 = new System.Windows.Forms.RadioButton();
			this.optApplication21 = new System.Windows.Forms.RadioButton();
			this.optApplication20 = new System.Windows.Forms.RadioButton();
			this.optApplication19 = new System.Windows.Forms.RadioButton();
			this.optApplication18 = new System.Windows.Forms.RadioButton();
			this.optApplication17 = new System.Windows.Forms.RadioButton();
			this.optApplication16 = new System.Windows.Forms.RadioButton();
			this.optApplication15 = new System.Windows.Forms.RadioButton();
			this.optApplication14 = new System.Windows.Forms.RadioButton();
			this.optApplication13 = new System.Windows.Forms.RadioButton();
			this.optApplication12 = new System.Windows.Forms.RadioButton();
			this.optApplication11 = new System.Windows.Forms.RadioButton();
			this.optApplication10 = new System.Windows.Forms.RadioButton();
			this.optApplication9 = new System.Windows.Forms.RadioButton();
			this.optApplication8 = new System.Windows.Forms.RadioButton();
			this.optApplication7 = new System.Windows.Forms.RadioButton();
			this.optApplication6 = new System.Windows.Forms.RadioButton();
			this.optApplication5 = new System.Windows.Forms.RadioButton();
			this.optApplication4 = new System.Windows.Forms.RadioButton();
			this.optApplication3 = new System.Windows.Forms.RadioButton();
			this.optApplication2 = new System.Windows.Forms.RadioButton();
			this.optApplication1 = new System.Windows.Forms.RadioButton();
			this.grpDrivingUnit.SuspendLayout();
			this.grpRunningTime.SuspendLayout();
			this.grpSpeedRatio.SuspendLayout();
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
			//grpSpeedRatio
			//
			resources.ApplyResources(this.grpSpeedRatio, "grpSpeedRatio");
			this.grpSpeedRatio.Controls.Add(this.optSpeedRatio5);
			this.grpSpeedRatio.Controls.Add(this.optSpeedRatio4);
			this.grpSpeedRatio.Controls.Add(this.optSpeedRatio3);
			this.grpSpeedRatio.Controls.Add(this.optSpeedRatio2);
			this.grpSpeedRatio.Controls.Add(this.optSpeedRatio1);
			this.grpSpeedRatio.Name = "grpSpeedRatio";
			this.grpSpeedRatio.TabStop = false;
			//
			//optSpeedRatio5
			//
			resources.ApplyResources(this.optSpeedRatio5, "optSpeedRatio5");
			this.optSpeedRatio5.Name = "optSpeedRatio5";
			this.optSpeedRatio5.UseVisualStyleBackColor = true;
			//
			//optSpeedRatio4
			//
			resources.ApplyResources(this.optSpeedRatio4, "optSpeedRatio4");
			this.optSpeedRatio4.Name = "optSpeedRatio4";
			this.optSpeedRatio4.UseVisualStyleBackColor = true;
			//
			//optSpeedRatio3
			//
			resources.ApplyResources(this.optSpeedRatio3, "optSpeedRatio3");
			this.optSpeedRatio3.Name = "optSpeedRatio3";
			this.optSpeedRatio3.UseVisualStyleBackColor = true;
			//
			//optSpeedRatio2
			//
			resources.ApplyResources(this.optSpeedRatio2, "optSpeedRatio2");
			this.optSpeedRatio2.Name = "optSpeedRatio2";
			this.optSpeedRatio2.UseVisualStyleBackColor = true;
			//
			//optSpeedRatio1
			//
			resources.ApplyResources(this.optSpeedRatio1, "optSpeedRatio1");
			this.optSpeedRatio1.Name = "optSpeedRatio1";
			this.optSpeedRatio1.UseVisualStyleBackColor = true;
			//
			//lblServiceFactorName
			//
			resources.ApplyResources(this.lblServiceFactorName, "lblServiceFactorName");
			this.lblServiceFactorName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.lblServiceFactorName.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.lblServiceFactorName.Name = "lblServiceFactorName";
			//
			//lblServiceFactor
			//
			resources.ApplyResources(this.lblServiceFactor, "lblServiceFactor");
			this.lblServiceFactor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.lblServiceFactor.Cursor = System.Windows.Forms.Cursors.IBeam;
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
			this.pnlApplication.Controls.Add(this.Label11);
			this.pnlApplication.Controls.Add(this.Label10);
			this.pnlApplication.Controls.Add(this.Label9);
			this.pnlApplication.Controls.Add(this.Label8);
			this.pnlApplication.Controls.Add(this.Label7);
			this.pnlApplication.Controls.Add(this.Label6);
			this.pnlApplication.Controls.Add(this.Label99);
			this.pnlApplication.Controls.Add(this.Label4);
			this.pnlApplication.Controls.Add(this.lblUseMachine12);
			this.pnlApplication.Controls.Add(this.lblUseMachine11);
			this.pnlApplication.Controls.Add(this.lblUseMachine10);
			this.pnlApplication.Controls.Add(this.lblUseMachine9);
			this.pnlApplication.Controls.Add(this.lblUseMachine8);
			this.pnlApplication.Controls.Add(this.lblUseMachine7);
			this.pnlApplication.Controls.Add(this.lblUseMachine6);
			this.pnlApplication.Controls.Add(this.lblUseMachine5);
			this.pnlApplication.Controls.Add(this.lblUseMachine4);
			this.pnlApplication.Controls.Add(this.lblUseMachine2);
			this.pnlApplication.Controls.Add(this.lblUseMachine1);
			this.pnlApplication.Controls.Add(this.lblUseMachine3);
			this.pnlApplication.Controls.Add(this.optApplication34);
			this.pnlApplication.Controls.Add(this.optApplication33);
			this.pnlApplication.Controls.Add(this.optApplication32);
			this.pnlApplication.Controls.Add(this.optApplication31);
			this.pnlApplication.Controls.Add(this.optApplication30);
			this.pnlApplication.Controls.Add(this.optApplication29);
			this.pnlApplication.Controls.Add(this.optApplication28);
			this.pnlApplication.Controls.Add(this.optApplication27);
			this.pnlApplication.Controls.Add(this.optApplication26);
			this.pnlApplication.Controls.Add(this.optApplication25);
			this.pnlApplication.Controls.Add(this.optApplication24);
			this.pnlApplication.Controls.Add(this.optApplication23);
			this.pnlApplication.Controls.Add(this.optApplication22);
			this.pnlApplication.Controls.Add(this.optApplication21);
			this.pnlApplication.Controls.Add(this.optApplication20);
			this.pnlApplication.Controls.Add(this.optApplication19);
			this.pnlApplication.Controls.Add(this.optApplication18);
			this.pnlApplication.Controls.Add(this.optApplication17);
			this.pnlApplication.Controls.Add(this.optApplication16);
			this.pnlApplication.Controls.Add(this.optApplication15);
			this.pnlApplication.Controls.Add(this.optApplication14);
			this.pnlApplication.Controls.Add(this.optApplication13);
			this.pnlApplication.Controls.Add(this.optApplication12);
			this.pnlApplication.Controls.Add(this.optApplication11);
			this.pnlApplication.Controls.Add(this.optApplication10);
			this.pnlApplication.Controls.Add(this.optApplication9);
			this.pnlApplication.Controls.Add(this.optApplication8);
			this.pnlApplication.Controls.Add(this.optApplication7);
			this.pnlApplication.Controls.Add(this.optApplication6);
			this.pnlApplication.Controls.Add(this.optApplication5);
			this.pnlApplication.Controls.Add(this.optApplication4);
			this.pnlApplication.Controls.Add(this.optApplication3);
			this.pnlApplication.Controls.Add(this.optApplication2);
			this.pnlApplication.Controls.Add(this.optApplication1);
			this.pnlApplication.Name = "pnlApplication";
			//
			//Label11
			//
			resources.ApplyResources(this.Label11, "Label11");
			this.Label11.BackColor = System.Drawing.SystemColors.Control;
			this.Label11.Name = "Label11";
			//
			//Label10
			//
			resources.ApplyResources(this.Label10, "Label10");
			this.Label10.BackColor = System.Drawing.SystemColors.Control;
			this.Label10.Name = "Label10";
			//
			//Label9
			//
			resources.ApplyResources(this.Label9, "Label9");
			this.Label9.BackColor = System.Drawing.SystemColors.Control;
			this.Label9.Name = "Label9";
			//
			//Label8
			//
			resources.ApplyResources(this.Label8, "Label8");
			this.Label8.BackColor = System.Drawing.SystemColors.Control;
			this.Label8.Name = "Label8";
			//
			//Label7
			//
			resources.ApplyResources(this.Label7, "Label7");
			this.Label7.BackColor = System.Drawing.SystemColors.Control;
			this.Label7.Name = "Label7";
			//
			//Label6
			//
			resources.ApplyResources(this.Label6, "Label6");
			this.Label6.BackColor = System.Drawing.SystemColors.Control;
			this.Label6.Name = "Label6";
			//
			//Label99
			//
			resources.ApplyResources(this.Label99, "Label99");
			this.Label99.BackColor = System.Drawing.SystemColors.Control;
			this.Label99.Name = "Label99";
			//
			//Label4
			//
			resources.ApplyResources(this.Label4, "Label4");
			this.Label4.BackColor = System.Drawing.SystemColors.Control;
			this.Label4.Name = "Label4";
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
			//lblUseMachine3
			//
			resources.ApplyResources(this.lblUseMachine3, "lblUseMachine3");
			this.lblUseMachine3.BackColor = System.Drawing.SystemColors.Control;
			this.lblUseMachine3.Name = "lblUseMachine3";
			//
			//optApplication34
			//
			resources.ApplyResources(this.optApplication34, "optApplication34");
			this.optApplication34.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication34.Name = "optApplication34";
			this.optApplication34.UseVisualStyleBackColor = false;
			//
			//optApplication33
			//
			resources.ApplyResources(this.optApplication33, "optApplication33");
			this.optApplication33.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication33.Name = "optApplication33";
			this.optApplication33.UseVisualStyleBackColor = false;
			//
			//optApplication32
			//
			resources.ApplyResources(this.optApplication32, "optApplication32");
			this.optApplication32.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication32.Name = "optApplication32";
			this.optApplication32.UseVisualStyleBackColor = false;
			//
			//optApplication31
			//
			resources.ApplyResources(this.optApplication31, "optApplication31");
			this.optApplication31.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication31.Name = "optApplication31";
			this.optApplication31.UseVisualStyleBackColor = false;
			//
			//optApplication30
			//
			resources.ApplyResources(this.optApplication30, "optApplication30");
			this.optApplication30.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication30.Name = "optApplication30";
			this.optApplication30.UseVisualStyleBackColor = false;
			//
			//optApplication29
			//
			resources.ApplyResources(this.optApplication29, "optApplication29");
			this.optApplication29.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication29.Name = "optApplication29";
			this.optApplication29.UseVisualStyleBackColor = false;
			//
			//optApplication28
			//
			resources.ApplyResources(this.optApplication28, "optApplication28");
			this.optApplication28.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication28.Name = "optApplication28";
			this.optApplication28.UseVisualStyleBackColor = false;
			//
			//optApplication27
			//
			resources.ApplyResources(this.optApplication27, "optApplication27");
			this.optApplication27.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication27.Name = "optApplication27";
			this.optApplication27.UseVisualStyleBackColor = false;
			//
			//optApplication26
			//
			resources.ApplyResources(this.optApplication26, "optApplication26");
			this.optApplication26.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication26.Name = "optApplication26";
			this.optApplication26.UseVisualStyleBackColor = false;
			//
			//optApplication25
			//
			resources.ApplyResources(this.optApplication25, "optApplication25");
			this.optApplication25.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication25.Name = "optApplication25";
			this.optApplication25.UseVisualStyleBackColor = false;
			//
			//optApplication24
			//
			resources.ApplyResources(this.optApplication24, "optApplication24");
			this.optApplication24.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication24.Name = "optApplication24";
			this.optApplication24.UseVisualStyleBackColor = false;
			//
			//optApplication23
			//
			resources.ApplyResources(this.optApplication23, "optApplication23");
			this.optApplication23.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication23.Name = "optApplication23";
			this.optApplication23.UseVisualStyleBackColor = false;
			//
			//optApplication22
			//
			resources.ApplyResources(this.optApplication22, "optApplication22");
			this.optApplication22.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication22.Name = "optApplication22";
			this.optApplication22.UseVisualStyleBackColor = false;
			//
			//optApplication21
			//
			resources.ApplyResources(this.optApplication21, "optApplication21");
			this.optApplication21.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication21.Name = "optApplication21";
			this.optApplication21.UseVisualStyleBackColor = false;
			//
			//optApplication20
			//
			resources.ApplyResources(this.optApplication20, "optApplication20");
			this.optApplication20.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication20.Name = "optApplication20";
			this.optApplication20.UseVisualStyleBackColor = false;
			//
			//optApplication19
			//
			resources.ApplyResources(this.optApplication19, "optApplication19");
			this.optApplication19.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication19.Name = "optApplication19";
			this.optApplication19.UseVisualStyleBackColor = false;
			//
			//optApplication18
			//
			resources.ApplyResources(this.optApplication18, "optApplication18");
			this.optApplication18.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication18.Name = "optApplication18";
			this.optApplication18.UseVisualStyleBackColor = false;
			//
			//optApplication17
			//
			resources.ApplyResources(this.optApplication17, "optApplication17");
			this.optApplication17.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication17.Name = "optApplication17";
			this.optApplication17.UseVisualStyleBackColor = false;
			//
			//optApplication16
			//
			resources.ApplyResources(this.optApplication16, "optApplication16");
			this.optApplication16.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication16.Name = "optApplication16";
			this.optApplication16.UseVisualStyleBackColor = false;
			//
			//optApplication15
			//
			resources.ApplyResources(this.optApplication15, "optApplication15");
			this.optApplication15.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication15.Name = "optApplication15";
			this.optApplication15.UseVisualStyleBackColor = false;
			//
			//optApplication14
			//
			resources.ApplyResources(this.optApplication14, "optApplication14");
			this.optApplication14.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication14.Name = "optApplication14";
			this.optApplication14.UseVisualStyleBackColor = false;
			//
			//optApplication13
			//
			resources.ApplyResources(this.optApplication13, "optApplication13");
			this.optApplication13.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication13.Name = "optApplication13";
			this.optApplication13.UseVisualStyleBackColor = false;
			//
			//optApplication12
			//
			resources.ApplyResources(this.optApplication12, "optApplication12");
			this.optApplication12.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication12.Name = "optApplication12";
			this.optApplication12.UseVisualStyleBackColor = false;
			//
			//optApplication11
			//
			resources.ApplyResources(this.optApplication11, "optApplication11");
			this.optApplication11.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication11.Name = "optApplication11";
			this.optApplication11.UseVisualStyleBackColor = false;
			//
			//optApplication10
			//
			resources.ApplyResources(this.optApplication10, "optApplication10");
			this.optApplication10.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication10.Name = "optApplication10";
			this.optApplication10.UseVisualStyleBackColor = false;
			//
			//optApplication9
			//
			resources.ApplyResources(this.optApplication9, "optApplication9");
			this.optApplication9.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication9.Name = "optApplication9";
			this.optApplication9.UseVisualStyleBackColor = false;
			//
			//optApplication8
			//
			resources.ApplyResources(this.optApplication8, "optApplication8");
			this.optApplication8.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication8.Name = "optApplication8";
			this.optApplication8.UseVisualStyleBackColor = false;
			//
			//optApplication7
			//
			resources.ApplyResources(this.optApplication7, "optApplication7");
			this.optApplication7.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication7.Name = "optApplication7";
			this.optApplication7.UseVisualStyleBackColor = false;
			//
			//optApplication6
			//
			resources.ApplyResources(this.optApplication6, "optApplication6");
			this.optApplication6.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication6.Name = "optApplication6";
			this.optApplication6.UseVisualStyleBackColor = false;
			//
			//optApplication5
			//
			resources.ApplyResources(this.optApplication5, "optApplication5");
			this.optApplication5.BackColor = System.Drawing.SystemColors.Control;
			this.optApplication5.Name = "optApplication5";
			this.optApplication5.UseVisualStyleBackColor = false;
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
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.Controls.Add(this.grpApplication);
			this.Controls.Add(this.grpNumberOfIdlers);
			this.Controls.Add(this.btnSet);
			this.Controls.Add(this.btnClear);
			this.Controls.Add(this.btnReturn);
			this.Controls.Add(this.lblServiceFactor);
			this.Controls.Add(this.lblServiceFactorName);
			this.Controls.Add(this.grpSpeedRatio);
			this.Controls.Add(this.grpRunningTime);
			this.Controls.Add(this.grpDrivingUnit);
			this.Controls.Add(this.Label1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmServiceFactor";
			this.grpDrivingUnit.ResumeLayout(false);
			this.grpRunningTime.ResumeLayout(false);
			this.grpSpeedRatio.ResumeLayout(false);
			this.grpNumberOfIdlers.ResumeLayout(false);
			this.grpNumberOfIdlers.PerformLayout();
			this.grpApplication.ResumeLayout(false);
			this.pnlApplication.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		internal virtual System.Windows.Forms.Label Label1 {
			get { return _Label1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label1 = value; }
		}
		private System.Windows.Forms.Label _Label1;
		internal virtual GroupBox grpDrivingUnit {
			get { return _grpDrivingUnit; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpDrivingUnit = value; }
		}
		private GroupBox _grpDrivingUnit;
		internal virtual RadioButton optDrivingUnit1 {
			get { return _optDrivingUnit1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optDrivingUnitChanged;
				if (_optDrivingUnit1 != null) {
					_optDrivingUnit1.CheckedChanged -= handler;
				}
				_optDrivingUnit1 = value;
				if (_optDrivingUnit1 != null) {
					_optDrivingUnit1.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optDrivingUnit1;
		internal virtual RadioButton optDrivingUnit2 {
			get { return _optDrivingUnit2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optDrivingUnitChanged;
				if (_optDrivingUnit2 != null) {
					_optDrivingUnit2.CheckedChanged -= handler;
				}
				_optDrivingUnit2 = value;
				if (_optDrivingUnit2 != null) {
					_optDrivingUnit2.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optDrivingUnit2;
		internal virtual GroupBox grpRunningTime {
			get { return _grpRunningTime; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpRunningTime = value; }
		}
		private GroupBox _grpRunningTime;
		internal virtual RadioButton optRunningTime3 {
			get { return _optRunningTime3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optRunningTimeChanged;
				if (_optRunningTime3 != null) {
					_optRunningTime3.CheckedChanged -= handler;
				}
				_optRunningTime3 = value;
				if (_optRunningTime3 != null) {
					_optRunningTime3.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optRunningTime3;
		internal virtual RadioButton optRunningTime2 {
			get { return _optRunningTime2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optRunningTimeChanged;
				if (_optRunningTime2 != null) {
					_optRunningTime2.CheckedChanged -= handler;
				}
				_optRunningTime2 = value;
				if (_optRunningTime2 != null) {
					_optRunningTime2.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optRunningTime2;
		internal virtual RadioButton optRunningTime1 {
			get { return _optRunningTime1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optRunningTimeChanged;
				if (_optRunningTime1 != null) {
					_optRunningTime1.CheckedChanged -= handler;
				}
				_optRunningTime1 = value;
				if (_optRunningTime1 != null) {
					_optRunningTime1.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optRunningTime1;
		internal virtual GroupBox grpSpeedRatio {
			get { return _grpSpeedRatio; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpSpeedRatio = value; }
		}
		private GroupBox _grpSpeedRatio;
		internal virtual RadioButton optSpeedRatio5 {
			get { return _optSpeedRatio5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optSpeedRatioChanged;
				if (_optSpeedRatio5 != null) {
					_optSpeedRatio5.CheckedChanged -= handler;
				}
				_optSpeedRatio5 = value;
				if (_optSpeedRatio5 != null) {
					_optSpeedRatio5.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optSpeedRatio5;
		internal virtual RadioButton optSpeedRatio4 {
			get { return _optSpeedRatio4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optSpeedRatioChanged;
				if (_optSpeedRatio4 != null) {
					_optSpeedRatio4.CheckedChanged -= handler;
				}
				_optSpeedRatio4 = value;
				if (_optSpeedRatio4 != null) {
					_optSpeedRatio4.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optSpeedRatio4;
		internal virtual RadioButton optSpeedRatio3 {
			get { return _optSpeedRatio3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optSpeedRatioChanged;
				if (_optSpeedRatio3 != null) {
					_optSpeedRatio3.CheckedChanged -= handler;
				}
				_optSpeedRatio3 = value;
				if (_optSpeedRatio3 != null) {
					_optSpeedRatio3.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optSpeedRatio3;
		internal virtual RadioButton optSpeedRatio2 {
			get { return _optSpeedRatio2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optSpeedRatioChanged;
				if (_optSpeedRatio2 != null) {
					_optSpeedRatio2.CheckedChanged -= handler;
				}
				_optSpeedRatio2 = value;
				if (_optSpeedRatio2 != null) {
					_optSpeedRatio2.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optSpeedRatio2;
		internal virtual RadioButton optSpeedRatio1 {
			get { return _optSpeedRatio1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optSpeedRatioChanged;
				if (_optSpeedRatio1 != null) {
					_optSpeedRatio1.CheckedChanged -= handler;
				}
				_optSpeedRatio1 = value;
				if (_optSpeedRatio1 != null) {
					_optSpeedRatio1.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optSpeedRatio1;
		internal virtual Label lblServiceFactorName {
			get { return _lblServiceFactorName; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblServiceFactorName = value; }
		}
		private Label _lblServiceFactorName;
		internal virtual Label lblServiceFactor {
			get { return _lblServiceFactor; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblServiceFactor = value; }
		}
		private Label _lblServiceFactor;
		internal virtual Button btnReturn {
			get { return _btnReturn; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = btnReturn_Click;
				if (_btnReturn != null) {
					_btnReturn.Click -= handler;
				}
				_btnReturn = value;
				if (_btnReturn != null) {
					_btnReturn.Click += handler;
				}
			}
		}
		private Button _btnReturn;
		internal virtual Button btnClear {
			get { return _btnClear; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = btnClear_Click;
				if (_btnClear != null) {
					_btnClear.Click -= handler;
				}
				_btnClear = value;
				if (_btnClear != null) {
					_btnClear.Click += handler;
				}
			}
		}
		private Button _btnClear;
		internal virtual Button btnSet {
			get { return _btnSet; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = btnSet_Click;
				if (_btnSet != null) {
					_btnSet.Click -= handler;
				}
				_btnSet = value;
				if (_btnSet != null) {
					_btnSet.Click += handler;
				}
			}
		}
		private Button _btnSet;
		internal virtual GroupBox grpNumberOfIdlers {
			get { return _grpNumberOfIdlers; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpNumberOfIdlers = value; }
		}
		private GroupBox _grpNumberOfIdlers;
		internal virtual CheckBox chkNumberOfIdlers4 {
			get { return _chkNumberOfIdlers4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = chkNumberOfIdlers_CheckedChanged;
				if (_chkNumberOfIdlers4 != null) {
					_chkNumberOfIdlers4.CheckedChanged -= handler;
				}
				_chkNumberOfIdlers4 = value;
				if (_chkNumberOfIdlers4 != null) {
					_chkNumberOfIdlers4.CheckedChanged += handler;
				}
			}
		}
		private CheckBox _chkNumberOfIdlers4;
		internal virtual CheckBox chkNumberOfIdlers3 {
			get { return _chkNumberOfIdlers3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = chkNumberOfIdlers_CheckedChanged;
				if (_chkNumberOfIdlers3 != null) {
					_chkNumberOfIdlers3.CheckedChanged -= handler;
				}
				_chkNumberOfIdlers3 = value;
				if (_chkNumberOfIdlers3 != null) {
					_chkNumberOfIdlers3.CheckedChanged += handler;
				}
			}
		}
		private CheckBox _chkNumberOfIdlers3;
		internal virtual CheckBox chkNumberOfIdlers2 {
			get { return _chkNumberOfIdlers2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = chkNumberOfIdlers_CheckedChanged;
				if (_chkNumberOfIdlers2 != null) {
					_chkNumberOfIdlers2.CheckedChanged -= handler;
				}
				_chkNumberOfIdlers2 = value;
				if (_chkNumberOfIdlers2 != null) {
					_chkNumberOfIdlers2.CheckedChanged += handler;
				}
			}
		}
		private CheckBox _chkNumberOfIdlers2;
		internal virtual CheckBox chkNumberOfIdlers1 {
			get { return _chkNumberOfIdlers1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = chkNumberOfIdlers_CheckedChanged;
				if (_chkNumberOfIdlers1 != null) {
					_chkNumberOfIdlers1.CheckedChanged -= handler;
				}
				_chkNumberOfIdlers1 = value;
				if (_chkNumberOfIdlers1 != null) {
					_chkNumberOfIdlers1.CheckedChanged += handler;
				}
			}
		}
		private CheckBox _chkNumberOfIdlers1;
		internal virtual TextBox txtNumberOfIdlers3 {
			get { return _txtNumberOfIdlers3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				KeyEventHandler handler = Select_All;
				System.EventHandler handler1 = txtNumberOfIdlers_Leave;
				System.Windows.Forms.KeyPressEventHandler handler2 = txtNumberOfIdlers_KeyPress;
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
		private TextBox _txtNumberOfIdlers3;
		internal virtual TextBox txtNumberOfIdlers1 {
			get { return _txtNumberOfIdlers1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				KeyEventHandler handler = Select_All;
				System.EventHandler handler1 = txtNumberOfIdlers_Leave;
				System.Windows.Forms.KeyPressEventHandler handler2 = txtNumberOfIdlers_KeyPress;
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
		private TextBox _txtNumberOfIdlers1;
		internal virtual TextBox txtNumberOfIdlers2 {
			get { return _txtNumberOfIdlers2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				KeyEventHandler handler = Select_All;
				System.EventHandler handler1 = txtNumberOfIdlers_Leave;
				System.Windows.Forms.KeyPressEventHandler handler2 = txtNumberOfIdlers_KeyPress;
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
		private TextBox _txtNumberOfIdlers2;
		internal virtual TextBox txtNumberOfIdlers4 {
			get { return _txtNumberOfIdlers4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				KeyEventHandler handler = Select_All;
				System.EventHandler handler1 = txtNumberOfIdlers_Leave;
				System.Windows.Forms.KeyPressEventHandler handler2 = txtNumberOfIdlers_KeyPress;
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
		private TextBox _txtNumberOfIdlers4;
		internal virtual GroupBox grpApplication {
			get { return _grpApplication; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpApplication = value; }
		}
		private GroupBox _grpApplication;
		internal virtual Panel pnlApplication {
			get { return _pnlApplication; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _pnlApplication = value; }
		}
		private Panel _pnlApplication;
		internal virtual Label Label11 {
			get { return _Label11; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label11 = value; }
		}
		private Label _Label11;
		internal virtual Label Label10 {
			get { return _Label10; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label10 = value; }
		}
		private Label _Label10;
		internal virtual Label Label9 {
			get { return _Label9; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label9 = value; }
		}
		private Label _Label9;
		internal virtual Label Label8 {
			get { return _Label8; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label8 = value; }
		}
		private Label _Label8;
		internal virtual Label Label7 {
			get { return _Label7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label7 = value; }
		}
		private Label _Label7;
		internal virtual Label Label6 {
			get { return _Label6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label6 = value; }
		}
		private Label _Label6;
		internal virtual Label Label99 {
			get { return _Label99; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label99 = value; }
		}
		private Label _Label99;
		internal virtual Label Label4 {
			get { return _Label4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label4 = value; }
		}
		private Label _Label4;
		internal virtual Label lblUseMachine12 {
			get { return _lblUseMachine12; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine12 = value; }
		}
		private Label _lblUseMachine12;
		internal virtual Label lblUseMachine11 {
			get { return _lblUseMachine11; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine11 = value; }
		}
		private Label _lblUseMachine11;
		internal virtual Label lblUseMachine10 {
			get { return _lblUseMachine10; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine10 = value; }
		}
		private Label _lblUseMachine10;
		internal virtual Label lblUseMachine9 {
			get { return _lblUseMachine9; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine9 = value; }
		}
		private Label _lblUseMachine9;
		internal virtual Label lblUseMachine8 {
			get { return _lblUseMachine8; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine8 = value; }
		}
		private Label _lblUseMachine8;
		internal virtual Label lblUseMachine7 {
			get { return _lblUseMachine7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine7 = value; }
		}
		private Label _lblUseMachine7;
		internal virtual Label lblUseMachine6 {
			get { return _lblUseMachine6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine6 = value; }
		}
		private Label _lblUseMachine6;
		internal virtual Label lblUseMachine5 {
			get { return _lblUseMachine5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine5 = value; }
		}
		private Label _lblUseMachine5;
		internal virtual Label lblUseMachine4 {
			get { return _lblUseMachine4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine4 = value; }
		}
		private Label _lblUseMachine4;
		internal virtual Label lblUseMachine2 {
			get { return _lblUseMachine2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine2 = value; }
		}
		private Label _lblUseMachine2;
		internal virtual Label lblUseMachine1 {
			get { return _lblUseMachine1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine1 = value; }
		}
		private Label _lblUseMachine1;
		internal virtual Label lblUseMachine3 {
			get { return _lblUseMachine3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblUseMachine3 = value; }
		}
		private Label _lblUseMachine3;
		internal virtual RadioButton optApplication34 {
			get { return _optApplication34; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication34 != null) {
					_optApplication34.CheckedChanged -= handler;
				}
				_optApplication34 = value;
				if (_optApplication34 != null) {
					_optApplication34.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication34;
		internal virtual RadioButton optApplication33 {
			get { return _optApplication33; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication33 != null) {
					_optApplication33.CheckedChanged -= handler;
				}
				_optApplication33 = value;
				if (_optApplication33 != null) {
					_optApplication33.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication33;
		internal virtual RadioButton optApplication32 {
			get { return _optApplication32; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication32 != null) {
					_optApplication32.CheckedChanged -= handler;
				}
				_optApplication32 = value;
				if (_optApplication32 != null) {
					_optApplication32.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication32;
		internal virtual RadioButton optApplication31 {
			get { return _optApplication31; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication31 != null) {
					_optApplication31.CheckedChanged -= handler;
				}
				_optApplication31 = value;
				if (_optApplication31 != null) {
					_optApplication31.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication31;
		internal virtual RadioButton optApplication30 {
			get { return _optApplication30; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication30 != null) {
					_optApplication30.CheckedChanged -= handler;
				}
				_optApplication30 = value;
				if (_optApplication30 != null) {
					_optApplication30.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication30;
		internal virtual RadioButton optApplication29 {
			get { return _optApplication29; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication29 != null) {
					_optApplication29.CheckedChanged -= handler;
				}
				_optApplication29 = value;
				if (_optApplication29 != null) {
					_optApplication29.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication29;
		internal virtual RadioButton optApplication28 {
			get { return _optApplication28; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication28 != null) {
					_optApplication28.CheckedChanged -= handler;
				}
				_optApplication28 = value;
				if (_optApplication28 != null) {
					_optApplication28.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication28;
		internal virtual RadioButton optApplication27 {
			get { return _optApplication27; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication27 != null) {
					_optApplication27.CheckedChanged -= handler;
				}
				_optApplication27 = value;
				if (_optApplication27 != null) {
					_optApplication27.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication27;
		internal virtual RadioButton optApplication26 {
			get { return _optApplication26; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication26 != null) {
					_optApplication26.CheckedChanged -= handler;
				}
				_optApplication26 = value;
				if (_optApplication26 != null) {
					_optApplication26.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication26;
		internal virtual RadioButton optApplication25 {
			get { return _optApplication25; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication25 != null) {
					_optApplication25.CheckedChanged -= handler;
				}
				_optApplication25 = value;
				if (_optApplication25 != null) {
					_optApplication25.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication25;
		internal virtual RadioButton optApplication24 {
			get { return _optApplication24; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication24 != null) {
					_optApplication24.CheckedChanged -= handler;
				}
				_optApplication24 = value;
				if (_optApplication24 != null) {
					_optApplication24.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication24;
		internal virtual RadioButton optApplication23 {
			get { return _optApplication23; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication23 != null) {
					_optApplication23.CheckedChanged -= handler;
				}
				_optApplication23 = value;
				if (_optApplication23 != null) {
					_optApplication23.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication23;
		internal virtual RadioButton optApplication22 {
			get { return _optApplication22; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication22 != null) {
					_optApplication22.CheckedChanged -= handler;
				}
				_optApplication22 = value;
				if (_optApplication22 != null) {
					_optApplication22.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication22;
		internal virtual RadioButton optApplication21 {
			get { return _optApplication21; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication21 != null) {
					_optApplication21.CheckedChanged -= handler;
				}
				_optApplication21 = value;
				if (_optApplication21 != null) {
					_optApplication21.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication21;
		internal virtual RadioButton optApplication20 {
			get { return _optApplication20; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication20 != null) {
					_optApplication20.CheckedChanged -= handler;
				}
				_optApplication20 = value;
				if (_optApplication20 != null) {
					_optApplication20.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication20;
		internal virtual RadioButton optApplication19 {
			get { return _optApplication19; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication19 != null) {
					_optApplication19.CheckedChanged -= handler;
				}
				_optApplication19 = value;
				if (_optApplication19 != null) {
					_optApplication19.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication19;
		internal virtual RadioButton optApplication18 {
			get { return _optApplication18; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication18 != null) {
					_optApplication18.CheckedChanged -= handler;
				}
				_optApplication18 = value;
				if (_optApplication18 != null) {
					_optApplication18.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication18;
		internal virtual RadioButton optApplication17 {
			get { return _optApplication17; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication17 != null) {
					_optApplication17.CheckedChanged -= handler;
				}
				_optApplication17 = value;
				if (_optApplication17 != null) {
					_optApplication17.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication17;
		internal virtual RadioButton optApplication16 {
			get { return _optApplication16; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication16 != null) {
					_optApplication16.CheckedChanged -= handler;
				}
				_optApplication16 = value;
				if (_optApplication16 != null) {
					_optApplication16.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication16;
		internal virtual RadioButton optApplication15 {
			get { return _optApplication15; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication15 != null) {
					_optApplication15.CheckedChanged -= handler;
				}
				_optApplication15 = value;
				if (_optApplication15 != null) {
					_optApplication15.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication15;
		internal virtual RadioButton optApplication14 {
			get { return _optApplication14; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication14 != null) {
					_optApplication14.CheckedChanged -= handler;
				}
				_optApplication14 = value;
				if (_optApplication14 != null) {
					_optApplication14.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication14;
		internal virtual RadioButton optApplication13 {
			get { return _optApplication13; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication13 != null) {
					_optApplication13.CheckedChanged -= handler;
				}
				_optApplication13 = value;
				if (_optApplication13 != null) {
					_optApplication13.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication13;
		internal virtual RadioButton optApplication12 {
			get { return _optApplication12; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication12 != null) {
					_optApplication12.CheckedChanged -= handler;
				}
				_optApplication12 = value;
				if (_optApplication12 != null) {
					_optApplication12.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication12;
		internal virtual RadioButton optApplication11 {
			get { return _optApplication11; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication11 != null) {
					_optApplication11.CheckedChanged -= handler;
				}
				_optApplication11 = value;
				if (_optApplication11 != null) {
					_optApplication11.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication11;
		internal virtual RadioButton optApplication10 {
			get { return _optApplication10; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication10 != null) {
					_optApplication10.CheckedChanged -= handler;
				}
				_optApplication10 = value;
				if (_optApplication10 != null) {
					_optApplication10.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication10;
		internal virtual RadioButton optApplication9 {
			get { return _optApplication9; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication9 != null) {
					_optApplication9.CheckedChanged -= handler;
				}
				_optApplication9 = value;
				if (_optApplication9 != null) {
					_optApplication9.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication9;
		internal virtual RadioButton optApplication8 {
			get { return _optApplication8; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication8 != null) {
					_optApplication8.CheckedChanged -= handler;
				}
				_optApplication8 = value;
				if (_optApplication8 != null) {
					_optApplication8.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication8;
		internal virtual RadioButton optApplication7 {
			get { return _optApplication7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication7 != null) {
					_optApplication7.CheckedChanged -= handler;
				}
				_optApplication7 = value;
				if (_optApplication7 != null) {
					_optApplication7.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication7;
		internal virtual RadioButton optApplication6 {
			get { return _optApplication6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication6 != null) {
					_optApplication6.CheckedChanged -= handler;
				}
				_optApplication6 = value;
				if (_optApplication6 != null) {
					_optApplication6.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication6;
		internal virtual RadioButton optApplication5 {
			get { return _optApplication5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication5 != null) {
					_optApplication5.CheckedChanged -= handler;
				}
				_optApplication5 = value;
				if (_optApplication5 != null) {
					_optApplication5.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication5;
		internal virtual RadioButton optApplication4 {
			get { return _optApplication4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication4 != null) {
					_optApplication4.CheckedChanged -= handler;
				}
				_optApplication4 = value;
				if (_optApplication4 != null) {
					_optApplication4.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication4;
		internal virtual RadioButton optApplication3 {
			get { return _optApplication3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication3 != null) {
					_optApplication3.CheckedChanged -= handler;
				}
				_optApplication3 = value;
				if (_optApplication3 != null) {
					_optApplication3.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication3;
		internal virtual RadioButton optApplication2 {
			get { return _optApplication2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication2 != null) {
					_optApplication2.CheckedChanged -= handler;
				}
				_optApplication2 = value;
				if (_optApplication2 != null) {
					_optApplication2.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication2;
		internal virtual RadioButton optApplication1 {
			get { return _optApplication1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				System.EventHandler handler = optApplicationChanged;
				if (_optApplication1 != null) {
					_optApplication1.CheckedChanged -= handler;
				}
				_optApplication1 = value;
				if (_optApplication1 != null) {
					_optApplication1.CheckedChanged += handler;
				}
			}
		}
		private RadioButton _optApplication1;
	}
}
