/*
 * Estimates, for a calendar date, the Moon's age (AG), the value DI, and ecliptic latitude (LA)
 * and longitude (LO), then maps them to a phase, a zodiac sign and a moon image. Assigning Date
 * does all the arithmetic and stores the results in those four public fields. Every other property
 * only reads these fields, so they reflect whichever date was set last.
 */
using System;
using System.Drawing;

namespace Notebook
{
	public class cMoon
	{
		public enum tMoonPhases { Waxing_crescent, First_quarter, Waxing_gibbous, FULL, Waning_gibbous, Last_quarter, Waning_crescent, NEW }

		private DateTime _Date;
		private const double SynodicMonth = 29.530588853;
		
		// вычисленные значения
		public double AG; // % возраст Луны в днях ($\lambda_\odot - \lambda_m$)
		public double DI; // угловой диаметр Луны в долях земного диаметра
		public double LA; // эклиптическая широта Луны в градусах
		public double LO; // эклиптическая долгота Луны в градусах

		/// <summary>
		/// Only "ru-ru" and "en-en" select names; any other value makes PhaseName and ZodiacName
		/// return an empty string.
		/// </summary>
		public string Language = "ru-ru";

		private rcMoonImages MoonImages = new rcMoonImages();
		/// <summary>
		/// Only the year, month and day are used by the Date setter, so the time of day does not
		/// change the results.
		/// </summary>
		public cMoon()
		{
			Date = DateTime.Now;
		}
		public cMoon(DateTime Date)
		{
			this.Date = Date;
		}

		/// <summary>
		/// Scales the age to the image list. AG lies in [0, SynodicMonth), so the index runs from 0
		/// to Count - 1: with 24 images and AG of 14.77, (int)(24 * 0.5) gives 12. The 32 and 64
		/// pixel lists are indexed with the count of the 16 pixel list.
		/// </summary>
		private int ImageIndex
		{
			get
			{
				return (int)(MoonImages.ilMoon16.Images.Count * AG / SynodicMonth);
			}
		}

		public Image Image16
		{
			get { return MoonImages.ilMoon16.Images[ImageIndex]; }
		}
		public Image Image32
		{
			get { return MoonImages.ilMoon32.Images[ImageIndex]; }
		}
		public Image Image64
		{
			get { return MoonImages.ilMoon64.Images[ImageIndex]; }
		}

		/// <summary>
		/// The age thresholds step by about 3.69 days, one eighth of SynodicMonth, starting at one
		/// sixteenth (1.84566). Each name therefore covers an eighth of the cycle, and ages from
		/// 27.68493 upward wrap back to new moon.
		/// </summary>
		public string PhaseName
		{
			get
			{
				switch (Language)
				{
					case "ru-ru":
						if (AG < 1.84566) return "Новолуние";
						if (AG < 5.53699) return "Растущий полумесяц";
						if (AG < 9.22831) return "Первая четверть";
						if (AG < 12.91963) return "Растущая луна";
						if (AG < 16.61096) return "Полнолуние";
						if (AG < 20.30228) return "Убывающая луна";
						if (AG < 23.99361) return "Последняя четверть";
						if (AG < 27.68493) return "Убывающий полумесяц";
						return "Новолуние";
					case "en-en":
						if (AG < 1.84566) return "NEW";
						if (AG < 5.53699) return "Waxing crescent";
						if (AG < 9.22831) return "First quarter";
						if (AG < 12.91963) return "Waxing gibbous";
						if (AG < 16.61096) return "FULL";
						if (AG < 20.30228) return "Waning gibbous";
						if (AG < 23.99361) return "Last quarter";
						if (AG < 27.68493) return "Waning crescent";
						return "NEW";
					default:
						return "";
				}
			}
		}

		/// <summary>
		/// Uses the same thresholds as PhaseName, so the two must be changed together.
		/// </summary>
		public tMoonPhases Phase
		{
			get
			{
				if (AG < 1.84566) return tMoonPhases.NEW;
				if (AG < 5.53699) return tMoonPhases.Waxing_crescent;
				if (AG < 9.22831) return tMoonPhases.First_quarter;
				if (AG < 12.91963) return tMoonPhases.Waxing_gibbous;
				if (AG < 16.61096) return tMoonPhases.FULL;
				if (AG < 20.30228) return tMoonPhases.Waning_gibbous;
				if (AG < 23.99361) return tMoonPhases.Last_quarter;
				if (AG < 27.68493) return tMoonPhases.Waning_crescent;
				return tMoonPhases.NEW;
			}
		}

		/// <summary>
		/// LO can fall a little below 0 or above 360, because up to 8.3 degrees of correction terms
		/// are added to 360 * LP. Both ends map to Pisces, so an LO of -2 or of 355 returns Pisces.
		/// </summary>
		public tZodiac Zodiac
		{
			get
			{
				if (LO < 33.18) return tZodiac.Pisces;
				if (LO < 51.16) return tZodiac.Aries;
				if (LO < 93.44) return tZodiac.Taurus;
				if (LO < 119.48) return tZodiac.Gemini;
				if (LO < 135.30) return tZodiac.Cancer;
				if (LO < 173.34) return tZodiac.Leo;
				if (LO < 224.17) return tZodiac.Virgo;
				if (LO < 242.57) return tZodiac.Libra;
				if (LO < 271.26) return tZodiac.Scorpio;
				if (LO < 302.49) return tZodiac.Sagittarius;
				if (LO < 311.72) return tZodiac.Capricorn;
				if (LO < 348.58) return tZodiac.Aquarius;
				return tZodiac.Pisces;
			}
		}

		public string ZodiacName
		{
			get
			{
				switch (Language)
				{
					case "ru-ru":
						if (LO < 33.18) return "Рыбы";
						if (LO < 51.16) return "Овен";
						if (LO < 93.44) return "Телец";
						if (LO < 119.48) return "Близнецы";
						if (LO < 135.30) return "Рак";
						if (LO < 173.34) return "Лев";
						if (LO < 224.17) return "Дева";
						if (LO < 242.57) return "Весы";
						if (LO < 271.26) return "Скорпион";
						if (LO < 302.49) return "Стрелец";
						if (LO < 311.72) return "Козерог";
						if (LO < 348.58) return "Водолей";
						return "Рыбы";
					case "en-en":
						if (LO < 33.18) return "Pisces";
						if (LO < 51.16) return "Aries";
						if (LO < 93.44) return "Taurus";
						if (LO < 119.48) return "Gemini";
						if (LO < 135.30) return "Cancer";
						if (LO < 173.34) return "Leo";
						if (LO < 224.17) return "Virgo";
						if (LO < 242.57) return "Libra";
						if (LO < 271.26) return "Scorpio";
						if (LO < 302.49) return "Sagittarius";
						if (LO < 311.72) return "Capricorn";
						if (LO < 348.58) return "Aquarius";
						return "Pisces";
					default:
						return "";
				}
			}
		}		

		public enum tZodiac { Pisces, Aries, Taurus, Gemini, Cancer, Leo, Virgo, Libra, Scorpio, Sagittarius, Capricorn, Aquarius } // последовательность соответствует диапазонам

		public DateTime Date
		{ // get и set - обязательны!
			get
			{
				return _Date;
			}
			set
			{
				_Date = value;

				double dd, ff; // доли

				// Months are counted from March. For January 2000, YYYY becomes 1999 and MM
				// becomes 10, while for March MM becomes 0, so January and February are treated as
				// the last months of the previous year.
				int yyyy = _Date.Year;
				int mm = _Date.Month;
				dd = _Date.Day;

				double YYYY = yyyy - Math.Floor((12 - mm) / 10.0);
				double MM = mm + 9.0;
				if (MM >= 12.0) MM -= 12.0;

				double K1 = Math.Floor(365.25 * (YYYY + 4712.0));
				double K2 = Math.Floor(30.6 * MM + 0.5);
				double K3 = Math.Floor(Math.Floor(YYYY / 100.0 + 49.0) * 0.75) - 38.0;

				double JD = K1 + K2 + dd + 59.0; // юлианский день
				// K3 is subtracted only for day numbers above 2299160; earlier dates keep the
				// uncorrected sum.
				if (JD > 2299160) JD = JD - K3;

				// -- модифицированная формула Л. Е. Оксепа
				ff = normalize((JD - 2451550.1) / SynodicMonth); AG = ff * SynodicMonth;

				// From here on ff is an angle in radians; AG has already been taken from its value
				// as a fraction of a cycle.
				ff *= 2 * Math.PI; // gem

				double F = 2 * Math.PI * normalize((JD - 2451562.2) / 27.55454988); // аргумент широты в радианах

				DI = 60.4 - 3.3 * Math.Cos(F) - 0.6 * Math.Cos(2 * ff - F) - 0.5 * Math.Cos(2 * ff); // raduis

				double G = 2 * Math.PI * normalize((JD - 2451565.2) / 27.212220817); // gav
				LA = 5.1 * Math.Sin(G);

				// -- долгота

				double LP = normalize((JD - 2451553.4) / 27.321582241); // anomalia

				// The fractional part LP times 360 gives 0 to 360 degrees, and the three sine
				// terms add at most 8.3 degrees either way.
				LO = 360 * LP + 6.3 * Math.Sin(F) + 1.3 * Math.Sin(2 * ff - F) + 0.7 * Math.Sin(2 * ff);
			}
		}

		/// <summary>
		/// Returns the fractional part in [0, 1), also for negative input: -0.25 minus
		/// Floor(-0.25), which is -1, gives 0.75.
		/// </summary>
		private double normalize(double v) { // функция нормализации
		    v -= Math.Floor(v);
		    if (v < 0) v++;
		    return v;
		}

		/// <summary>
		/// Sets only _Date and AG, from a year-fraction estimate. DI, LA and LO keep their values
		/// from the last Date assignment, so Zodiac and ZodiacName still describe that earlier
		/// date.
		/// </summary>
		public DateTime MeeusDate
		{ // get и set - обязательны!
			get
			{
				return _Date;
			}
			set
			{
				_Date = value;

				double Y = _Date.Year + _Date.DayOfYear/365.25;
				double k = Y / 1236.85;
				double k2 = k * k;
				double k3 = k2 * k;
				double k4 = k3 * k;

				double JD2000 = 2451550.09766 + 29.530588861 * Y + 0.00015437 * k2 - 0.00000015 * k3 + 0.00000000073 * k4;

				double ff = normalize((JD2000 - 2451550.1) / SynodicMonth); AG = ff * 29.53;

				// -- более точная формула Джона Мееуса
			}
		}

	} // cMoon
}//Notebook
