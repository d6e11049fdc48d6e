/*
 * Turns one year of hourly outdoor temperatures into monthly temperature statistics on the given
 * climate object. The hourly values are first spread linearly over 10‑minute steps, and the
 * extremes are tracked along the way. Each step is then rounded to a whole degree and counted per
 * month and degree. Those counts become hours and Kelvin‑hours for four temperature classes, a
 * per‑degree monthly hours table, and the list of degrees covered. The errors go through the
 * events object held by the class.
 */
using System;
using System.Collections.Generic;
using DIN18599DataModel;
using BeldeRen;
using Utilities = DIN18599DataModel.DIN18599Utilities.Utilities;
using P10ClimaticZoneHeatPumpData = DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZoneHeatPumpData;

namespace SyraTia.P58Calculator2018
{
    public class P58Calc2018AppB
    {
        /// <summary>
        /// Supplies the events object used to report a wrong input length.
        /// </summary>
        internal AdditionalInterfaces additionalInterfaces;

        public P58Calc2018AppB(AdditionalInterfaces pAdditionalInterfaces)
        {
            additionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Writes HoursPerMonthAndTemperatureClass, KelvinHoursPerMonthAndTemperatureClass,
        /// HourlyTemperatures, Temperatures and HoursPerMonthAndTemperature on pClimate, replacing
        /// any arrays already there.
        /// </summary>
        public void PrepareWeatherDataFromTry(float[] pWDS, P10ClimaticZoneHeatPumpData pClimate)
        {
            if (pWDS.GetLength(0) != 24 * 365)
            {
                additionalInterfaces.theEvents.TriggerError(31, "P58_Calculator_Error_0001", 
                    "Es werden 8760 Temperaturen benötigt (365*24).", true);
            }
            //Temperaturen vorbereiten
            //10 Minutentemperaturen permanent (lineare Verteilung)
            //"rundungseffekt" in der die Messpunkte sind (wir stellen den Rundungseffekt später her.)
            float[] lTemperaturen10m = new float[24 * 10 * 365 + 1];
            float lTemperaturMaxAbs;
            float lTemperaturMinAbs;
            lTemperaturMinAbs = lTemperaturMaxAbs = pWDS[0];
            // Index 0 is a seed equal to the first hourly value, so the first hour's ten steps all
            // equal pWDS[0]; the array holds 87601 entries.
            lTemperaturen10m[0] = pWDS[0];

            for (int hour = 0; hour < 24 * 365; hour++)
            {
                for (int tenMinute = 1; tenMinute <= 10; tenMinute++)
                {
                    float hourlyNow = lTemperaturen10m[hour * 10];//noch die temperatur der letzten stunde
                    float hourlyNext = pWDS[hour]; //jetzt die neue temperatur der Stunde

                    // Step h*10+k moves k tenths of the way from the previous hour's value toward
                    // pWDS[hour], e.g. 2.0 to 3.0 gives 2.1, 2.2, … 3.0.
                    lTemperaturen10m[hour * 10 + tenMinute] = (float)Math.Round(hourlyNow + (tenMinute / 10f) * (hourlyNext - hourlyNow), 3);
                } 

                lTemperaturMinAbs = Math.Min(lTemperaturMinAbs, pWDS[hour]);
                lTemperaturMaxAbs = Math.Max(lTemperaturMaxAbs, pWDS[hour]);
            }

            // Adding 0.49999 and flooring rounds a .5 down, e.g. -2.5 gives -3 and 2.5 gives 2;
            // the per‑step rounding below uses the same form.
            int lMinTemp = (int)Math.Floor(lTemperaturMinAbs + 0.49999f);
            // Math.Round rounds midpoints to the even neighbour, e.g. 3.5 gives 4 and 2.5 gives 2.
            int lMaxTemp = (int)Math.Round(lTemperaturMaxAbs);

            //prepare
            int[,] stunden = new int[12, lMaxTemp - lMinTemp + 1];   //hours
            short lMonth = 0;
            short lMonthCount = 0;
            Utilities.GetDaysPerMonth();

            List<int> hourlyTemptureround = new List<int>();

            // Starts at 1, so the seed at index 0 is not counted; this leaves exactly 87600 steps.
            for (int t10Min = 1; t10Min <= 365 * 24 * 10; t10Min++)
            {

                lMonthCount++;
                // A month has days*240 steps, e.g. January with 31 days ends after 7440 steps; the
                // count then restarts at 1 in the next month.
                if (lMonthCount > Utilities.GetDaysPerMonth()[lMonth] * 24 * 10)
                {
                    lMonth++;
                    lMonthCount = 1;
                }

                //nach fallunterscheidung liste daraus machen
                int lTemperaturGerundet = (int)Math.Floor(lTemperaturen10m[t10Min] + 0.49999f);

                hourlyTemptureround.Add(lTemperaturGerundet);

                // Counts are in 10‑minute steps; the index is offset by lMinTemp so the lowest
                // degree is column 0.
                stunden[lMonth, lTemperaturGerundet - lMinTemp]++;

            }

            pClimate.HoursPerMonthAndTemperatureClass = new float[4][];
            pClimate.KelvinHoursPerMonthAndTemperatureClass = new float[4][];
            for (int i = 0; i < 4; i++)
            {
                pClimate.HoursPerMonthAndTemperatureClass[i] = new float[12];
                pClimate.KelvinHoursPerMonthAndTemperatureClass[i] = new float[12];
            }

            for (int lMonat = 0; lMonat < 12; lMonat++)
            {
                for (int lTKlasse = 0; lTKlasse < 4; lTKlasse++)
                {

                    for (int lTemperatur = lMinTemp; lTemperatur <= lMaxTemp; lTemperatur++)
                    {
                        bool lIsNow = false;
                        bool lZur2Haelfte = false;
                        // Class 0 is at most -3 °C, class 1 is -2 to 4, class 2 is 5 to 14, and
                        // class 3 is 16 and up; 15 °C is split between classes 2 and 3.
                        switch (lTKlasse)
                        {
                            case 0: //<=-3;
                                lIsNow = (lTemperatur <= -3);
                                break;
                            case 1: //-2=<temp<5
                                lIsNow = (lTemperatur <= 4) && (lTemperatur >= -2);
                                break;
                            case 2:
                                lIsNow = (lTemperatur < 15) && (lTemperatur >= 5);
                                lZur2Haelfte = (lTemperatur == 15);
                                break;
                            case 3:
                                lZur2Haelfte = (lTemperatur == 15);
                                lIsNow = (lTemperatur >= 16);
                                break;
                        }
                        if (lIsNow)
                        {
                            // Dividing by 10 turns steps into hours, e.g. 30 steps at 0 °C gives 3
                            // hours and 3*20 = 60 Kelvin‑hours below 20 °C.
                            pClimate.HoursPerMonthAndTemperatureClass[lTKlasse][lMonat] += stunden[lMonat, lTemperatur - lMinTemp] / 10f;
                            pClimate.KelvinHoursPerMonthAndTemperatureClass[lTKlasse][lMonat] += (stunden[lMonat, lTemperatur - lMinTemp] * Math.Max(20 - lTemperatur, 0)) / 10f;
                        }
                        if (lZur2Haelfte)
                        {
                            // Half of the 15 °C steps go to each of the two classes, e.g. 40 steps
                            // give 2 hours and 10 Kelvin‑hours to each class.
                            pClimate.HoursPerMonthAndTemperatureClass[lTKlasse][lMonat] += stunden[lMonat, lTemperatur - lMinTemp] / 20f;
                            pClimate.KelvinHoursPerMonthAndTemperatureClass[lTKlasse][lMonat] += (stunden[lMonat, lTemperatur - lMinTemp] * Math.Max(20 - lTemperatur, 0)) / 20f;
                        }

                    }
                }
            }

            //Stunden 
            lMonth = 0;
            // Stores the 10‑minute series, including the seed at index 0, not one value per hour.
            pClimate.HourlyTemperatures = lTemperaturen10m;
            pClimate.Temperatures = new float[lMaxTemp - lMinTemp + 1];
            for (int t = 0; t < pClimate.Temperatures.Length; t++)
            {
                pClimate.Temperatures[t] = lMinTemp + t;
            }

            pClimate.HoursPerMonthAndTemperature = new float[lMaxTemp - lMinTemp + 1][];
            for (int t = 0; t < lMaxTemp - lMinTemp + 1; t++)
            {
                pClimate.HoursPerMonthAndTemperature[t] = new float[12];

            }

            for (; lMonth < 12; lMonth++)
            {
                for (int lTemperatur = lMinTemp; lTemperatur <= lMaxTemp; lTemperatur++)
                {
                    // Rows are degrees and columns are months; this is the transpose of stunden,
                    // converted to hours.
                    pClimate.HoursPerMonthAndTemperature[lTemperatur - lMinTemp][lMonth] = stunden[lMonth, lTemperatur - lMinTemp] / 10f;
                }
            }

        }

    }
}
