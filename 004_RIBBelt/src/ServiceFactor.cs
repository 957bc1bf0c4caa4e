using System;
using System.Collections.Generic;

namespace RIB_Belt
{
    /// <summary>
    /// The service factor choices of frmServiceFactor and their total; adds the use environments to
    /// GarneLor's.
    /// </summary>
    public class ServiceFactor : GarneLor.ServiceFactor
    {
        private ServiceFactorData _ServiceFactorData;

        public ServiceFactor()
        {
            _ServiceFactorData.UseEnvironments = new List<int>();
        }

        /// <summary>
        /// 使用環境選択肢
        /// </summary>
        public List<int> UseEnvironments
        {
            get { return _ServiceFactorData.UseEnvironments; }
            set { _ServiceFactorData.UseEnvironments = value; }
        }
    }
}
