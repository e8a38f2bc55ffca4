/*
 * Holds one fixed pair of generator and regulator voltages, which can only be set at construction.
 */
using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public class AutoTunePoint
    {
        private Single _vGen;
        private Single _vReg;

        /// <summary>
        /// Copies both readings from another point; a null point throws NullReferenceException.
        /// </summary>
        public AutoTunePoint( AutoTunePoint point )
        {
            _vGen = point._vGen;
            _vReg = point._vReg;
        }

        public AutoTunePoint( Single genVolts, Single regVolts )
        {
            _vGen = genVolts;
            _vReg = regVolts;
        }

        public Single GeneratorVoltage
        {
            get { return _vGen; }
        }


        public Single RegulatorVoltage
        {
            get { return _vReg; }
        }
    }

}
