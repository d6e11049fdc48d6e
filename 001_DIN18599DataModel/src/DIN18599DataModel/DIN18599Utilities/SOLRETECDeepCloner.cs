using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace DIN18599DataModel.DIN18599Utilities
{
	////////////////////////////////
	/// SOLRETECDeepCloner
	public class SOLRETECDeepCloner
	{
	    public virtual SOLRETECDeepCloner DeepClone()
	    {
	        // Every field is first copied shallowly. Only public fields whose current value is a
	        // SOLRETECDeepCloner are then replaced by their own deep clone. Private fields, arrays
	        // and other references stay shared with the original.
	        SOLRETECDeepCloner copy=(SOLRETECDeepCloner)this.MemberwiseClone();
	    	Type copyType=copy.GetType();
	        // GetFields() without binding flags returns only the public fields of the runtime
	        // type, including inherited ones.
	        System.Reflection.FieldInfo[] fields=copyType.GetFields();

	        foreach(System.Reflection.FieldInfo field in fields) {
	            object o=field.GetValue(this);
	            // The objects reached through public fields must not form a cycle, or the
	            // recursion never ends.
	            if(o is SOLRETECDeepCloner) {
	                SOLRETECDeepCloner p=(SOLRETECDeepCloner)o;
	                SOLRETECDeepCloner clone=p.DeepClone(); field.SetValue(copy, clone);
	            }
	        }
	        return (copy);
	    }//public SOLRETECDeepCloner DeepClone()
	}//public class SOLRETECDeepCloner

	[Serializable, ComVisibleAttribute(true)]
	public class s20DPoint
	{
		public float fx;
		public float fy;
		public s20DPoint()
		{
		}//public s20DPoint()
		/// <param name="px"></param>
		/// <param name="py"></param>
		public s20DPoint(float px, float py)
		{
			fx = px;
			fy = py;
		}//public s20DPoint(float px, float py)
	}//public class s20DPoint

	[Serializable, ComVisibleAttribute(true)]
	public class s21DPoint
	{
		/// <summary>
		/// Both fields are ignored by XmlSerializer, so an s21DPoint is written as an empty
		/// element. s20DPoint keeps its fields.
		/// </summary>
		[XmlIgnore()]
		public float fx;
		[XmlIgnore()]
		public float fy;
		
		public s21DPoint()
		{
		}//public s21DPoint()
		/// <param name="px"></param>
		/// <param name="py"></param>
		public s21DPoint(float px, float py)
		{
			fx = px;
			fy = py;
		}
	}//public class s21DPoint

	[Serializable, ComVisibleAttribute(true)]
	public class s22DPoint
	{
		[XmlIgnore()]
		public float fx;

		[XmlIgnore()]
		public s21DPoint[] fy = new s21DPoint[] { }; // default value
		public s22DPoint()
		{
		}//public s22DPoint()
		/// <param name="px"></param>
		/// <param name="py"></param>
		public s22DPoint(float px, s21DPoint[] py)
		{
			fx = px;
			fy = py;
		}//public s22DPoint(float px, s21DPoint[] py)
	}//public class s22DPoint
	[Serializable, ComVisibleAttribute(true)]
	public class s2xDPoint
	{
		[XmlIgnore()]
		public float fx;
		[XmlIgnore()]
		public float[] fy = new float[] { }; //Default value

		public s2xDPoint()
		{
		}//public s2xDPoint()
		/// <param name="px"></param>
		/// <param name="py"></param>
		public s2xDPoint(float px, float[] py)
		{
			this.fx = px;
			this.fy = py;
		}//public s2xDPoint(float px, float[] py)
	}//public class s2xDPoint
}//namespace DIN18599DataModel.DIN18599Utilities
