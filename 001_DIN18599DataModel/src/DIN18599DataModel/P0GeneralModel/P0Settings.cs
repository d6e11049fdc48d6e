using System;
using System.Runtime.Serialization;
using DIN18599DataModel.DIN18599Utilities;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Settings object to control certain aspects of the PINI class
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class P0Settings : System.Runtime.Serialization.ISerializable, System.ICloneable
	{
		#region "Custom functions"
		#endregion

		/// <summary>
		/// Written on save, but the deserializer reads the value without acting on it, so it does
		/// not yet select any reading path.
		/// </summary>
		private int m_SerVersionP0Settings = 20000; // for write permanent when using c# serialization

		#region Attributes and Properties
		/// <summary>
		/// Defaults to false for new objects; the copy constructor and deserialization take it over
		/// from their source.
		/// </summary>
		private bool b_UseCopyConstructorForCloning = false;
		public bool UseCopyConstructorForCloning
		{
			get { return b_UseCopyConstructorForCloning; }
			set { b_UseCopyConstructorForCloning = value; }
		}
		#endregion

		#region Copy constructor & clone constructor
		/// <summary>
		/// Interface method ICloneable
		/// </summary>
		/// <returns>Clone of this</returns>
		public object Clone()
		{
			return CloneThis();
		}
		
		/// <summary>
		/// class-specific cloning method
		/// </summary>
		/// <returns></returns>
		public P0Settings CloneThis()
		{
			return new P0Settings(this);
		}
		#endregion

		/// <summary>
		/// Main copy constructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P0Settings(P0Settings pExistingObject)
		{
			// With a null source the settings keep their defaults instead of throwing.
			if(pExistingObject == null)
				return;

			UseCopyConstructorForCloning = pExistingObject.UseCopyConstructorForCloning;
		}

		/// <summary>
		/// Constructor
		/// </summary>
		public P0Settings()
        {
		}

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		protected P0Settings(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
		{
			// The key must be present or GetInt32 throws; the value itself is then ignored.
			int iDummy = info.GetInt32("m_SerVersionP0Settings");

			// Read without a version check, so every saved settings block must contain this key.
			UseCopyConstructorForCloning = info.GetBoolean("UseCopyConstructorForCloning");
		}


		/// <summary>
		/// Interface method of ISerializable
		/// The caller of this method checks permission thus no attributes are needed.
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		public void GetObjectData
			(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
		{
			// save version of this class
			info.AddValue("m_SerVersionP0Settings", m_SerVersionP0Settings);

			// write values
			info.AddValue("UseCopyConstructorForCloning", UseCopyConstructorForCloning);
			
		}
	}
}
