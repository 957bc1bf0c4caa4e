/*
 * Lets the user pick one option in each of four radio groups (application, driving unit, running
 * time, speed ratio) and enter four idler counts, then recalculates a service factor after each
 * change and hands it to Main when Set is clicked. Load files the controls into Collections keyed
 * by control Name, so later code finds them by building keys such as "optApplication" + index.
 * frmServiceFactor_init copies Main.ServiceFactor into the controls, and CalcServiceFactor reads
 * the controls back into a working object. Set publishes that object and two factor values to
 * Main; closing any other way puts back the Main.ServiceFactor reference captured at load.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
namespace GarneLor
{
	public partial class frmServiceFactor
	{
		public frmServiceFactor() : base()
		{
			Shown += Form_show;
			FormClosing += frmServiceFactor_FormClosing;
			Load += frmServiceFactor_Load;
			// The collections exist before InitializeComponent runs, and any CheckedChanged raised
			// during designer setup reaches CalcServiceFactor, which returns early because
			// tmpControl is still null.
			optApplication = new Collection();
			optDrivingUnit = new Collection();
			optRunningTime = new Collection();
			optSpeedRatio = new Collection();
			txtNumberOfIdlers = new Collection();
			chkNumberOfIdlers = new Collection();

			//この呼び出しはデザイナーで必要です。
			InitializeComponent();
		}

		private Collection optApplication;
		private Collection optDrivingUnit;
		private Collection optRunningTime;
		private Collection optSpeedRatio;
		private Collection txtNumberOfIdlers;
		private Collection chkNumberOfIdlers;
		/// <summary>
		/// Besides serving as a loop variable in Load, this acts as the "collections are filled"
		/// signal: it stays null until Load's loops run, and init and CalcServiceFactor do nothing
		/// while it is null.
		/// </summary>
		private System.Windows.Forms.Control tmpControl;
		/// <summary>
		/// Working object rebuilt from the controls by CalcServiceFactor; it becomes
		/// Main.ServiceFactor only when Set is clicked.
		/// </summary>
		private ServiceFactor ServiceFactor;
		private ServiceFactor ServiceFactorbk;
		/// <summary>
		/// Both this and ExceptSF are copied to Main.Input on Set, and both are 0 whenever any
		/// radio group has no selection.
		/// </summary>
		private double GxSF = 0;
		private double ExceptSF = 0;
		/// <summary>
		/// Set to true when the form is shown and on Return, and to false only by Set; FormClosing
		/// restores the backup while it is true.
		/// </summary>
		private bool bkFlg;
		private void frmServiceFactor_Load(object sender, System.EventArgs e)
		{
			// オブジェクトの生成
			ServiceFactor = new ServiceFactor();
			ServiceFactorbk = new ServiceFactor();
			// After this line the backup holds the same reference as Main.ServiceFactor as it was
			// at load, so a later Clear, which assigns a new object to Main, can be undone on
			// close.
			ServiceFactorbk = Main.ServiceFactor;

			// 用途の表示
			optApplication1.Text = My.Resources.UseMachine.UseMachine01;
			optApplication2.Text = My.Resources.UseMachine.UseMachine02;
			optApplication3.Text = My.Resources.UseMachine.UseMachine03;
			optApplication4.Text = My.Resources.UseMachine.UseMachine04;
			optApplication5.Text = My.Resources.UseMachine.UseMachine05;
			optApplication6.Text = My.Resources.UseMachine.UseMachine06;
			optApplication7.Text = My.Resources.UseMachine.UseMachine07;
			optApplication8.Text = My.Resources.UseMachine.UseMachine08;
			optApplication9.Text = My.Resources.UseMachine.UseMachine09;
			optApplication10.Text = My.Resources.UseMachine.UseMachine10;
			optApplication11.Text = My.Resources.UseMachine.UseMachine11;
			optApplication12.Text = My.Resources.UseMachine.UseMachine12;
			optApplication13.Text = My.Resources.UseMachine.UseMachine13;
			optApplication14.Text = My.Resources.UseMachine.UseMachine14;
			optApplication15.Text = My.Resources.UseMachine.UseMachine15;
			optApplication16.Text = My.Resources.UseMachine.UseMachine16;
			optApplication17.Text = My.Resources.UseMachine.UseMachine17;
			optApplication18.Text = My.Resources.UseMachine.UseMachine18;
			optApplication19.Text = My.Resources.UseMachine.UseMachine19;
			optApplication20.Text = My.Resources.UseMachine.UseMachine20;
			optApplication21.Text = My.Resources.UseMachine.UseMachine21;
			optApplication22.Text = My.Resources.UseMachine.UseMachine22;
			optApplication23.Text = My.Resources.UseMachine.UseMachine23;
			optApplication24.Text = My.Resources.UseMachine.UseMachine24;
			optApplication25.Text = My.Resources.UseMachine.UseMachine25;
			optApplication26.Text = My.Resources.UseMachine.UseMachine26;
			optApplication27.Text = My.Resources.UseMachine.UseMachine27;
			optApplication28.Text = My.Resources.UseMachine.UseMachine28;
			optApplication29.Text = My.Resources.UseMachine.UseMachine29;
			optApplication30.Text = My.Resources.UseMachine.UseMachine30;
			optApplication31.Text = My.Resources.UseMachine.UseMachine31;
			optApplication32.Text = My.Resources.UseMachine.UseMachine32;
			optApplication33.Text = My.Resources.UseMachine.UseMachine33;
			optApplication34.Text = My.Resources.UseMachine.UseMachine34;

			//用途の重要度のラベルの表示
			lblUseMachine1.Text = My.Resources.UseMachine.UseMachineC01;
			lblUseMachine2.Text = My.Resources.UseMachine.UseMachineC02;
			lblUseMachine3.Text = My.Resources.UseMachine.UseMachineC03;
			lblUseMachine4.Text = My.Resources.UseMachine.UseMachineC04;
			lblUseMachine5.Text = My.Resources.UseMachine.UseMachineC05;
			lblUseMachine6.Text = My.Resources.UseMachine.UseMachineC06;
			lblUseMachine7.Text = My.Resources.UseMachine.UseMachineC07;
			lblUseMachine8.Text = My.Resources.UseMachine.UseMachineC08;
			lblUseMachine9.Text = My.Resources.UseMachine.UseMachineC09;
			lblUseMachine10.Text = My.Resources.UseMachine.UseMachineC10;
			lblUseMachine11.Text = My.Resources.UseMachine.UseMachineC11;
			lblUseMachine12.Text = My.Resources.UseMachine.UseMachineC12;


			// 運転時間
			// EP
			if (Main.Input.SpecID == Main.MegaTorqueEP.SpecID)
			{
				// Only for the matching spec ID are the running-time captions replaced; otherwise
				// the captions from the designer resources stay.
				optRunningTime1.Text = My.Resources.ResourceNames1.EPRunningTime01;
				optRunningTime2.Text = My.Resources.ResourceNames1.EPRunningTime02;
				optRunningTime3.Text = My.Resources.ResourceNames1.EPRunningTime03;
			}

			// 用途のコレクションにコントロールを格納
			foreach (Control control in grpApplication.Controls[0].Controls)
			{
				// Controls[0] is pnlApplication, the only child of grpApplication. Only its
				// RadioButtons are keyed; its labels are skipped.
				tmpControl = control;
				// ラジオボタンの場合
				if (typeof(RadioButton).Equals(tmpControl.GetType()))
				{
					optApplication.Add(tmpControl, tmpControl.Name, null, null);
				}
			}

			// 駆動ユニットのコレクションにコントロールを格納
			foreach (Control control in grpDrivingUnit.Controls)
			{
				tmpControl = control;
				// This filters by the first three letters of Name, so every control placed in this
				// group needs a name at least three characters long.
				if (tmpControl.Name.Substring(0, 3).Equals("opt"))
				{
					optDrivingUnit.Add(tmpControl, tmpControl.Name, null, null);
				}
			}

			// 運転時間のコレクションにコントロールを格納
			foreach (Control control in grpRunningTime.Controls)
			{
				tmpControl = control;
				// No filter is applied here or for speed ratio. Count drives the 1..Count loops in
				// init and CalcServiceFactor, so an extra child in these groups would make those
				// loops ask for a key that does not exist.
				optRunningTime.Add(tmpControl, tmpControl.Name, null, null);
			}

			// スピードレシオのコレクションにコントロールを格納
			foreach (Control control in grpSpeedRatio.Controls)
			{
				tmpControl = control;
				optSpeedRatio.Add(tmpControl, tmpControl.Name, null, null);
			}

			// 無端アイドラのコレクションにコントロールを格納
			foreach (Control control in grpNumberOfIdlers.Controls)
			{
				tmpControl = control;
				// チェックボックスの場合
				if (typeof(CheckBox).Equals(tmpControl.GetType()))
				{
					// Check boxes and text boxes go into separate collections. The idler loops
					// size both by chkNumberOfIdlers.Count, so the two sets must stay the same
					// size.
					chkNumberOfIdlers.Add(tmpControl, tmpControl.Name, null, null);
				}
				else if (typeof(TextBox).Equals(tmpControl.GetType()))
				{
					txtNumberOfIdlers.Add(tmpControl, tmpControl.Name, null, null);
				}
			}


			// 初期化
			frmServiceFactor_init();

			// ボタンにフォーカスを移動
			btnReturn.Focus();

		}
		//   初期化
		private void frmServiceFactor_init()
		{

			if (tmpControl == null)
				return;

			RadioButton opt;

			// 用途
			if (Main.ServiceFactor.Application > 0)
			{
				// A stored index N selects the button keyed "optApplicationN". Checking it raises
				// CheckedChanged, which runs CalcServiceFactor and refreshes the working object.
				opt = (RadioButton)optApplication["optApplication" + Main.ServiceFactor.Application];
				opt.Checked = true;
			}
			else
			{
				// A stored index of 0 means no selection, so every button in the group is cleared.
				for (int idx = 1, loopTo = optApplication.Count; idx <= loopTo; idx++)
				{
					opt = (RadioButton)optApplication["optApplication" + idx];
					opt.Checked = false;
				}
			}

			// 駆動ユニット
			if (Main.ServiceFactor.DrivingUnit > 0)
			{
				opt = (RadioButton)optDrivingUnit["optDrivingUnit" + Main.ServiceFactor.DrivingUnit];
				opt.Checked = true;
			}
			else
			{
				for (int idx = 1, loopTo1 = optDrivingUnit.Count; idx <= loopTo1; idx++)
				{
					opt = (RadioButton)optDrivingUnit["optDrivingUnit" + idx];
					opt.Checked = false;
				}
			}

			// 運転時間
			if (Main.ServiceFactor.RunningTime > 0)
			{
				opt = (RadioButton)optRunningTime["optRunningTime" + Main.ServiceFactor.RunningTime];
				opt.Checked = true;
			}
			else
			{
				for (int idx = 1, loopTo2 = optRunningTime.Count; idx <= loopTo2; idx++)
				{
					opt = (RadioButton)optRunningTime["optRunningTime" + idx];
					opt.Checked = false;
				}
			}

			// スピードレシオ
			if (Main.ServiceFactor.SpeedRatio > 0)
			{
				opt = (RadioButton)optSpeedRatio["optSpeedRatio" + Main.ServiceFactor.SpeedRatio];
				opt.Checked = true;
			}
			else
			{
				for (int idx = 1, loopTo3 = optSpeedRatio.Count; idx <= loopTo3; idx++)
				{
					opt = (RadioButton)optSpeedRatio["optSpeedRatio" + idx];
					opt.Checked = false;
				}
			}

			// 無端アイドラ
			for (int idx = 0, loopTo4 = chkNumberOfIdlers.Count - 1; idx <= loopTo4; idx++)
			{
				// GetNumberOfIdlers is indexed from zero while control names start at 1. Setting
				// chk.Checked raises CheckedChanged, which normalises the texts through
				// setNumberOfIdlersItems and recalculates.
				TextBox txt = (TextBox)txtNumberOfIdlers["txtNumberOfIdlers" + (idx + 1)];
				txt.Text = Main.ServiceFactor.GetNumberOfIdlers()[idx].Num.ToString();
				CheckBox chk = (CheckBox)chkNumberOfIdlers["chkNumberOfIdlers" + (idx + 1)];
				if (Main.ServiceFactor.GetNumberOfIdlers()[idx].Num >= 1)
				{
					chk.Checked = true;
				}
				else
				{
					chk.Checked = false;
				}
			}

			// サービスファクター
			if (Main.ServiceFactor.TotalSF > 0)
			{
				// The "##0.0" format always shows one decimal and at least one integer digit, so
				// 12.34 is shown as "12.3".
				lblServiceFactor.Text = Main.ServiceFactor.TotalSF.ToString("##0.0");
			}
			else
			{
				// A total of 0 or less is shown as a blank label rather than "0.0".
				lblServiceFactor.Text = "";
			}
		}
		//   無端アイドラのチェック状態が変わったときの処理
		private void chkNumberOfIdlers_CheckedChanged(object sender, System.EventArgs e)
		{
			setNumberOfIdlersItems();
		}
		//   無端アイドラの値をセット
		private void setNumberOfIdlersItems()
		{
			// This rule ties each text box to its check box. A checked row whose text is empty or
			// 0 becomes "1", a checked row with another value keeps it, and an unchecked row
			// becomes "0".
			for (int idx = 1, loopTo = chkNumberOfIdlers.Count; idx <= loopTo; idx++)
			{
				TextBox txt = (TextBox)txtNumberOfIdlers["txtNumberOfIdlers" + idx];
				CheckBox chk = (CheckBox)chkNumberOfIdlers["chkNumberOfIdlers" + idx];
				if (chk.Checked == true)
				{
					if (txt.Text.Length > 0)
					{
						if (Conversions.ToDouble(txt.Text) == 0.0)
						{
							txt.Text = Conversion.Val(1).ToString();
						}
					}
					else
					{
						txt.Text = Conversion.Val(1).ToString();
					}
				}
				else
				{
					txt.Text = Conversion.Val(0).ToString();
				}
			}
			// サービスファクター値再計算
			CalcServiceFactor();
		}
		//   無端アイドラでキーが押されたときの処理
		private void txtNumberOfIdlers_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			// Only the digits 0–9 and backspace get through; any other key is marked handled so it
			// never reaches the text box.
			if ((e.KeyChar < '0' | '9' < e.KeyChar) & !(Operators.CompareString(Conversions.ToString(e.KeyChar), "\b", false) == 0))
			{
				e.Handled = true;
				return;
			}
		}
		//   無端アイドラからフォーカスが外れたときの処理
		private void txtNumberOfIdlers_Leave(object sender, System.EventArgs e)
		{
			// チェックボックスの切り替え
			ChgchkNumberOfIdlers();
			// サービスファクター値再計算
			CalcServiceFactor();
		}
		//   チェックボックスの切り替え
		private void ChgchkNumberOfIdlers()
		{
			// This syncs each check box to its text: 0 unchecks it and any other integer checks
			// it. Each change in checked state raises CheckedChanged, which re-runs
			// setNumberOfIdlersItems.
			for (int idx = 0, loopTo = chkNumberOfIdlers.Count - 1; idx <= loopTo; idx++)
			{
				TextBox txt = (TextBox)txtNumberOfIdlers["txtNumberOfIdlers" + (idx + 1)];
				CheckBox chk = (CheckBox)chkNumberOfIdlers["chkNumberOfIdlers" + (idx + 1)];
				try
				{
					int num = ClassLibrary.Utils.ToInt(txt.Text);

					// ひとつでも 0 のものがあれば選択は 0
					if (num == 0)
					{
						chk.Checked = false;
						continue;
					}
					// 無端アイドラあり
					chk.Checked = true;

				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					// 不正値を入力した場合
					chk.Checked = false;
					txt.Text = "0";
					// フラグをクリア
					ProjectData.ClearProjectError();
					// When a text cannot be converted, that row is reset to "0" and unchecked, and
					// the loop stops, so rows after it are not synced on this pass.
					break;
				}
			}

		}
		//   サービスファクター値再計算
		private void CalcServiceFactor()
		{
			if (tmpControl == null)
				return;

			RadioButton opt;
			TextBox txt;

			// 用途のラジオボタンから、クリックされているもののインデックスを取得
			//   用途
			ServiceFactor.Application = 0;
			// Each group scan keeps the 1-based position of the first checked button, or 0 when
			// none is checked.
			int idx;
			for (idx = 1; idx <= optApplication.Count; idx++)
			{
				opt = (RadioButton)optApplication["optApplication" + idx];
				// チェックされている場合
				if (opt.Checked)
				{
					// チェックされているラジオボタンのインデックスを変数にセット
					ServiceFactor.Application = idx;
					break;
				}
			}

			// 駆動ユニットのラジオボタンから、クリックされているもののインデックスを取得
			//   駆動ユニットの設置場所
			ServiceFactor.DrivingUnit = 0;
			for (idx = 1; idx <= optDrivingUnit.Count; idx++)
			{
				opt = (RadioButton)optDrivingUnit["optDrivingUnit" + idx];
				// チェックされている場合
				if (opt.Checked)
				{
					// チェックされているラジオボタンのインデックスを変数にセット
					ServiceFactor.DrivingUnit = idx;
					break;
				}
			}

			// 運転時間のラジオボタンから、クリックされているもののインデックスを取得
			//   運転時間
			ServiceFactor.RunningTime = 0;
			for (idx = 1; idx <= optRunningTime.Count; idx++)
			{
				opt = (RadioButton)optRunningTime["optRunningTime" + idx];
				// チェックされている場合
				if (opt.Checked)
				{
					// チェックされているラジオボタンのインデックスを変数にセット
					ServiceFactor.RunningTime = idx;
					break;
				}
			}

			// スピードレシオのラジオボタンから、クリックされているもののインデックスを取得
			//   スピードレシオ
			ServiceFactor.SpeedRatio = 0;
			for (idx = 1; idx <= optSpeedRatio.Count; idx++)
			{
				opt = (RadioButton)optSpeedRatio["optSpeedRatio" + idx];
				// チェックされている場合
				if (opt.Checked)
				{
					// チェックされているラジオボタンのインデックスを変数にセット
					ServiceFactor.SpeedRatio = idx;
					break;
				}
			}

			// 無端アイドラのテキストボックスから値を取得
			//   無端アイドラ
			for (idx = 0; idx <= chkNumberOfIdlers.Count - 1; idx++)
			{
				txt = (TextBox)txtNumberOfIdlers["txtNumberOfIdlers" + (idx + 1)];

				NumberOfIdlers NumberOfIdlers = default(NumberOfIdlers);
				// Idx is 1-based and matches the text box number; a count that is empty or fails
				// the numeric check is stored as 0.
				NumberOfIdlers.Idx = idx + 1;
				if (Strings.Len(txt.Text) > 0)
				{
					if (ClassLibrary.Check.IsNum(txt.Text, 0))
					{
						NumberOfIdlers.Num = Conversions.ToInteger(txt.Text);
					}
					else
					{
						NumberOfIdlers.Num = 0;
					}
					txt.Text = NumberOfIdlers.Num.ToString("#0");
				}
				else
				{
					NumberOfIdlers.Num = 0;
				}
				// 表示桁数を変更
				txt.Text = NumberOfIdlers.Num.ToString();

				ServiceFactor.SetNumberOfIdlers(NumberOfIdlers);
			}
			// 用途、駆動ユニットの設置場所、運転時間、スピードレシオのいずれか一も選択されていない場合
			if (ServiceFactor.Application == 0 | ServiceFactor.DrivingUnit == 0 | ServiceFactor.RunningTime == 0 | ServiceFactor.SpeedRatio == 0)
			{
				ServiceFactor.TotalSF = 0;
				GxSF = 0;
				ExceptSF = ServiceFactor.TotalSF;
				return;
			}
			// サービスファクターを計算
			ServiceFactor.TotalSF = Main.TGFact.GetSFExcept(ServiceFactor);
			GxSF = Main.TGFact.GetSFGx(ServiceFactor);
			ExceptSF = ServiceFactor.TotalSF;

			lblServiceFactor.Text = ServiceFactor.TotalSF.ToString("##0.0");
		}
		//   用途が変更された
		private void optApplicationChanged(object sender, System.EventArgs e)
		{
			// サービスファクターを計算
			CalcServiceFactor();
		}
		//   駆動ユニットの設置場所が変更された
		private void optDrivingUnitChanged(object sender, System.EventArgs e)
		{
			// サービスファクターを計算
			CalcServiceFactor();
		}
		//   運転時間が変更された
		private void optRunningTimeChanged(object sender, System.EventArgs e)
		{
			// サービスファクターを計算
			CalcServiceFactor();
		}
		//   スピードレシオが変更された
		private void optSpeedRatioChanged(object sender, System.EventArgs e)
		{
			// サービスファクターを計算
			CalcServiceFactor();
		}
		//   無端アイドラのテキストボックスが変更された
		private void txtxNumberOfIdlersChanged(object sender, System.EventArgs e)
		{
			// サービスファクターを計算
			CalcServiceFactor();
		}
		//   戻るボタンを押したときの処理
		private void btnReturn_Click(object sender, System.EventArgs e)
		{
			// Keeping bkFlg true makes FormClosing restore the reference captured at load, which
			// undoes a Clear made in this session.
			bkFlg = true;
			Close();
			// フォームを閉じる
			Dispose();
			// フォームインスタンスを閉じる(メモリから破棄する)
		}

		//   クリアボタンをクリックしたときの処理
		private void btnClear_Click(object sender, System.EventArgs e)
		{
			// オブジェクトをクリアする
			Main.ServiceFactor = null;
			// オブジェクトの再生成
			Main.ServiceFactor = new ServiceFactor();
			// 画面の初期化
			frmServiceFactor_init();
		}
		//   設定ボタンをクリックしたときの処理
		private void btnSet_Click(object sender, System.EventArgs e)
		{
			// サービスファクターを計算
			CalcServiceFactor();
			// The working object itself is published to Main. bkFlg is set to false below, so
			// FormClosing leaves this assignment in place.
			Main.ServiceFactor = ServiceFactor;

			ServiceFactorbk = Main.ServiceFactor;

			Main.Input.ExceptSF = ExceptSF;
			Main.Input.GxSF = GxSF;

			bkFlg = false;
			Close();
			// フォームを閉じる
			Dispose();
			// フォームインスタンスを閉じる(メモリから破棄する)
		}

		/// <summary>
		/// Setting bkFlg here means that closing through the title bar, without Set, also restores
		/// the backup.
		/// </summary>
		private void Form_show(object sender, System.EventArgs e)
		{
			btnReturn.Focus();
			bkFlg = true;
		}

		private void frmServiceFactor_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if (bkFlg)
			{
				Main.ServiceFactor = ServiceFactorbk;
			}
		}

		/// <summary>
		/// Only the Return key is acted on; handling is passed to Select_All on a new Main
		/// instance.
		/// </summary>
		public void Select_All(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (e.KeyCode != Keys.Return)
				return;

			Main main = new Main();
			main.Select_All(sender, e);
		}
	}
}
