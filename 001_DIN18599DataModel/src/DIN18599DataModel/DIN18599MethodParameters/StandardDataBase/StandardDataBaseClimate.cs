using System;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using Orientations = DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>latitude of the reference location Potsdam [°]</summary>
        private const double PotsdamLatitude = 52.38;
        /// <summary>ground reflectance for the irradiance on tilted surfaces</summary>
        private const double GroundReflectance = 0.2;
        /// <summary>mid-month days of the year (Klein)</summary>
        private static readonly int[] s_MidMonthDays = { 17, 47, 75, 105, 135, 162, 198, 228, 258, 288, 318, 344 };
        /// <summary>incline of P0Enums.Inclines 0°, 30°, 45°, 60°, 90°</summary>
        private static readonly double[] s_Inclines = { 0, 30, 45, 60, 90 };

        /// <summary>
        /// The reference climate "c_RefClimate_Dtl" (Potsdam) of DIN V 18599-10.
        /// Monthly mean outside temperature and horizontal global irradiance: DIN V 18599-10
        /// Tabelle 8 (reference climate Germany, as DIN V 4108-6 Tabelle D.5). Design outside
        /// temperatures: DIN V 18599-10 (heating -12 °C; cooling design days July and September).
        /// The irradiance on the other orientations and inclines is derived from the horizontal
        /// values (isotropic sky, diffuse share after Erbs, ground reflectance 0.2, 52.38° N); the
        /// July/September maxima are the peak of the mean day of the month. Wind speed and PV
        /// hours stay 0 (not in this table).
        /// </summary>
        private static P10ClimaticZone BuildReferenceClimate()
        {
            P10ClimaticZone climate = new P10ClimaticZone("c_RefClimate_Dtl", "Referenzklima Deutschland (Potsdam)");
            climate.OutsideTemperatures = new P0MonthlyValue(new float[] { -1.3f, 0.6f, 4.1f, 9.5f, 12.9f, 15.7f, 18.0f, 18.3f, 14.4f, 9.1f, 4.7f, 1.3f });
            float[] horizontal = { 33f, 52f, 82f, 190f, 211f, 256f, 255f, 179f, 135f, 75f, 39f, 22f };
            climate.Dimensioning_Heating = new P10DimensioningCondition(-12.0f);
            climate.Dimensioning_Cooling_July = new P10DimensioningCondition(27.0f);
            climate.Dimensioning_Cooling_September = new P10DimensioningCondition(22.0f);

            int orientations = Enum.GetValues(typeof(Orientations)).Length;
            float[][][] radiation = new float[orientations][][];
            float[][] maxJuly = new float[orientations][];
            float[][] maxSeptember = new float[orientations][];
            for (int o = 0; o < orientations; o++)
            {
                double? azimuth = Azimuth((Orientations)o);
                radiation[o] = new float[s_Inclines.Length][];
                maxJuly[o] = new float[s_Inclines.Length];
                maxSeptember[o] = new float[s_Inclines.Length];
                for (int i = 0; i < s_Inclines.Length; i++)
                {
                    // Horizontal (and orientations without a direction) only hold the 0° class.
                    double incline = azimuth.HasValue ? s_Inclines[i] : 0;
                    radiation[o][i] = new float[12];
                    for (int m = 0; m < 12; m++)
                    {
                        float peak;
                        radiation[o][i][m] = TiltedIrradiance(horizontal[m], s_MidMonthDays[m], incline, azimuth ?? 0, out peak);
                        if (m == 6) maxJuly[o][i] = peak;
                        if (m == 8) maxSeptember[o][i] = peak;
                    }
                }
            }
            climate.Radiation = radiation;
            climate.MaxRadiationJuly = maxJuly;
            climate.MaxRadiationSeptember = maxSeptember;
            return climate;
        }

        /// <summary>Surface azimuth [°] (south 0, west +90); null for surfaces without a direction.</summary>
        private static double? Azimuth(Orientations pOrientation)
        {
            switch (pOrientation)
            {
                case Orientations.South: return 0;
                case Orientations.SouthWest: return 45;
                case Orientations.West: return 90;
                case Orientations.NorthWest: return 135;
                case Orientations.North: return 180;
                case Orientations.NorthEast: return -135;
                case Orientations.East: return -90;
                case Orientations.SouthEast: return -45;
                default: return null;
            }
        }

        /// <summary>
        /// Monthly mean irradiance [W/m²] on a tilted surface from the monthly mean horizontal global
        /// irradiance, integrated over the mean day in steps of 6 minutes; pPeak is the highest
        /// irradiance on the surface during that day, pHourly (if given) gets the mean of each
        /// hour of solar time (index 0 the hour from 0 to 1 h).
        /// </summary>
        private static float TiltedIrradiance(float pHorizontal, int pDay, double pIncline, double pAzimuth, out float pPeak, float[] pHourly = null)
        {
            double rad = Math.PI / 180.0;
            double phi = PotsdamLatitude * rad, beta = pIncline * rad, gamma = pAzimuth * rad;
            double delta = 23.45 * rad * Math.Sin(2 * Math.PI * (284 + pDay) / 365.0);
            double omegaS = Math.Acos(Math.Max(-1.0, Math.Min(1.0, -Math.Tan(phi) * Math.Tan(delta))));
            // extraterrestrial daily mean irradiance on a horizontal surface [W/m²]
            double h0 = 1367.0 / Math.PI * (1 + 0.033 * Math.Cos(2 * Math.PI * pDay / 365.0))
                * (Math.Cos(phi) * Math.Cos(delta) * Math.Sin(omegaS) + omegaS * Math.Sin(phi) * Math.Sin(delta));
            double kT = Math.Min(0.8, pHorizontal / h0);
            double diffuseShare = omegaS <= 81.4 * rad
                ? 1.391 - 3.560 * kT + 4.189 * kT * kT - 2.137 * kT * kT * kT
                : 1.311 - 3.022 * kT + 3.427 * kT * kT - 1.821 * kT * kT * kT;
            double diffuse = pHorizontal * diffuseShare;
            double beam = pHorizontal - diffuse;

            double sumZenith = 0, sumSurface = 0, peak = 0;
            const int steps = 240;
            double[] cosZenith = new double[steps], cosSurface = new double[steps];
            for (int s = 0; s < steps; s++)
            {
                double omega = -Math.PI + (s + 0.5) * 2 * Math.PI / steps;
                cosZenith[s] = Math.Sin(phi) * Math.Sin(delta) + Math.Cos(phi) * Math.Cos(delta) * Math.Cos(omega);
                if (cosZenith[s] <= 0) continue;
                cosSurface[s] = Math.Max(0.0, Math.Sin(delta) * Math.Sin(phi) * Math.Cos(beta)
                    - Math.Sin(delta) * Math.Cos(phi) * Math.Sin(beta) * Math.Cos(gamma)
                    + Math.Cos(delta) * Math.Cos(phi) * Math.Cos(beta) * Math.Cos(omega)
                    + Math.Cos(delta) * Math.Sin(phi) * Math.Sin(beta) * Math.Cos(gamma) * Math.Cos(omega)
                    + Math.Cos(delta) * Math.Sin(beta) * Math.Sin(gamma) * Math.Sin(omega));
                sumZenith += cosZenith[s];
                sumSurface += cosSurface[s];
            }
            double skyView = (1 + Math.Cos(beta)) / 2, groundView = (1 - Math.Cos(beta)) / 2;
            double tilted = beam * (sumZenith > 0 ? sumSurface / sumZenith : 0) + diffuse * skyView + pHorizontal * GroundReflectance * groundView;
            // The day's energy is spread over the daylight steps in proportion to cos(zenith).
            for (int s = 0; s < steps && sumZenith > 0; s++)
            {
                if (cosZenith[s] <= 0) continue;
                double scale = steps / sumZenith;
                double value = beam * scale * cosSurface[s] + (diffuse * skyView + pHorizontal * GroundReflectance * groundView) * scale * cosZenith[s];
                peak = Math.Max(peak, value);
                if (pHourly != null) pHourly[s * 24 / steps] += (float)(value * 24 / steps);
            }
            pPeak = (float)Math.Round(peak, 0);
            return (float)Math.Round(tilted, 1);
        }
    }
}
