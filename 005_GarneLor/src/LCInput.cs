/*
 * Input that is always built with a belt list and adds a PulleyInputID setting, which starts at 0.
 */
using System;
using ClassLibrary;

namespace GarneLor
{

    #region "入力データ"
    [Serializable]
    public class LCInput : Input
    {
        #region "プライベート変数"
        private int _pullyInputId;
        #endregion

        #region "生成／破棄"
        /// <summary>
        /// Passes the belt list on to Input, where AddLayout needs it.
        /// </summary>
        public LCInput(ref BeltClassList BletList): base(ref BletList)
        {
            _pullyInputId = 0;
        }
        #endregion

        #region "プロパティ"

        public int PulleyInputID
        {
            get
            {
                return _pullyInputId;
            }
            set
            {
                _pullyInputId = value;
            }
        }
        #endregion

    }

    #endregion
}
