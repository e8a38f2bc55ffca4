/*
 * Describes a link between two ports, built from a list of connection points that can be added
 * singly or several at once and removed one selected point or all together, with selection,
 * visibility and orientation state; its booleans cross interop as one-byte values.
 */
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public interface ILink
    {
        [return: MarshalAs(UnmanagedType.U1)]
        bool AddSinglePoint();
        [return: MarshalAs(UnmanagedType.U1)]
        bool AddMultiplePoints(int NumberPointsToAdd);
        void RemoveAllPoints();
        void RemoveSelectedPoint();
        bool ConnectionPointSelected { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }
        bool Visible { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }
        LineOrientation Orientation { get; }
        IPort StartPoint { get; }
        IPort EndPoint { get; }
        ConnectionPointsList Points { get; }
        int SelectedLineSegment { get; }

    }
}
