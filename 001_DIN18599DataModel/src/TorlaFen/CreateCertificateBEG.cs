using BEG_KfW_antragsbestaetigung;
using System;
using System.Runtime.InteropServices;

namespace TorlaFen
{
	/// <summary>
	/// Creates, writes and validates the loan application confirmation data of a building.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class CreateCertificateBEG : ICreateCertificateBEG
	{
		#region --- locale variables ---
		internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;
		#endregion //locale variables

		#region --- Construction and Destruction ---

		/// <summary>
		/// standard constructor, automatically used by COM
		/// </summary>
		public CreateCertificateBEG()
		{}
		#endregion //Construction and Destruction

		#region --- public methods interface ICreateCertificateBEG ---
		/// <summary>
		/// Creates a Bestaetigung data object itself.
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <returns></returns>
		public antragsbestaetigung CreateCertificateDataObjectFromBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			try
			{
				if(pBuilding==null)
				{
					return null;
				}
				this.theAdditionalInterfaces = pBuilding.AdditionalInterfaces;
				// A building whose total final energy is below 0.1 counts as not yet calculated,
				// so no confirmation object is built and null is returned, as for a missing
				// building.
				if(pBuilding.FinalEnergyHi.TotalFinalEnergy.Q_f_in.fValue<0.1f)
				{
					return null;
				}
				antragsbestaetigung pAntragsbestaetigung = new antragsbestaetigung();

				// InitDatenObject fills the new object from the building. The object is returned
				// only if this step completes without an exception; a failed filling gives null.
				if(!TorlaFen.Utilities.TranferBuildingDataBEG.InitDatenObject(ref pAntragsbestaetigung,
					pBuilding))
				{
					return null;
				}

				return pAntragsbestaetigung;
			}
			catch(Exception e) 
			{
				// pBuilding is not null here because the null case returned earlier. The error is
				// raised through the event interface with code 42, and null is returned, so
				// callers get the same result as for an unusable building.
				this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pBuilding.strObjectID, pBuilding.strName,
					42, "general_error_0001",
					e.ToString()+" "+e.StackTrace, false);
				return null;
			}
		}

		private string mDetailErrors = "";
		public string GetDetailErrors()
		{
			return this.mDetailErrors;
		}
		
		/// <summary>
		/// Writes certificate data xml file. 
		/// </summary>
		/// <param name="pDataObject">pDataObject is on IN !!!</param>
		/// <returns>true if success</returns>
		public bool WriteCertificateXML(antragsbestaetigung pDataObject, string pFilename)
		{
			bool isOK = TorlaFen.Utilities.Utilities.WriteXmlFile(pFilename, pDataObject);
			return isOK;
		}

		/// <summary>
		/// Validates a certificate data xml file. 
		/// </summary>
		/// <param name="pFilename">full path to certificate data xml file</param>
		/// <returns>all validation errors or empty string((if not)</returns>
		public string ValidateCertificateXml(string pFilename)
		{
			string valErrors = "";
			string valException = "";
			// The schema is given by its namespace and by a local copy. The local path is
			// the application base directory plus InputFiles, so antragsbestaetigung.xsd must be
			// deployed there.
			TorlaFen.Utilities.Utilities.ValidateXml(ref valErrors, ref valException,
				"http://www.kfw.de/bestaetigungkreditantrag/external",
				string.Format("{0}{1}{2}",System.AppDomain.CurrentDomain.BaseDirectory,"InputFiles/","antragsbestaetigung.xsd"),
				pFilename);
			// This overwrites the previous detail text. GetDetailErrors therefore reports only the
			// last validation and is empty before the first one.
			this.mDetailErrors = valException;

			return valErrors;
		}
		#endregion // of implemented interface ICreateCertificateBEG
	} // of class
} // of namespace
