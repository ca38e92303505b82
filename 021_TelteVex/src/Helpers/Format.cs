using System;

namespace TelteVex.Helpers
{
    public class Format
    {
        /// <summary>
        /// gibt die Anrede für den Brief in ausgeschriebener Form zurück
        /// </summary>
        /// <param name="nachname">Nachname des Patienten</param>
        /// <param name="anredeKurz">Kurzform der Anrede</param>
        /// <param name="titel">akad. Titel des Patienten</param>
        /// <returns>Anrede für den Briefkopf</returns>
        public static string AnredeLang(string nachname, string anredeKurz, string titel = "")
        {
            string lang = "Sehr geehrte";
            if (!String.IsNullOrEmpty(titel)) // Titel bekannt
            {
                if (titel.ToUpper().IndexOf("PROF") >= 0) // Professor
                    titel = "Professor";
                else if (titel.ToUpper().IndexOf("DR") >= 0)    // Doktor
                    titel = "Dr.";
                else                                            // ungültiger Titel
                    titel = ""; // entfernen
            }
            switch (anredeKurz)
            {
                case "Frau":
                    lang += " Frau";
                    break;
                case "Herrn":
                    lang += "r Herr";
                    break;
                case "Familie":
                    lang += " Familie";
                    titel = "";
                    break;
                default:
                    lang += " Damen und Herren";
                    return lang;
            }
            if (!String.IsNullOrEmpty(titel))
                lang += " " + titel;
            lang += " " + nachname;

            return lang;
        }

        /// <summary>
        /// prüft, ob eine Telefonnummer eine Mobilnummer ist
        /// </summary>
        /// <param name="number">Telefonnummer die geprüft werden soll (egal in welchem Format)</param>
        /// <returns>true, wenn es sich um eine Mobilnummer handelt</returns>
        public static bool IsMobileNumber(string number)
        {
            if (number == null)
                return false;

            string mobile = String.Empty;
            bool isInternational = false;

            if (number.StartsWith("0049"))
            {
                number = "0" + number.Substring(4);
                isInternational = true;
            }

            if (number.StartsWith("+49"))
            {
                number = "0" + number.Substring(3);
                isInternational = true;
            }

            foreach (char c in number.ToCharArray())
                if ((c >= '0') && (c <= '9'))
                    mobile += c.ToString();

            if (isInternational && mobile.StartsWith("00"))
                mobile = mobile.Substring(1);

            if (!mobile.StartsWith("01"))
                return false;

            if (mobile.Length < 11)
                return false;
            return true;
        }
    }
}
