/*
 * Builds a single belt recommendation for a layout calculation input and stores it in the
 * Recommend base list. MakeRecommend deep-copies and processes the input, then picks the Main belt
 * object whose SpecID matches the input's belt. It passes that belt by ref to GetBeltRecommend,
 * which derives per-pulley teeth and pitch and gets the belt length through Main.LCCalc.CalcBelt.
 * The belt object is then stored back in Main. SaveLayout later moves the pulley coordinates, belt
 * length and teeth from Main.LCAdjust into the current recommendation.
 */
using System;
using System.Collections.Generic;

namespace GarneLor
{
	[Serializable()]
	public class LCRecommend : Recommend
	{
		public LCRecommend()
		{
		}

		public int MakeRecommend(LCInput input)
		{

			// Clears earlier entries when GetCount is positive, then adds one entry and returns
			// GetCount.
			int functionReturnValue = 0;

			LCInput OrgInput;
			BeltRecommend aaa = default;
			TimingBelt belt;
			bool over;

			OrgInput = DeepCopyHelper.DeepCopy<LCInput>(input);

			// GetBeltRecommend receives the processed copy, and its TypeID picks the profile name.
			// ProfileID, SpecID and the service factors are still read from input.
			Input orgBase = OrgInput;
			input.CalcData(input, ref orgBase);
			OrgInput = (LCInput)orgBase;

			if (GetCount() > 0) {
				Clear();
			}

			TimingBelt tb = (TimingBelt)Main.BeltList.GetBelt(input.SpecID);

			int n = tb.SpecID;

			// Each branch passes the matching Main belt by ref, stores the object back with its
			// concrete type, and reads Over and RecommendMaxWidth from it. Only GigaTorqueGX takes
			// GxSF as its service factor; the others take ExceptSF. If no SpecID matches, aaa
			// stays default and only the fields set after this chain are filled.
			if (n == Main.SuperTrque.SpecID)
			{
				belt = Main.SuperTrque;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.SuperTrque = (SuperTrque)belt;

				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.SuperTrque.GetOver();
				aaa.RecommendMaxWidth = Main.SuperTrque.GetRecommendMaxWidth();
			}
			else if (n == Main.Classical.SpecID)
			{
				belt = Main.Classical;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.Classical = (Classical)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.Classical.GetOver();
				aaa.RecommendMaxWidth = Main.Classical.GetRecommendMaxWidth();
			}
			else if (n == Main.MegaTorqueU.SpecID)
			{
				belt = Main.MegaTorqueU;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.MegaTorqueU = (MegaTorqueU)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.MegaTorqueU.GetOver();
				aaa.RecommendMaxWidth = Main.MegaTorqueU.GetRecommendMaxWidth();
			}
			else if (n == Main.MegaTorqueG.SpecID)
			{
				belt = Main.MegaTorqueG;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.MegaTorqueG = (MegaTorqueG)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.MegaTorqueG.GetOver();
				aaa.RecommendMaxWidth = Main.MegaTorqueG.GetRecommendMaxWidth();
			}
			else if (n == Main.MegaTorqueG2.SpecID)
			{
				belt = Main.MegaTorqueG2;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.MegaTorqueG2 = (MegaTorqueG2)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.MegaTorqueG2.GetOver();
				aaa.RecommendMaxWidth = Main.MegaTorqueG2.GetRecommendMaxWidth();
			}
			else if (n == Main.GigaTorqueGX.SpecID)
			{
				belt = Main.GigaTorqueGX;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.GigaTorqueGX = (GigaTorqueGX)belt;
				aaa.ServiceFactor = input.InputData.GxSF;
				aaa.Over = Main.GigaTorqueGX.GetOver();
				aaa.RecommendMaxWidth = Main.GigaTorqueGX.GetRecommendMaxWidth();
			}
			else if (n == Main.MegaTorqueG2P.SpecID)
			{
				belt = Main.MegaTorqueG2P;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.MegaTorqueG2P = (MegaTorqueG2P)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.MegaTorqueG2P.GetOver();
				aaa.RecommendMaxWidth = Main.MegaTorqueG2P.GetRecommendMaxWidth();
			}
			else if (n == Main.MegaTorqueG3.SpecID)
			{
				belt = Main.MegaTorqueG3;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.MegaTorqueG3 = (MegaTorqueG3)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.MegaTorqueG3.GetOver();
				aaa.RecommendMaxWidth = Main.MegaTorqueG3.GetRecommendMaxWidth();
			}
			else if (n == Main.MegaTorqueEX.SpecID)
			{
				belt = Main.MegaTorqueEX;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.MegaTorqueEX = (MegaTorqueEX)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.MegaTorqueEX.GetOver();
				aaa.RecommendMaxWidth = Main.MegaTorqueEX.GetRecommendMaxWidth();
			}
			else if (n == Main.MegaTorqueEP.SpecID)
			{
				belt = Main.MegaTorqueEP;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.MegaTorqueEP = (MegaTorqueEP)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.MegaTorqueEP.GetOver();
				aaa.RecommendMaxWidth = Main.MegaTorqueEP.GetRecommendMaxWidth();
			}
			else if (n == Main.SuperTorqueGPlus.SpecID)
			{
				belt = Main.SuperTorqueGPlus;
				over = false;
				aaa = GetBeltRecommend(ref belt, OrgInput, tb.GetProfile(input.ProfileID), ref over);
				Main.SuperTorqueGPlus = (SuperTorqueGPlus)belt;
				aaa.ServiceFactor = input.InputData.ExceptSF;
				aaa.Over = Main.SuperTorqueGPlus.GetOver();
				aaa.RecommendMaxWidth = Main.SuperTorqueGPlus.GetRecommendMaxWidth();
			}

			aaa.SpecId = tb.SpecID;

			// A UILanguage of "1" selects SpecName; any other value selects SpecNameEn.
			if (ClassLibrary.config.UILanguage == "1")
			{
				aaa.SpecName = tb.SpecName;
			}
			else
			{
				aaa.SpecName = tb.SpecNameEn;
			}

			aaa.ProfileID = tb.GetProfile(input.ProfileID).ProfileID;

			// Single-sided drives get ProfileNameS, and all others get ProfileNameD.
			if (OrgInput.TypeID == (int)Input.DriveTypeUnit.TYPE_SINGLE)
			{
				aaa.ProfileName = tb.GetProfile(input.ProfileID).ProfileNameS;
			}
			else
			{
				aaa.ProfileName = tb.GetProfile(input.ProfileID).ProfileNameD;
			}


			base.AddList(aaa);

			functionReturnValue = GetCount();

			return functionReturnValue;
		}

		public BeltRecommend GetBeltRecommend(ref TimingBelt timingBelt, LCInput input, Profile profile, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(false)] ref bool Over)
		{
			BeltRecommend r = default;
			BeltLength c;
			int p;
			int i;
			double m;
			double[,] co = new double[21, 11];

			// Layouts are 1-based, with b slot i holding layout i, so b has room for 22 layouts.
			Layout[] b = new Layout[23];
			Layout l;

			int n = input.GetLayoutCount();
			m = profile.MinDia;

			r.LayoutList = new List<Layout>();
			r.CondInfoList = new List<CondInfo>();

			for (i = 1; i <= n; i++) {

				l = input.GetLayout(i);

				b[i].InOut = l.InOut;

				// 接線長が入っていたら歯数求める
				if (l.Teeth == 0 & l.OutSide == 0)
				{
					// Teeth are derived from the pitch through intCalcTeeth only when both Teeth
					// and OutSide are 0. Otherwise the given Teeth value is kept.
					b[i].Teeth = timingBelt.intCalcTeeth(l.Pitch, profile.PitchP);
				}
				else
				{
					b[i].Teeth = l.Teeth;
				}

				// Pitch is then computed from the type, profile pitch, InOut, teeth and OutSide
				// with the profile's Td and Pld. The input pitch therefore enters only through the
				// derived teeth.
				b[i].Pitch = timingBelt.dblPitch(input.TypeID, profile.PitchP, b[i].InOut, b[i].Teeth, l.OutSide, timingBelt.GetProfile(profile.ProfileID).Td, timingBelt.GetProfile(profile.ProfileID).Pld);

				b[i].Xcoord = l.Xcoord;
				b[i].Ycoord = l.Ycoord;
			}

			r.Pitch = profile.PitchP;
			// DrivePully is the pitch of layout 1.
			r.DrivePully = b[1].Pitch;

			//JIS歯数計算
			c = Main.LCCalc.CalcBelt(input.TypeID, profile, n, b);
			// A zero length from CalcBelt ends the method early, with RecommendWidth 0 and empty
			// layout and condition lists.
			if (c.Length == 0)
			{
				r.RecommendWidth = 0;
				return r;
			}

			r.CalcTeeth = c.Teeth;
			r.BeltLength = c.Length;
			p = profile.StdWidth;

			r.MaxVelocity = 0;


			r.RecommendWidth = 0;
			r.RecommendWidthRslt = r.RecommendWidth;

			r.LayoutList = new List<Layout>();

			for (i = 1; i <= n; i++)
			{
				// The returned layouts are the input layouts, in the same order, carrying the
				// computed teeth and pitch.
				Layout layoutP = new Layout();
				layoutP = input.GetLayout(i);

				layoutP.Teeth = b[i].Teeth;
				layoutP.Pitch = b[i].Pitch;

				r.LayoutList.Add(layoutP);
			}



			return r;

		}


		public override void SaveLayout()
		{
			// Copies X and Y by index from Main.LCAdjust.LayoutList into the current
			// recommendation, so LCAdjust must hold at least as many layouts. It then takes
			// LCAdjust's belt length and teeth and replaces the list contents with this entry
			// through Clear and AddList.
			BeltRecommend r = GetRecommend(RecommendID);
			int i;

			// 通常の選定情報変更
			for (i = 0; i <= r.LayoutList.Count - 1; i++)
			{
				Layout aaa = Main.LCAdjust.LayoutList[i];
				Layout bbb = r.LayoutList[i];

				bbb.Xcoord = aaa.Xcoord;
				bbb.Ycoord = aaa.Ycoord;
				r.LayoutList[i] = bbb;
			}
			r.BeltLength = Main.LCAdjust.CalcLength;
			r.CalcTeeth = Main.LCAdjust.CalcTeeth;
			base.Clear();
			base.AddList(r);
		}
	}
}
