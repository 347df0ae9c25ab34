/*
 * Static date helpers plus a nested timer. Chrono measures elapsed milliseconds from
 * Environment.TickCount and separately arms and detects timeouts against DureeEnSeconde. The
 * static methods cover ages, weekday and week arithmetic, an Easter-based holiday list, quarters,
 * minute slots and weekday counts. GetFirstDayFromWeek relies on GetDayOfWeek's Monday = 1 to
 * Sunday = 7 numbering, and IsJourFerie rebuilds the list from GetJoursFerie on every call.
 * Several methods build day-first date strings and parse them with the current culture, so they
 * expect a culture that reads dd/MM order.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Globalization;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace VELRELIA.DateTime
{
    public class DateTime
    {
        /// <summary>
        /// Keeps two independent tick marks per instance: _ChronoTick, set by StartChrono, and
        /// m_DntMTimeOut, used only by IfTimeOut; DureeEnSeconde is the limit for both
        /// GetTempsRestant and IfTimeOut.
        /// </summary>
        public class Chrono
        {
            protected int _ChronoTick;

            protected int _DureeEnSeconde;

            public int DureeEnSeconde
            {
                get
                {
                    return this._DureeEnSeconde;
                }
                set
                {
                    this._DureeEnSeconde = value;
                }
            }

            public void StartChrono()
            {
                this._ChronoTick = Environment.TickCount;
            }

            public int GetChronoTick()
            {
                checked
                {
                    int result;
                    try
                    {
                        // If this checked subtraction overflows, the catch makes the result 0.
                        result = Environment.TickCount - this._ChronoTick;
                    }
                    catch (Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        result = 0;
                        ProjectData.ClearProjectError();
                    }
                    return result;
                }
            }

            public double GetTempsRestant()
            {
                checked
                {
                    double result;
                    try
                    {
                        // Floors elapsed milliseconds to whole seconds before subtracting: with
                        // DureeEnSeconde 30 and 12700 ms elapsed, 30 - 12 = 18. The result goes
                        // negative once the duration has passed.
                        result = (double)this._DureeEnSeconde - Conversion.Int((double)Math.Abs(checked(this._ChronoTick - Environment.TickCount)) / 1000.0);
                    }
                    catch (Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        result = 0.0;
                        ProjectData.ClearProjectError();
                    }
                    return result;
                }
            }

            /// <summary>
            /// Zero means not armed.
            /// </summary>
            private int m_DntMTimeOut;

            /// <summary>
            /// Meant to be polled: the first call arms the timer and returns false, and later calls
            /// return false until DureeEnSeconde seconds have passed. The call after that point
            /// returns true once and disarms, so the next call re-arms the timer.
            /// </summary>
            public bool IfTimeOut()
            {
                checked
                {
                    bool result;
                    try
                    {
                        if (this.m_DntMTimeOut == 0)
                        {
                            this.m_DntMTimeOut = Environment.TickCount;
                        }
                        else
                        {
                            if ((double)(Environment.TickCount - this.m_DntMTimeOut) / 1000.0 >= (double)this._DureeEnSeconde)
                            {
                                this.m_DntMTimeOut = 0;
                                result = true;
                                return result;
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        result = false;
                        ProjectData.ClearProjectError();
                        return result;
                    }
                    result = false;
                    return result;
                }
            }
        }

        /// <summary>
        /// Uses today's local date and subtracts one from the year difference while this year's
        /// birthday is still ahead. A later birth month does this, and so does a birth day of 15
        /// against today's 10 in the same month.
        /// </summary>
        public static int GetAge(System.DateTime DateNaissance)
        {
            checked
            {
                System.DateTime aujourdhui = DateAndTime.Today;
                int age = aujourdhui.Year - DateNaissance.Year;
                if (DateNaissance.Month == aujourdhui.Month)
                {
                    if (DateNaissance.Day > aujourdhui.Day)
                    {
                        age--;
                    }
                }
                else if (DateNaissance.Month > aujourdhui.Month)
                {
                    age--;
                }
                return age;
            }
        }

        /// <summary>
        /// Latest date on or before dtReference that falls on jour, with the time removed. From a
        /// Wednesday (3) to Friday (5): 5 - 3 - 7 = -5 days. From a Friday to Monday (1): -4 days.
        /// The same weekday gives 0.
        /// </summary>
        public static System.DateTime GetDernierLMMJVSD(System.DateTime dtReference, DayOfWeek jour)
        {
            System.DateTime result = default(System.DateTime);
            if (dtReference.DayOfWeek < jour)
            {
                result = dtReference.AddDays((double)(checked(unchecked((int)jour) - (int)dtReference.DayOfWeek) - 7));
            }
            else
            {
                result = dtReference.AddDays((double)(checked(unchecked((int)jour) - (int)dtReference.DayOfWeek)));
            }
            return result.Date;
        }

        public static int GetWeekOfYear(System.DateTime TheDate, DayOfWeek FirstDayOfWeek = DayOfWeek.Monday)
        {
            GregorianCalendar gregorianCalendar = new GregorianCalendar();
            // With CalendarWeekRule.FirstDay, week 1 is the week holding 1 January, however short,
            // and each later week starts on FirstDayOfWeek.
            int weekOfYear = gregorianCalendar.GetWeekOfYear(TheDate, CalendarWeekRule.FirstDay, FirstDayOfWeek);
            gregorianCalendar = null;
            return weekOfYear;
        }

        public static System.DateTime GetFirstDayFromWeek(int WeekNumber, int Annee, DayOfWeek FirstDayOfWeek = DayOfWeek.Monday)
        {
            checked
            {
                System.DateTime result;
                System.DateTime premierJanvier = new System.DateTime(Annee, 1, 1);
                // If 1 January is a Thursday (4), week 1 with Monday (1) gives 0 - 4 + 1 = -3, the
                // Monday in the previous December; week 2 gives +4.
                result = premierJanvier.AddDays((double)(7 * (WeekNumber - 1) - VELRELIA.DateTime.DateTime.GetDayOfWeek(premierJanvier) + (int)FirstDayOfWeek));
                return result;
            }
        }

        public static System.DateTime GetFirstDayFromWeek(System.DateTime TheDate, DayOfWeek FirstDayOfWeek = DayOfWeek.Monday)
        {
            checked
            {
                // Uses .NET weekday numbers (Sunday = 0), so a Sunday with Monday as first day
                // moves forward one day. The round trip through a short date string drops the
                // time.
                return Conversions.ToDate(TheDate.AddDays((double)FirstDayOfWeek - (double)TheDate.DayOfWeek).ToShortDateString());
            }
        }

        public static System.DateTime[] GetJoursFerie(int Annee)
        {
            checked
            {
                System.DateTime dtPaques = default(System.DateTime);
                // Integer computation of Easter Sunday; every division truncates.
                int nombreOr = Annee % 19;
                int siecle = Annee / 100;
                int epacte = (siecle - siecle / 4 - (8 * siecle + 13) / 25 + 19 * nombreOr + 15) % 30;
                // lune equals epacte, except that 29 becomes 28, and 28 becomes 27 when nombreOr
                // is above 10.
                int lune = epacte - epacte / 28 * (1 - epacte / 28 * (int)Math.Round((double)(29 / (epacte + 1)) * (double)((21 - nombreOr) / 11)));
                int jourSemaine = (Annee + Annee / 4 + lune + 2 - siecle + siecle / 4) % 7;
                int decalage = lune - jourSemaine;
                // decalage 3 gives mois 3 + 43/44 = 3 and jour 31, i.e. 31 March. decalage 10
                // gives mois 4 and jour 10 + 28 - 31 = 7, i.e. 7 April.
                int mois = 3 + (decalage + 40) / 44;
                int jour = decalage + 28 - 31 * (mois / 4);
                // This parse sits outside the try, so its failure is not rewrapped.
                dtPaques = Convert.ToDateTime(jour + "/" + mois + "/" + Annee);
                // Easter Monday is Easter + 1, Ascension is Easter + 39 and Pentecost Sunday is
                // Easter + 49; the other slots are fixed day/month dates.
                System.DateTime[] array = new System.DateTime[12];
                try
                {
                    array[0] = Convert.ToDateTime("01/01/" + Annee);
                    array[1] = dtPaques;
                    array[2] = dtPaques.AddDays(1.0);
                    array[3] = Convert.ToDateTime("01/05/" + Annee);
                    array[4] = Convert.ToDateTime("08/05/" + Annee);
                    array[5] = dtPaques.AddDays(39.0);
                    array[6] = dtPaques.AddDays(49.0);
                    array[7] = Convert.ToDateTime("14/07/" + Annee);
                    array[8] = Convert.ToDateTime("15/08/" + Annee);
                    array[9] = Convert.ToDateTime("01/11/" + Annee);
                    array[10] = Convert.ToDateTime("11/11/" + Annee);
                    array[11] = Convert.ToDateTime("25/12/" + Annee);
                }
                catch (IndexOutOfRangeException ex)
                {
                    ProjectData.SetProjectError(ex);
                    throw new Exception("Indice du tableau 'JoursFerie()' en dehors de la plage");
                }
                catch (Exception ex2)
                {
                    // Other failures, such as an unparseable date string, are rethrown as a plain
                    // Exception carrying only the message.
                    ProjectData.SetProjectError(ex2);
                    throw new Exception(ex2.Message);
                }
                return array;
            }
        }

        public static bool IsJourFerie(System.DateTime TheDate)
        {
            System.DateTime[] joursFerie = VELRELIA.DateTime.DateTime.GetJoursFerie(TheDate.Year);
            checked
            {
                int num = joursFerie.Length - 1;
                for (int i = 0; i <= num; i++)
                {
                    // Boxed equality compares ticks, so only a midnight TheDate can match; any
                    // time of day gives false.
                    if (object.Equals(joursFerie[i], TheDate))
                    {
                        return true;
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// True only when both dates share a month and one is its first day while the other is its
        /// last, in either order (1 and 30 April, or 30 and 1 April).
        /// </summary>
        public static bool IsCompletMonth(System.DateTime date1, System.DateTime date2)
        {
            checked
            {
                bool result;
                if (date1.Year != date2.Year || date1.Month != date2.Month || (date1.Day != 1 || date2.Day != System.DateTime.DaysInMonth(date2.Year, date2.Month)) && (date2.Day != 1 || date1.Day != System.DateTime.DaysInMonth(date1.Year, date1.Month)))
                {
                    result = false;
                }
                else
                {
                    result = true;
                }
                return result;
            }
        }

        /// <summary>
        /// With YearCivil the quarters are calendar quarters. Otherwise August to December is
        /// quarter 1, January to March is quarter 2 and April to July is quarter 3.
        /// </summary>
        public static int GetTrimestre(System.DateTime TheDate, bool YearCivil = false)
        {
            int result = 0;
            int month = TheDate.Month;
            if (YearCivil)
            {
                switch (month)
                {
                    case 1:
                    case 2:
                    case 3:
                        return 1;
                    case 4:
                    case 5:
                    case 6:
                        return 2;
                    case 7:
                    case 8:
                    case 9:
                        return 3;
                    case 10:
                    case 11:
                    case 12:
                        return 4;
                    default:
                        return result;
                }
            }
            switch (month)
            {
                case 1:
                case 2:
                case 3:
                    return 2;
                case 4:
                case 5:
                case 6:
                case 7:
                    return 3;
                case 8:
                case 9:
                case 10:
                case 11:
                case 12:
                    return 1;
            }
            return result;
        }

        public static int GetNumMinute(System.DateTime Heure, int Interval, [Optional][DateTimeConstant(0L)] System.DateTime HeureRef)
        {
            checked
            {
                // Both times are placed on Heure's date and cut to seconds, so only times of day
                // count; the HeureRef default is midnight.
                System.DateTime dtReference = new System.DateTime(Heure.Year, Heure.Month, Heure.Day, HeureRef.Hour, HeureRef.Minute, HeureRef.Second);
                System.DateTime dtHeure = new System.DateTime(Heure.Year, Heure.Month, Heure.Day, Heure.Hour, Heure.Minute, Heure.Second);
                int minutes = (int)DateAndTime.DateDiff(DateInterval.Minute, dtReference, dtHeure, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1);
                // Gives a 1-based slot of Interval minutes: with a reference of 08:00, Heure 08:47
                // and Interval 15, the result is 47 / 15 + 1 = 4. An Interval of 0 throws
                // DivideByZeroException. Up to Interval - 1 minutes before the reference still
                // gives 1, because division truncates toward zero.
                return (minutes / Interval + 1);
            }
        }

        public static int GetNbDay(System.DateTime Date1, System.DateTime Date2, DayOfWeek Jour)
        {
            checked
            {
                int result = 0;
                int decalage = 0;
                System.DateTime premierJour = default(System.DateTime);
                // Counts dates on Jour from Date1 to Date2 inclusive; decalage (0 to 6) moves
                // Date1 forward to the first one, so Wednesday (3) to Monday (1) gives -2 + 7 = 5.
                decalage = unchecked((int)Jour) - (int)Date1.DayOfWeek;
                if (decalage < 0)
                {
                    decalage = 7 + decalage;
                }
                premierJour = Date1.AddDays((double)decalage);
                if (premierJour.DayOfWeek == Jour)
                {
                    TimeSpan timeSpan = Date2.Subtract(premierJour);
                    int days = timeSpan.Days;
                    // From a Monday with Date2 fourteen days later, i takes 0, 7 and 14, giving 3.
                    // If premierJour is after Date2, the loop ends without counting.
                    for (int i = 0; i <= days; i += 7)
                    {
                        System.DateTime jourCourant = premierJour.AddDays((double)i);
                        if (System.DateTime.Compare(jourCourant, Date2) > 0 && System.DateTime.Compare(jourCourant, Date2) != 0)
                        {
                            break;
                        }
                        result++;
                    }
                }
                return result;
            }
        }

        public static System.DateTime GetDateTime(System.DateTime Jour, System.DateTime Heure)
        {
            checked
            {
                // Milliseconds are dropped, and Kind is Unspecified.
                System.DateTime result = new System.DateTime(Jour.Year, Jour.Month, Jour.Day, Heure.Hour, Heure.Minute, Heure.Second);
                return result;
            }
        }

        public static System.DateTime GetLastDayInMonth(System.DateTime DateRef)
        {
            checked
            {
                // The day count becomes literal digits in the format, e.g. "{0:29/MM/yy}". The
                // text is parsed back under the current culture, so the result is at midnight and
                // depends on day-first parsing and the culture's two-digit-year rule.
                return Conversions.ToDate(string.Format("{0:" + System.DateTime.DaysInMonth(DateRef.Year, DateRef.Month) + "/MM/yy}", DateRef));
            }
        }

        public static string ToShortDateString(System.DateTime Jour, bool bInclureJourEnLettres = true)
        {
            string result;
            if (bInclureJourEnLettres)
            {
                result = string.Format("{0:dddd dd/MM/yy}", Jour);
            }
            else
            {
                result = Jour.ToShortDateString();
            }
            return result;
        }

        /// <summary>
        /// Sunday becomes 7 instead of DayOfWeek's 0; GetFirstDayFromWeek depends on this.
        /// </summary>
        public static int GetDayOfWeek(System.DateTime day)
        {
            int result;
            if (day.DayOfWeek == DayOfWeek.Sunday)
            {
                result = 7;
            }
            else
            {
                result = (int)day.DayOfWeek;
            }
            return result;
        }
    }
}
