using System.IO;
using System.Net.Sockets;
using System.Text;

namespace VELRELIA.Protocole
{
    /// <summary>
    /// L'état d'une réception asynchrone : la socket, le tampon de lecture et ce qui a été reçu.
    /// </summary>
    public class StateObject
    {
        // Taille du tampon de réception (l'appelant lit par 512 octets au plus)
        public const int BufferSize = 8192;
        public Socket workSocket = null;
        public byte[] buffer = new byte[BufferSize];
        // Le texte de la réponse
        public StringBuilder sb = new StringBuilder();
        // Les octets reçus, tels quels (un fichier n'est pas du texte)
        public MemoryStream donnees = new MemoryStream();
        // ToSendFile : la réponse peut être un fichier, écrit dans FileName
        public Action TransfertFile = Action.None;
        public string FileName = null;
        public bool ReceiveFile = false;
        public string ErrorMessage = "";
    }
}
