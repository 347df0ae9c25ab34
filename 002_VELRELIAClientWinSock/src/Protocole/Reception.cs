using System;
using System.IO;
using System.Threading;
using VELRELIA.Protocole.Constantes;

namespace VELRELIA.Protocole
{
    /// <summary>
    /// Lit une réponse jusqu'à ce que l'autre côté ferme la liaison. Si l'appelant attend un
    /// fichier (TransfertFile = ToSendFile et FileName donné) et que la trame reçue en est un, le
    /// fichier est écrit dans FileName et ReceiveFile passe à true ; sinon le texte reçu est dans
    /// sb. Une erreur va dans ErrorMessage. syncThread est signalé à la fin dans tous les cas.
    /// La lecture se fait sur le thread du rappel de réception, qui attend ensuite syncThread :
    /// chaque thread a donc le sien.
    /// </summary>
    public static class Reception
    {
        [ThreadStatic]
        public static ManualResetEvent syncThread;

        public static void ReadCallback(IAsyncResult _ar)
        {
            StateObject So = (StateObject)_ar.AsyncState;
            try {
                int iRecept = So.workSocket.EndReceive(_ar);
                while (iRecept > 0) {
                    So.donnees.Write(So.buffer, 0, iRecept);
                    iRecept = So.workSocket.Receive(So.buffer);
                }
                Terminer(So);
            }
            catch (Exception ex) {
                So.ErrorMessage = ex.Message;
            }
            if (syncThread != null) syncThread.Set();
        }

        private static void Terminer(StateObject So)
        {
            byte[] octets = So.donnees.ToArray();
            if (So.TransfertFile == Action.ToSendFile && !string.IsNullOrEmpty(So.FileName)) {
                // l'entête de la trame : début, destinataire, action, particularité
                int debutFichier = -1, nbChamps = 0;
                for (int i = 1; i < octets.Length && nbChamps < 3; i++) {
                    if (octets[i] == (byte)Separateurs.CHAMP) {
                        nbChamps++;
                        if (nbChamps == 3) debutFichier = i + 1;
                    }
                }
                if (debutFichier > 0 && octets[0] == (byte)Separateurs.DEBUT_TRAME && octets[octets.Length - 1] == (byte)Separateurs.FIN_TRAME) {
                    Action action = Action.None;
                    Trame.GetMessage(Encode.GetString(octets, 0, debutFichier) + Separateurs.FIN_TRAME, ref action);
                    if (action == Action.ToSendFile) {
                        using (FileStream fs = new FileStream(So.FileName, FileMode.Create, FileAccess.Write)) {
                            fs.Write(octets, debutFichier, octets.Length - 1 - debutFichier);
                        }
                        So.ReceiveFile = true;
                        return;
                    }
                }
            }
            So.sb.Append(Encode.GetString(octets, 0, octets.Length));
        }
    }
}
