/*
 * Holds the placement of one printed page: its number, the rectangle it covers, and separate
 * horizontal and vertical scale factors, all fixed at construction.
 */
using System.Drawing;
using System.Drawing.Printing;

namespace Basler.BESTCOMSPro.ccTool.App
{
   public class PageProperties
   {
      private Rectangle m_bounds;
      private int m_pageNumber;
      private float m_scaleFactorX;
      private float m_scaleFactorY;

      internal PageProperties(int pageNumber, float scaleFactorX, float scaleFactorY, Rectangle bounds)
      {
         // Rectangle is a value type, so the stored bounds stay independent of the caller's
         // variable.
         m_bounds = new Rectangle(bounds.Location, bounds.Size);
         m_pageNumber = pageNumber;
         m_scaleFactorX = scaleFactorX;
         m_scaleFactorY = scaleFactorY;
      }

      public Rectangle Bounds
      {
         get { return m_bounds; }
      }

      public int PageNumber
      {
         get { return m_pageNumber; }
      }

      public float ScaleFactorX
      {
         get { return m_scaleFactorX; }
      }

      public float ScaleFactorY
      {
         get { return m_scaleFactorY; }
      }
   }
}
