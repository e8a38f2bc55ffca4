/*
 * Kinds of selectable items; the later names are aliases sharing earlier values, so for example
 * Link equals Line (4).
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public enum SelectedItemTypes{ Nothing = 0, Block = 1, Input = 2, Output = 3, Line = 4, LineCorner = 5, InputHardware = 6, CommentBlock = 7, /* ScreenLibrary (014) names */ BlockInput = Input, BlockOutput = Output, SelectedBlockInput = Input, SelectedBlockOutput = Output, Link = Line, Comment = CommentBlock };
}
