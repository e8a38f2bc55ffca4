// Stand-in for DevExpress.Utils.Drawing (painting helpers) written for this project from its callers.
using System;
using System.Drawing;

namespace DevExpress.Utils.Drawing
{
    public enum ProgressAnimationMode { Default, Cycle, PingPong }
    public enum ObjectState { Normal = 0, Hot = 1, Pressed = 2, Disabled = 4, Selected = 8 }
}
