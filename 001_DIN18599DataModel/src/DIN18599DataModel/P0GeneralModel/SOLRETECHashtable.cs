using System;
using System.Collections;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Hashtable of the data model: the objects of a building (zones, constructions, windows,
	/// units, circuits ...) are kept under their object ID.
	/// </summary>
	/// <remarks>
	/// <para>
	/// The copy constructor makes a deep copy: every value is cloned (P0BaseClass values through
	/// CloneLeaf, other ICloneable values through Clone), so a copied building does not share its
	/// objects with the source.
	/// </para>
	/// </remarks>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class SOLRETECHashtable : Hashtable, ISerializable
	{
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public SOLRETECHashtable()
			: base()
		{
		}
		/// <summary>
		/// copy constructor (deep copy of the values, the keys are taken over)
		/// </summary>
		public SOLRETECHashtable(SOLRETECHashtable pExistingObject)
			: base()
		{
			if (pExistingObject == null)
				return;
			foreach (DictionaryEntry entry in pExistingObject)
				base.Add(entry.Key, CloneValue(entry.Value));
		}
		#endregion
		#region cloning
		/// <summary>
		/// deep copy of one value of the table
		/// </summary>
		internal static object CloneValue(object pValue)
		{
			if (pValue is P0BaseClass)
				return ((P0BaseClass)pValue).CloneLeaf();
			if (pValue is ICloneable)
				return ((ICloneable)pValue).Clone();
			return pValue;
		}
		#endregion
		#region methods
		/// <summary>
		/// The value under the key; an int gives the value at that position, in the order of Values
		/// (null past the end).
		/// </summary>
		public override object this[object key]
		{
			get
			{
				if (!(key is int))
					return base[key];
				int position = (int)key;
				foreach (object value in base.Values)
					if (position-- == 0)
						return value;
				return null;
			}
		}
		/// <summary>
		/// Adds a value under the given key. Returns false and leaves the table unchanged when the
		/// key is null or already used.
		/// </summary>
		public new bool Add(object key, object value)
		{
			if (key == null || base.ContainsKey(key))
				return false;
			base.Add(key, value);
			return true;
		}
		/// <summary>
		/// Removes the value under the given key. Returns false when the key is not in the table.
		/// </summary>
		public new bool Remove(object key)
		{
			if (key == null || !base.ContainsKey(key))
				return false;
			base.Remove(key);
			return true;
		}
		/// <summary>
		/// Rebuilds the keys from the current object IDs of the values, so a value whose
		/// strObjectID was changed after it was stored can be found under its new ID again.
		/// Values that are no P0BaseClass keep their key.
		/// </summary>
		public void SanitizeKeys()
		{
			ArrayList entries = new ArrayList();
			foreach (DictionaryEntry entry in this)
				entries.Add(entry);
			base.Clear();
			foreach (DictionaryEntry entry in entries)
			{
				object key = entry.Key;
				if (entry.Value is P0BaseClass && ((P0BaseClass)entry.Value).strObjectID != null)
					key = ((P0BaseClass)entry.Value).strObjectID;
				this.Add(key, entry.Value);
			}
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected SOLRETECHashtable(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
		}
		#endregion
	}

	/// <summary>
	/// ArrayList of the data model (lists of distributions, emissions, generators ...).
	/// </summary>
	/// <remarks>
	/// <para>
	/// The copy constructor makes a deep copy of the elements like SOLRETECHashtable.
	/// </para>
	/// </remarks>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class SOLRETECArrayList : ArrayList
	{
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public SOLRETECArrayList()
			: base()
		{
		}
		/// <summary>
		/// copy constructor (deep copy of the elements)
		/// </summary>
		public SOLRETECArrayList(SOLRETECArrayList pExistingObject)
			: base()
		{
			if (pExistingObject == null)
				return;
			foreach (object element in pExistingObject)
				base.Add(SOLRETECHashtable.CloneValue(element));
		}
		/// <summary>
		/// Adds an element. Returns false and leaves the list unchanged for null or for an object
		/// of the data model whose ID is already in the list.
		/// </summary>
		public new bool Add(object value)
		{
			if (value == null)
				return false;
			if (value is P0BaseClass)
			{
				foreach (object element in this)
				{
					if (element is P0BaseClass && ((P0BaseClass)element).strObjectID == ((P0BaseClass)value).strObjectID)
						return false;
				}
			}
			base.Add(value);
			return true;
		}
	}
}
