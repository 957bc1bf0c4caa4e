/*
 * Keeps service-factor inputs and a total in one private data record, exposed through get/set
 * properties. The constructor zeroes every value and seeds four idler entries with indexes 1 to 4.
 * SetNumberOfIdlers overwrites those entries by matching index, and GetNumberOfIdlers hands the
 * list back.
 */
using System.Collections.Generic;

namespace GarneLor
{
    public class ServiceFactor
    {

        private ServiceFactorData _ServiceFactorData;


        public ServiceFactor()
        {
            _ServiceFactorData = default(ServiceFactorData);
            _ServiceFactorData.NumberOfIdlers = new List<NumberOfIdlers>();
            _ServiceFactorData.TotalSF = 0.0;
            _ServiceFactorData.Application = 0;
            _ServiceFactorData.DrivingUnit = 0;
            _ServiceFactorData.RunningTime = 0;
            _ServiceFactorData.SpeedRatio = 0;
        
            // Idx runs from 1 to 4, not 0 to 3, so callers address entries by this one-based
            // index.
            for (int i = 1; i <= 4; i++)
            {
                NumberOfIdlers numIdlers = new NumberOfIdlers();
                numIdlers.Idx = i;
                numIdlers.Num = 0;
                _ServiceFactorData.NumberOfIdlers.Add(numIdlers);
            }
        }

        public double TotalSF
        {
            get { return _ServiceFactorData.TotalSF; }
            set { _ServiceFactorData.TotalSF = value; }
        }

        public int Application
        {
            get { return _ServiceFactorData.Application; }
            set { _ServiceFactorData.Application = value; }
        }

        public int DrivingUnit
        {
            get { return _ServiceFactorData.DrivingUnit; }
            set { _ServiceFactorData.DrivingUnit = value; }
        }

        public int RunningTime
        {
            get { return _ServiceFactorData.RunningTime; }
            set { _ServiceFactorData.RunningTime = value; }
        }

        public int SpeedRatio
        {
            get { return _ServiceFactorData.SpeedRatio; }
            set { _ServiceFactorData.SpeedRatio = value; }
        }

        /// <summary>
        /// Replaces each stored entry whose Idx equals the argument's. An Idx outside 1 to 4, such
        /// as 5, matches nothing, so the call changes nothing, because entries are never added
        /// here.
        /// </summary>
        public void SetNumberOfIdlers(NumberOfIdlers NumberOfIdlers)
        {
            
            for (int i = 0; i <= _ServiceFactorData.NumberOfIdlers.Count - 1; i++)
            {
                if (_ServiceFactorData.NumberOfIdlers[i].Idx == NumberOfIdlers.Idx)
                    _ServiceFactorData.NumberOfIdlers[i] = NumberOfIdlers;
            }
        }

        /// <summary>
        /// Returns the held list itself rather than a copy, so changing it changes this object's
        /// state.
        /// </summary>
        public List<NumberOfIdlers> GetNumberOfIdlers()
        {
            
            List<NumberOfIdlers> NumberOfIdlers = 
                _ServiceFactorData.NumberOfIdlers;
            
            return NumberOfIdlers;
        }
        
        //------------ end of ServiceFactor class------------
        
    }
}
