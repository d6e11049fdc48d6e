using System;
using System.Xml.Serialization;
using System.Runtime.InteropServices; 
using System.Runtime.Serialization;
using System.Security;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Envelope area split into the components A_D, A_iu and A_s. The total lives in the base
	/// class's fValue, which is only refreshed by AddUp.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)] //Visual Basic can only access COM classes, which are exposed via IDispatch interface
	[ComVisibleAttribute(true)]
	public class ResultsEnEVA : P0ResultsBaseClass, ISerializable, ICloneable
	{
		private float m_fA_D	= 0.0f;

		/// <summary>
		/// Written with every save so that future readers can tell which field layout the data
		/// uses.
		/// </summary>
		private int m_iSerVersionResultsEnEVA = 10702;

		private float m_fA_iu	= 0.0f;

		private float m_fA_s	= 0.0f;


		public object Clone()
		{
			return CloneThis();
		}

		public ResultsEnEVA CloneThis()
		{
			return new ResultsEnEVA(this);
		}

		/// <summary>
		/// Copy constructor. A null source leaves the areas at their 0 defaults, but the base
		/// constructor still receives null.
		/// </summary>
		public ResultsEnEVA(ResultsEnEVA pExistingObject)
			: base(pExistingObject)
		{
			if (pExistingObject == null) return;

			m_fA_D = pExistingObject.m_fA_D;

			m_fA_iu = pExistingObject.m_fA_iu;

			m_fA_s = pExistingObject.m_fA_s;
	
		}


		public ResultsEnEVA()
		{
			Reset();
		}

		public float fA_D
		{
			get { return m_fA_D; }
			set { m_fA_D = value; }
		}

		public float fA_iu
		{
			get { return m_fA_iu; }
			set { m_fA_iu = value; }
		}

		public float fA_s
		{
			get { return m_fA_s; }
			set { m_fA_s = value; }
		}

		/// <summary>
		/// Sums the area components A_D, A_iu, A_s
		/// </summary>
	    public override void AddUp()
	    {
	        // Example: A_D 120, A_iu 30, A_s 10 give fValue 160. fValue goes stale if a component
	        // changes before this is called again.
	        fValue = m_fA_D + m_fA_iu + m_fA_s;
	    }

		/// <summary>
		/// Resets the outputvalue of this object to zero.
		/// </summary>
		public override void Reset()
		{
			fValue	= 0.0f;
			m_fA_D		= 0.0f;
			m_fA_iu		= 0.0f;
			m_fA_s		= 0.0f;
		}

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		protected ResultsEnEVA(SerializationInfo info, StreamingContext context)
			: base (info, context)
		{
			m_fA_D = (float)info.GetValue("m_fA_D",	typeof(float));
			m_fA_iu = (float)info.GetValue("m_fA_iu",typeof(float));
			m_fA_s = (float)info.GetValue("m_fA_s",	typeof(float));

			// Every loaded object is treated as the current layout, so the next save writes 10702
			// whatever the stream held.
			m_iSerVersionResultsEnEVA = 10702;
		}

		/// <summary>
		/// Achieving the ISerializable interface
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// This method is declared 'new', so it hides the base version instead of overriding
			// it. A caller working through the base type or the interface map may reach the base
			// method instead.
			info.AddValue("m_SerVersionResultsEnEVA",m_iSerVersionResultsEnEVA);
			
			base.GetObjectData(info, context);

			info.AddValue("m_fA_D",	m_fA_D);
			info.AddValue("m_fA_iu",m_fA_iu);
			info.AddValue("m_fA_s",	m_fA_s);
		}
	}
}
