using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The rest of ConnectionPointsList: the points of an input's link in a configuration.</summary>
    public partial class ConnectionPointsList
    {
        internal unsafe ConnectionPointsList(IDomain app, CProgramBlockInput* input, CObArray* connectionPoints, ConfigType config)
            : base(app)
        {
            _input = input;
            _connectionPoints = connectionPoints;
            ViewConfiguration = config;
        }
    }
}
