/*
 * Computes daylight supply values for rooflight fenestration systems of a lighting domain and
 * stores them on the system's DaylightArea. Calculate_C_TL_Vers_RL first calls Calculate_D_RB_RL,
 * which sets fD_RB and a penetration class from it. It then looks up fC_TL_Vers from that class,
 * the mapped E_m value and, for sheds, the shed angle and window orientation. Results are written
 * onto p_FS rather than returned.
 */
using DIN18599DataModel;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;

namespace DIN18599P4Calculator
{

	internal class P4DaylightRooflights
	{

		/// <summary>
		/// Supplies the parameter lookups and the event sink; the event sink may be null and is
		/// checked before every use.
		/// </summary>
		internal AdditionalInterfaces theAdditionalInterfaces;

		internal P4DaylightRooflights(AdditionalInterfaces pAdditionalInterfaces)
		{
			theAdditionalInterfaces = pAdditionalInterfaces;
		}

		protected internal void Calculate_C_TL_Vers_RL(DIN18599Building pBuild, P4LightingDomain pLD, P0FenestrationSystem p_FS, float p_fh_Ne, short p_sOrientation, float p_fIncline, float p_fE_m, float p_fk, bool pForEnEV, bool pForEnEV07)
		{

			// Cleared first so the field holds 0 until the lookup at the end assigns it.
			p_FS.DaylightArea.fC_TL_Vers = 0f;
			float p_fgamma_f = 0f;
			short p_sOrientation_neu = p_sOrientation;

			// Only sheds supply an angle and their own window orientation; for every other type
			// the angle stays 0 and the passed orientation is used.
			if (p_FS is P0RoofLightShed)
			{
				p_fgamma_f = ((P0RoofLightShed)p_FS).fgamma_f;
				p_sOrientation_neu = (p_FS as P0RoofLightShed).enumOrientationRoofLightWindow;
			}


			// Must run before the lookup below, because it sets
			// iDaylightPenetrationClassification, which that lookup reads. It receives the passed
			// orientation, not the shed's.
			Calculate_D_RB_RL(pBuild, pLD, p_FS, p_fh_Ne, p_sOrientation, p_fk, pForEnEV, pForEnEV07);

			p_FS.DaylightArea.fC_TL_Vers = theAdditionalInterfaces.theP4MethodParameters.fC_TL_Vers_RL(pLD.strObjectID, p_FS.strObjectID, p_FS.strName, p_sOrientation_neu, p_FS.DaylightArea.iDaylightPenetrationClassification, theAdditionalInterfaces.theP4MethodParameters.MapE_M(p_fE_m), p_fgamma_f);
		}

		protected internal void Calculate_D_RB_RL(DIN18599Building pBuild, P4LightingDomain pLD, P0FenestrationSystem p_FS, float p_fh_Ne, float p_sOrientation, float p_fk, bool pForEnEV, bool pForEnEV07)
		{

			p_FS.DaylightArea.fD_RB = 0f;

			// A reference building in an EnEV calculation ignores an externally given daylight
			// factor and always takes the geometric branch.
			bool enev = pForEnEV && pBuild.IsReferenceBuilding;

			if (!enev && pLD.Daylighting != null && pLD.Daylighting.enumDaylightMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.DaylightingMode.DFExtern)
			{
				// Values below -0.01 raise an error. Any value below 0.0001, including small
				// negatives, is then stored as 0.
				if (pLD.Daylighting.fD_mean_j < -0.01f)
				{
					if (theAdditionalInterfaces.theEvents != null)
					{
						theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pLD.strObjectID, pLD.strName, 29, "P4_Calculator_Error_0005", true);
					}
				}

				if (pLD.Daylighting.fD_mean_j < 0.0001f)
				{
					p_FS.DaylightArea.fD_RB = 0f;
				}
				else
				{
					p_FS.DaylightArea.fD_RB = pLD.Daylighting.fD_mean_j;
				}
			}
			else
			{

				// Each factor defaults to 1, so types other than domes and sheds reduce to
				// transmittance, the three k factors and 1 divided by fA_TL.
				float p_fFactorFormFactor = 1f;

				float p_fFactorArea = 1f;

				float p_FactorFrameStructure = 1f;

				float p_fAreaOpenigsRG = 1f;

				if (p_FS is P0RoofLightDome)
				{
					// Ratio of the two rectangular areas, e.g. 2·2/(4·4) = 0.25.
					p_fFactorArea = ((P0RoofLightDome)p_FS).fa_s * ((P0RoofLightDome)p_FS).fb_s / (((P0RoofLightDome)p_FS).fa_RB * ((P0RoofLightDome)p_FS).fb_RB);

					p_FactorFrameStructure = theAdditionalInterfaces.theP4MethodParameters.feta_R_LB(((P0RoofLightDome)p_FS).fh_s / ((P0RoofLightDome)p_FS).fb_s, ((P0RoofLightDome)p_FS).fa_s / ((P0RoofLightDome)p_FS).fb_s, ((P0RoofLightDome)p_FS).fgamma_w, p_fk);

					p_fAreaOpenigsRG = p_FS.fA;
				}

				if (p_FS is P0RoofLightShed)
				{

					p_fFactorFormFactor = theAdditionalInterfaces.theP4MethodParameters.fD_a(((P0RoofLightShed)p_FS).fgamma_f);

					p_FactorFrameStructure = theAdditionalInterfaces.theP4MethodParameters.feta_R_SD(((P0RoofLightShed)p_FS).fh_g / ((P0RoofLightShed)p_FS).fh_w, ((P0RoofLightShed)p_FS).fgamma_f, ((P0RoofLightShed)p_FS).fgamma_w, p_fk);

					p_fAreaOpenigsRG = p_FS.fA;
				}

				// Defaults from the results parameters; a linked Window overrides all four.
				float p_ftau_D_65_SNA = p_FS.ResultsParameter.ftau_D_65_SNA;

				float p_fk_1 = p_FS.ResultsParameter.fF_F;

				float p_fk_2 = p_FS.ResultsParameter.fF_V;

				float p_fk_3 = p_FS.ResultsParameter.fF_w;

				if (p_FS.Window != null)
				{
					p_ftau_D_65_SNA = p_FS.Window.ftau_D65_SNA;

					p_fk_1 = p_FS.Window.fk_1;

					p_fk_2 = p_FS.Window.fk_2;

					p_fk_3 = p_FS.Window.fk_3;

					if (pForEnEV && pBuild.IsReferenceBuilding)
					{
						// Window glazings (two-pane, triple-pane, sun protection) only raise a warning
						// and keep the window's transmittance. Light bands and light domes get the
						// fixed reference values of EnEV 2007 or EnEV 2009 (pForEnEV07).
						switch (p_FS.Window.enumEnEVGlazingType)
						{
							case (short)EnEVGlazingType.TwoPaneGlazing:
								if (theAdditionalInterfaces.theEvents != null)
								{
									theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, p_FS.strObjectID, p_FS.strName, 43, "EnEV_Warning_0005");
								}
								break;
							case (short)EnEVGlazingType.TripplePaneGlazing:
								if (theAdditionalInterfaces.theEvents != null)
								{
									theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, p_FS.strObjectID, p_FS.strName, 43, "EnEV_Warning_0005");
								}
								break;
							case (short)EnEVGlazingType.SunProtectionGlazing:
								if (theAdditionalInterfaces.theEvents != null)
								{
									theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, p_FS.strObjectID, p_FS.strName, 43, "EnEV_Warning_0005");
								}
								break;
							case (short)EnEVGlazingType.LightBand:
								if (pForEnEV07)
								{
									p_ftau_D_65_SNA = 0.62f;
								}
								else
								{
									p_ftau_D_65_SNA = 0.48f;
								}
								break;
							case (short)EnEVGlazingType.LightDome:
								if (pForEnEV07)
								{
									p_ftau_D_65_SNA = 0.73f;
								}
								else
								{
									p_ftau_D_65_SNA = 0.59f;
								}
								break;

							default:
								break;
						}


					}

				}

				// Example: all factors 1, transmittance 0.6, fA = 10, fA_TL = 100 gives 0.6·10/100
				// = 0.06. An fA_TL of 0 yields an infinite or NaN float instead of an exception.
				p_FS.DaylightArea.fD_RB = p_fFactorFormFactor * p_ftau_D_65_SNA * p_fk_1 * p_fFactorArea * p_fk_2 * p_fk_3 * p_fAreaOpenigsRG / (p_FS.DaylightArea.fA_TL) * p_FactorFrameStructure;
			}

			p_FS.DaylightArea.iDaylightPenetrationClassification = GetClassificationDaylightSupply_RL(p_FS.DaylightArea.fD_RB);
		}


		/// <summary>
		/// Maps the daylight factor to a class: below 0.02 gives 0, below 0.04 gives 1, below 0.07
		/// gives 2, otherwise 3. For example, 0.06 gives class 2. NaN fails every comparison and
		/// gives class 3.
		/// </summary>
		private short GetClassificationDaylightSupply_RL(float pD_mean_j)
		{
			if (pD_mean_j < 0.02f)
			{
				return 0;
			}
			if (pD_mean_j < 0.04f)
			{
				return 1;
			}
			if (pD_mean_j < 0.07f)
			{
				return 2;
			}
			return 3;
		}
	}
}
