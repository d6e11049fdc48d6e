using BzA_Aantragsbestaetigung_V6;
using System;
using System.Runtime.InteropServices;

namespace TorlaFen
{
	/// <summary>
	/// Creates, writes and validates the loan application confirmation data of a building.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class CreateCertificateBEG23 : ICreateCertificateBEG23
	{
		#region --- locale variables ---
		internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;
		#endregion //locale variables

		#region --- Construction and Destruction ---

		/// <summary>
		/// standard constructor, automatically used by COM
		/// </summary>
		public CreateCertificateBEG23()
		{}
		#endregion //Construction and Destruction

		#region --- public methods interface ICreateCertificateBEG23 ---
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
				// A building whose total final energy is below 0.1 is treated as not calculated,
				// and null is returned instead of a partly filled object.
				if(pBuilding.FinalEnergyHi.TotalFinalEnergy.Q_f_in.fValue<0.1f)
				{
					return null;
				}
				antragsbestaetigung pAntragsbestaetigung = new antragsbestaetigung();

				// The object is filled through the BEG23 transfer helper. It is returned only if
				// this completes without an exception; a failed filling gives null.
				if(!TorlaFen.Utilities.TranferBuildingDataBEG23.InitDatenObject(ref pAntragsbestaetigung,
					pBuilding))
				{
					return null;
				}

				return pAntragsbestaetigung;
			}
			catch(Exception e) 
			{
				// pBuilding is known to be non-null here. The failure is reported with code 42 and
				// then mapped to null, as for invalid input.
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
			// A local copy of the schema is expected at the application base directory plus
			// InputFiles/BEG_KfW_bestaetigungskreditantrag_QNG_V0.8.xsd; the namespace is the KfW one.
			TorlaFen.Utilities.Utilities.ValidateXml(ref valErrors, ref valException,
				"http://www.kfw.de/bestaetigungkreditantrag/external",
				string.Format("{0}{1}{2}",System.AppDomain.CurrentDomain.BaseDirectory,"InputFiles/","BEG_KfW_bestaetigungskreditantrag_QNG_V0.8.xsd"),
				pFilename);
			// Each call replaces the stored detail text, so GetDetailErrors reflects only the most
			// recent validation.
			this.mDetailErrors = valException;

			return valErrors;
		}
		#endregion // of implemented interface ICreateCertificateBEG23
	} // of class
} // of namespace
