/*
 * Ten static, accumulating stopwatches numbered 1 to 10, kept at indices 0 to 9 of shared arrays.
 * START___ stamps a start time and ___STOP adds the time since that stamp to a running total.
 * InitTableauDurees turns the totals into rounded milliseconds per loop, and RazChronos clears
 * everything.
 */
using Microsoft.VisualBasic;
using System;

namespace VELRELIA.DateTime
{
    public class MesChronos
    {
        public const int NB_CHRONOS = 10;

        /// <summary>
        /// Slot 10 exists, but RazChronos and InitTableauDurees touch only slots 0 to 9.
        /// </summary>
        private static TimeSpan[] lstTimespan = new TimeSpan[11];

        private static System.DateTime[] lstDebut = new System.DateTime[11];

        public static int[] lstDuree = new int[11];

        /// <summary>
        /// Clears the static arrays shared by every instance.
        /// </summary>
        public MesChronos()
        {
            checked
            {
                RazChronos();
            }
        }

        public static void RazChronos()
        {
            checked
            {
                int i = 0;
                do
                {
                    lstTimespan[i] = default(TimeSpan);
                    lstDebut[i] = default(System.DateTime);
                    lstDuree[i] = 0;
                    i++;
                }
                while (i <= 9);
            }
        }

        public static void START___(int iNumChrono)
        {
            checked
            {
                lstDebut[iNumChrono - 1] = DateAndTime.Now;
            }
        }

        public static void ___STOP(int iNumChrono)
        {
            checked
            {
                // Adds to the total, so repeated START___/___STOP pairs on one number accumulate.
                lstTimespan[iNumChrono - 1] += DateAndTime.Now - lstDebut[iNumChrono - 1];
            }
        }

        public static int DureeChrono(int iNumChrono)
        {
            checked
            {
                // Recomputes every duration with one loop before reading one.
                MesChronos.InitTableauDurees(1);
                return lstDuree[iNumChrono - 1];
            }
        }

        public static void InitTableauDurees(int iNbBoucles = 1)
        {
            checked
            {
                int i = 0;
                do
                {
                    // Average per loop: 1500 ms over 3 loops gives 500.
                    lstDuree[i] = (int)Math.Round(lstTimespan[i].TotalMilliseconds / (double)iNbBoucles);
                    i++;
                }
                while (i <= 9);
            }
        }
    }
}
