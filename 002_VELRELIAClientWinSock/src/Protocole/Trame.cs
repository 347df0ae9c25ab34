using System;
using VELRELIA.Protocole.Constantes;

namespace VELRELIA.Protocole
{
    /// <summary>
    /// Une trame : début, destinataire, action (son numéro), particularité, message, fin ; les
    /// champs séparés par Separateurs.CHAMP. Le message vient en dernier et peut tout contenir
    /// sauf la fin de trame (un fichier envoyé est le message de sa trame).
    /// </summary>
    public static class Trame
    {
        public static string SetTrame(string _Destinataire, Action _Action, string _Message)
        {
            return SetTrame(_Destinataire, _Action, "", _Message);
        }

        public static string SetTrame(string _Destinataire, Action _Action, string _Particularite, string _Message)
        {
            string trameP1 = "", trameP2 = "";
            SetTrame(_Destinataire, _Action, _Particularite, ref trameP1, ref trameP2);
            return trameP1 + _Message + trameP2;
        }

        /// <summary>
        /// Les deux morceaux d'une trame qui entourent un fichier : ce qui précède le message et
        /// la fin de trame.
        /// </summary>
        public static void SetTrame(string _Destinataire, Action _Action, string _Particularite, ref string _TrameP1, ref string _TrameP2)
        {
            _TrameP1 = Separateurs.DEBUT_TRAME + (_Destinataire ?? "") + Separateurs.CHAMP
                     + ((int)_Action).ToString() + Separateurs.CHAMP
                     + (_Particularite ?? "") + Separateurs.CHAMP;
            _TrameP2 = Separateurs.FIN_TRAME.ToString();
        }

        public static bool IsTrameValid(string _Trame)
        {
            if (string.IsNullOrEmpty(_Trame) || _Trame.Length < 5) return false;
            if (_Trame[0] != Separateurs.DEBUT_TRAME || _Trame[_Trame.Length - 1] != Separateurs.FIN_TRAME) return false;
            string[] champs = Decoupe(_Trame);
            int action;
            return champs.Length == 4 && int.TryParse(champs[1], out action);
        }

        /// <summary>
        /// Le message de la trame ; _Action reçoit l'action qu'elle porte (None si elle n'en porte
        /// pas de connue).
        /// </summary>
        public static string GetMessage(string _Trame, ref Action _Action)
        {
            _Action = Action.None;
            if (!IsTrameValid(_Trame)) return "";
            string[] champs = Decoupe(_Trame);
            int action = int.Parse(champs[1]);
            if (Enum.IsDefined(typeof(Action), action)) _Action = (Action)action;
            return champs[3];
        }

        public static string GetParticularite(string _Trame)
        {
            if (!IsTrameValid(_Trame)) return "";
            return Decoupe(_Trame)[2];
        }

        public static string GetDestinataire(string _Trame)
        {
            if (!IsTrameValid(_Trame)) return "";
            return Decoupe(_Trame)[0];
        }

        // Les quatre champs, sans le début ni la fin de trame
        private static string[] Decoupe(string _Trame)
        {
            return _Trame.Substring(1, _Trame.Length - 2).Split(new char[] { Separateurs.CHAMP }, 4);
        }
    }
}
