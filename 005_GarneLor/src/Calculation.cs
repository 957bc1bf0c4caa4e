/*
 * Declares the value types that carry belt-drive data through catalogue lookup, calculation,
 * layout drawing and printing. Spec holds a list of Profile, and each Profile nests tables such as
 * Kfact, IniTensions, Minteeth and a Belt list. Computed values land in Results, Conds,
 * BeltRecommend, Layout and Adjustments. All of them are structs, so assignment copies the scalar
 * fields while List and array fields remain references shared by every copy. A default instance
 * has zero numbers and null lists, strings and arrays, so each list or array must be created
 * before it is used.
 */
using System;
using System.Collections.Generic;

namespace GarneLor
{
    /// <summary>
    /// XML取得項目
    /// </summary>
    [Serializable]
    public struct Profile
    {
        /// <summary>
        /// A Profile taken from a List&lt;Profile&gt; is a copy. To change a field, read the
        /// element into a local, edit the local, and write it back to the same index, because
        /// list[i].Field = x does not compile for a struct.
        /// </summary>
        public int ProfileID;
        public string ProfileNameS;
        public string ProfileNameD;
        public double PitchP;
        public double PitchB;
        public double Pld;
        public int StdWidth;
        public double MinRpm;
        public double MinDia;
        /// <summary>
        /// Kfact, ValueY, BeltWeight, IniTensions, Ti and MaxBeltSpeed are embedded by value, so
        /// they are never null and their fields read as zero until set.
        /// </summary>
        public Kfact Kfact;
        public ValueY ValueY;
        public double Td;
        /// <summary>
        /// Each entry pairs a double Rpm with an int Teeth count, and nothing here sorts or checks
        /// the list.
        /// </summary>
        public List<Minteeth> Minteeth;
        public BeltWeight BeltWeight;
        public IniTensions IniTensions;
        public Ti Ti;
        public List<double> BeltWidth;
        public List<double> Recommend;
        public List<Belt> BeltList;
        /// <summary>
        /// This BeltSpeedLimit is separate from BeltSpeedLimit1 and BeltSpeedLimit2 inside
        /// MaxBeltSpeed, and nothing here keeps them consistent.
        /// </summary>
        public double BeltSpeedLimit;
        public MaxBeltSpeed MaxBeltSpeed;
        public List<CheckCatalog> CheckList;
        public double CheckRpm;
    }
    /// <summary>
    /// SpecName and SpecNameEn are independent strings, so each must be filled on its own. Copying
    /// a Spec shares its Profile list.
    /// </summary>
    [Serializable]
    public struct Spec
    {
        public int SpecID;
        public string SpecName;
        public string SpecNameEn;
        public List<Profile> Profile;
        public double MinPitchS;
        public double MinPitchD;
        public double MinTD;
        public double MinPLD;
    }
    [Serializable]
    public struct MaxBeltSpeed
    {
        public double MaxDia;
        public double BeltSpeedLimit1;
        public double BeltSpeedLimit2;
    }
    [Serializable]
    public struct CheckCatalog
    {
        public double Teeth;
        public double Time;
        public double Empty;
    }
    /// <summary>
    /// BeltRecommend carries LayoutList and CondInfoList as references, so two copies of one
    /// recommendation edit the same lists.
    /// </summary>
    [Serializable]
    public struct BeltRecommend
    {
        public int SpecId;
        public string SpecName;
        public int ProfileID;
        public string ProfileName;
        public double Pitch;
        public double CalcTeeth;
        public double BeltLength;
        public double CalcWidth;
        public double CalcWidthRslt;
        public double RecommendWidth;
        public double RecommendWidthRslt;
        public double DrivePully;
        public double MaxVelocity;
        public double MaxPower;
        public double ServiceFactor;
        public int StdFlag;
        public List<Layout> LayoutList;
        public List<CondInfo> CondInfoList;
        public bool Over;
        public double RecommendMaxWidth;


    }

    /// <summary>
    /// CondInfo nests a DriveInfo list under one Cond number, the same int key that Drive and Conds
    /// also carry.
    /// </summary>
    [Serializable]
    public struct CondInfo
    {
        public int Cond;
        public List<DriveInfo> DriveInfoList;
    }

    [Serializable]
    public struct DriveInfo
    {
        public int No;
        public double NeedWidth;
        public double AKW;
        public double Widfk;
    }
    [Serializable]
    public struct Minteeth
    {
        public double Rpm;
        public int Teeth;
    }

    [Serializable]
    public struct Kfact
    {
        public More More;
        public Less Less;
    }

    [Serializable]
    public struct More
    {
        public double K1;
        public double K2;
        public double K3;
        public double K4;
        public double K5;
    }

    /// <summary>
    /// Less repeats the K1 to K5 names of More and adds Section. They are still distinct types, so
    /// code handling either set cannot treat them as one.
    /// </summary>
    [Serializable]
    public struct Less
    {
        public double K1;
        public double K2;
        public double K3;
        public double K4;
        public double K5;
        public double Section;
    }

    [Serializable]
    public struct ValueY
    {
        public double Ya;
        public double Yb;
    }

    [Serializable]
    public struct BeltWeight
    {
        public double WeightS;
        public double WeightD;
    }

    /// <summary>
    /// TiIn and TiOut have identical field names but are separate types. A value of one cannot be
    /// assigned to the other without copying field by field.
    /// </summary>
    [Serializable]
    public struct IniTensions
    {
        public TiIn TiIn;
        public TiOut TiOut;
    }

    [Serializable]
    public struct TiIn
    {
        public double mia;
        public double mib;
        public double mic;
        public double mxa;
        public double mxb;
        public double mxc;
    }

    [Serializable]
    public struct TiOut
    {
        public double mia;
        public double mib;
        public double mic;
        public double mxa;
        public double mxb;
        public double mxc;
    }
    [Serializable]
    public struct Ti
    {
        public double ToMax;
        public double ToMin;
    }

    [Serializable]
    public struct Belt
    {
        public int Teeth;
        public string Name;
        public int TypeD;
        public int Availability;
        public double KLFact;
        public double BeltLength;
    }

    /// <summary>
    /// 計算結果（テンション的に問題ないか）
    /// </summary>
    public struct Results
    {
        /// <summary>
        /// Every field is a plain number, so a copied Results is fully independent of the original.
        /// </summary>
        public int No;                  //ベルトNo
        public double Rpm;              //Ｐｕｌｌｙ回転数
        public double TransPower;       //伝達動力(kW)
        public double DesignPower;      //設計動力 = 伝達動力 × サービスファクタＳＦ
        public double SpanTension;      //スパンテンション T1 + T2(N)
        public double AveTeethLoad;     //歯の平均荷重(N)
        public double NeedWidth;        //最小幅
        public double Deflection;       //たるみ量(mm)
        public double DeflectionLoadMin;//最小たるみ時荷重
        public double DeflectionLoadMax;//最大たるみ時荷重
        public double PullyLoadMin;     //有効テンションに対する荷重(最小値)
        public double PullyLoadMax;     //有効テンションに対する荷重(最大値)
        public double FrequencyMin;     //接触周波数(歯/秒)(最小値)
        public double FrequencyMax;     //接触周波数(歯/秒)(最大値)
        public double ValidTension;     //有効テンション
        /// <summary>
        /// Mething is a float while the other results are doubles, so storing a double percentage
        /// needs an explicit cast that drops precision.
        /// </summary>
        public float Mething;         //かみ合い率％
        public double Pr;               //回転力による有効プーリ直径上の周方向の力
    }
    /// <summary>
    /// ベルト長さ情報
    /// </summary>
    public struct BeltLength
    {
        /// <summary>
        /// Teeth is a float here, an int in Belt and a double in Layout, so moving a count between
        /// these types needs casts. The tim list is shared by copies.
        /// </summary>
        public float Teeth;        //ベルト歯数
        public float Length;       //ベルト長さ
        public List<float> tim;
    }

    /// <summary>
    /// モータ関連データ
    /// </summary>
    [Serializable]
    public struct Drive
    {
        /// <summary>
        /// Rpm and Rate are floats, so any arithmetic that mixes them with Velocity or the
        /// TransPowerList entries is done in double.
        /// </summary>
        public int Cond;
        public float Rpm;
        public float Rate;
        public double Velocity;
        public List<double> TransPowerList;
    }

    /// <summary>
    /// Conds bundles a Cond number, a velocity and a CentTension value with the Results list, and
    /// copies share that list.
    /// </summary>
    [Serializable]
    public struct Conds
    {
        public int Cond;
        public double Velocity;
        public List<Results> ResultList;
        public double CentTension;
    }
    /// <summary>
    /// テンション計算構造体
    /// </summary>
    [Serializable]
    public struct CalcTension
    {
        /// <summary>
        /// degTension is a double, while qx and qy are float coordinates like the float X and Y
        /// arrays in CalcLength and PictureField.
        /// </summary>
        public double degTension;     //スパンに対するテンションの取付角
        public float qx;              //テンション中心のＸ座標
        public float qy;              //テンション中心のＹ座標
    }
    /// <summary>
    /// スプリング計算構造体
    /// </summary>
    [Serializable]
    public struct CalcSpring
    {
        public double degSpring;     //ﾌﾟﾚｯｼｬｰﾌﾟｰﾘｰ中心からの取付角
        public float sx0;             //ﾌﾟﾚｯｼｬｯﾌﾟﾘｰ中心Ｘ座標
        public float sy0;             //ﾌﾟﾚｯｼｬｯﾌﾟﾘｰ中心Ｙ座標
        public float sx1;             //ﾌﾟﾚｯｼｬｯﾌﾟﾘｰ取付座標Ｘ
        public float sy1;             //ﾌﾟﾚｯｼｬｯﾌﾟﾘｰ取付座標Ｙ
    }
    /// <summary>
    /// NumberOfIdlers pairs an index Idx with a count Num. ServiceFactorData keeps a list of them
    /// beside TotalSF and four int selections.
    /// </summary>
    [Serializable]
    public struct NumberOfIdlers
    {
        public int Idx;
        public int Num;
    }
    [Serializable]
    public struct ServiceFactorData
    {
        public double TotalSF;
        public int Application;
        public int DrivingUnit;
        public int RunningTime;
        public int SpeedRatio;
        public List<NumberOfIdlers> NumberOfIdlers;
    }
    /// <summary>
    /// Spec_Id and SpecID, like Profile_Id and ProfileID, are independent fields. Nothing here
    /// keeps either pair equal, so a reader must know which one was filled.
    /// </summary>
    public struct BeltSelect
    {
        public int TypeID;
        public string Type_Name;
        public int Spec_Id;
        public int SpecID;
        public string Spec_Name;
        public int Profile_Id;
        public int ProfileID;
        public string Profile_Name;
    }
    
    /// <summary>
    /// One entry's coordinates and geometry, keyed by No. Meshing and CenterDistance are floats
    /// while the other measures are doubles, so assigning them from double values needs a cast.
    /// </summary>
    [Serializable]
    public struct Layout
    {
        public int No;
        public double Xcoord;
        public double Ycoord;
        public int InOut;
        public double Teeth;
        public double OutSide;
        public double Pitch;
        public double ArcContact;
        public float Meshing;
        public double SpanLen;
        public float CenterDistance;
    };

    [Serializable]
    public struct Load
    {
        public int No;
        public int LoadChk;
    };

    /// <summary>
    /// Adjustments embeds a whole BeltRecommend by value plus four Layout lists. A copy duplicates
    /// the numbers but shares all six list references: its own four and the two inside
    /// BeltRecommend.
    /// </summary>
    [Serializable]
    public struct Adjustments
    {
        public int TargetTeeth;
        public double CalcTeeth;
        public double CalcLength;
        public BeltRecommend BeltRecommend;
        public List<Layout> LayoutList;
        public List<Layout> LayoutListW;
        public List<Layout> LayoutListB;
        public List<Layout> LayoutListF;
        public int MoveType;
        public int FMoveType;
        public LinearMove LinearMove;
        public RotationalMove RotationalMove;
        public SpringMove SpringMove;
        /// <summary>
        /// FTargetTeeth is a string here but an int in MoveInfo, so moving it between the two needs
        /// parsing or formatting.
        /// </summary>
        public string FTargetTeeth;
    }
    [Serializable]
    public struct MoveInfo
    {
        public int SpecID;
        public int ProfileID;
        public int TargetTeeth;
        public int FTargetTeeth;
        public int MoveType;
        public int FMoveType;
        public LinearMove LinearMove;
        public RotationalMove RotationalMove;
        public SpringMove SpringMove;
    };

    /// <summary>
    /// LinearMove, RotationalMove and SpringMove are embedded by value in both Adjustments and
    /// MoveInfo. Each holder keeps its own copy, so a change in one does not reach the other.
    /// </summary>
    [Serializable]
    public struct LinearMove
    {
        public int No;
        public double Direction;
        public int FNo;
        public double FDirection;
    };
    [Serializable]
    public struct RotationalMove
    {
        public int Rotation;
        public int No;
        public double X;
        public double Y;
        public double Length;
        public int ArmView;
        public int ArmViewB;
        public double DX;
        public double DY;
        public double DLength;
        public int FRotation;
        public int FNo;
        public double FDX;
        public double FDY;
        public double FDLength;
        public int BRotation;
        public int BNo;
        public double BX;
        public double BY;
        public double BLength;
    };
    [Serializable]
    public struct SpringMove
    {
        public int SpringChk;
        public double Length;
        public double Tension;
        public float Tensionx;
        public float Tensiony;
        public float Springx;
        public float Springy;
        public int SpringView;
        public double DLength;
        public double DTension;
        public double FDLength;
        public double FDTension;
        public float FSpringx;
        public float FSpringy;
    };
    /// <summary>
    /// The arrays R, X, Y, spanLength, ContactAngle, cent, ang3, pt and tim are null by default and
    /// have no size fixed here. Nothing in this type ties their lengths to pullyNoMax.
    /// </summary>
    [Serializable]
    public struct CalcLength
    {
        public int pullyNoMax;
        public int TypeID;
        public double[] R;
        public float[] X;
        public float[] Y;
        public double PitchP;
        public double PitchB;
        public double[] spanLength;
        public double[] ContactAngle;
        public double[] cent;
        public double[] ang3;
        public double[] pt;
        public float[] tim;
        public double length;
        public double BeltHasu;
        public int lflag;
    };
    public struct PictureField
    {
        public float www;
        public float xmin;
        public float ymax;
        public int max;
        public float[] gx;
        public float[] gy;
        public float[] wd;
        public float xdif;
        public float ydif;
        public float ax;
        public float ay;
        public float al;
        public int az;
        public int Pnum;
    };
    [Serializable]
    public struct InputData
    {
        public int TypeID;
        public int SpecID;
        public int ProfileID;
        public int Rotation;
        public double ExceptSF;
        public double GxSF;
        public int PowerUnit;
        public int InputMode;
        public double PitchP;
        public double PitchB;
    }
    [Serializable]
    public struct CalcForth
    {
        public double TensionForth;
        public double SpringForth;
    }
    [Serializable]
    public struct MovedSpring
    {
        public double AngleTension;
        public double AngleSpring;
        public double BeltForce;
        public double SpringForce;
    }
    /// <summary>
    /// Paper size and language each have an int field and a name field, and the two are set
    /// separately.
    /// </summary>
    public struct PreparePrintData
    {
        public int PaperSize;
        public int Language;
        public string PaperSizeNm;
        public string LanguageNm;
        public string Customer;
        public string Title;
        public string DocNumber;
    }
}
