/*
 * Returns one over an area, or 0 for areas below 0.01.
 */
namespace CyvaNo
{
  internal static class AreaFactor
  {
    internal static float Reciprocal(
      float area)
    {
      // For example, 50 gives 0.02, while 0.005, 0 or negative areas give 0 instead of a huge or
      // infinite factor.
      return area < 0.01f ? 0.0f : 1f / area;
    }
  }
}
