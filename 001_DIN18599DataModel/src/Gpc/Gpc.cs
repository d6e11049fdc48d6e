/*
 * Declares the polygon contract. IPoly exposes points, nested inner polygons with hole and
 * contributing flags, bounds, area, translation and the four boolean operations named by the
 * OperationType values.
 */
using System.Drawing;

namespace Gpc
{
    public enum OperationType { GPC_DIFF = 0, GPC_INT, GPC_XOR, GPC_UNION };
    public enum VertexType { NUL = 0, EMX, ELI, TED, ERI, RED, IMM, IMN, EMN, EMM, LED, ILI, BED, IRI, IMX, FUL };
    public interface IPoly
    {
        IPoly Duplicate();
		void Clear();
        void Add(double x, double y);
        void Add(PointF p);
        void Add(IPoly p);
         bool IsEmpty();
         /// <summary>
         /// Bounds uses the float-based RectangleF while GetX and GetY return double, so comparing
         /// bounds with coordinates can differ by rounding.
         /// </summary>
         RectangleF Bounds { get; } 
		 IPoly GetInnerPoly(int polyIndex);
         int InnerPolygonCount { get; }
         int PointCount { get; }
         double GetX(int index);
         double GetY(int index);
         bool IsHole();
         void SetIsHole(bool isHole);
         bool IsContributing(int polyIndex);
         bool HasIntersection(IPoly p);
         void SetContributing(int polyIndex, bool contributes);
         IPoly Difference(IPoly p);
         IPoly Intersection(IPoly p);
         IPoly Union(IPoly p);
         IPoly Xor(IPoly p);
         IPoly Translate(double dx, double dy);
         double Area { get; }
}
}
