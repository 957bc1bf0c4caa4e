using System;

namespace RIB_Belt
{
    /// <summary>
    /// Power capacity of one pulley and the factors that correct it (Calc.CalcDesignStudy fills it,
    /// RibBelt.CalcAKW and CalcCorrAKW read it).
    /// </summary>
    [Serializable()]
    public class AKWBean : RibBeltBean
    {
        /// <summary>
        /// Get returns a shallow copy typed as RibBeltBean; set copies only SpecID and FormID.
        /// </summary>
        public RibBeltBean MyBaseVal
        {
            get { return (RibBeltBean)MemberwiseClone(); }
            set
            {
                SpecID = value.SpecID;
                FormID = value.FormID;
            }
        }

        /// <summary>基準伝動容量</summary>
        public double AKW { get; set; }

        /// <summary>補正後伝動容量</summary>
        public double CorrAKW { get; set; }

        /// <summary>接触角補正係数</summary>
        public double ArcContactFact { get; set; }

        /// <summary>回転比付加容量</summary>
        public double Kr { get; set; }

        /// <summary>長さ補正係数</summary>
        public double LengthFact { get; set; }
    }
}
