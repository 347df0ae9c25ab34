using Microsoft.VisualBasic;
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

using VELRELIA.Conversion;
using VELRELIA.Protocole;
using VELRELIA.Protocole.Constantes;

namespace VELRELIA.ClientWinSock
{
    /// <summary>
    /// Runs one request per call. Send connects, sends, waits for a single reply, then closes the
    /// socket. The shared wait handles and the Status and ErrorMessage fields make one instance
    /// handle one Send at a time.
    /// </summary>
    public class AsynchronousClient
    {
        // ManualResetEvent instances signal completion.
        private ManualResetEvent ConnectDone;
        private ManualResetEvent SendDone;
        private ManualResetEvent ReceiveDone;
        /// <summary>
        /// Handed to Reception on every receive callback. The callback blocks on it until Reception
        /// signals that the whole reply has been read.
        /// </summary>
        private ManualResetEvent syncRecepThread;

        // The response from the remote device.
        private String Response;
        /// <summary>
        /// Starts true on each Send. A callback, the timeout or a failed step sets it to false, and
        /// ErrorMessage then holds the reason.
        /// </summary>
        private bool Status;

        private string ErrorMessage;
        // Le destinataire
        private string Destinataire;
        private string FileName;
        private System.Timers.Timer tmrTimeOut;
        // Paramètres Sockets
        private IPEndPoint RemoteEP;
        private Socket Client;
        /// <summary>
        /// If the name does not resolve, the constructor only records the error and leaves RemoteEP
        /// and Client null. Send then answers "PC non disponible" without throwing.
        /// </summary>
        public AsynchronousClient(string _NomPc, int _Port)
        {
            ConnectDone = new ManualResetEvent(false);
            SendDone = new ManualResetEvent(false);
            ReceiveDone = new ManualResetEvent(false);
            syncRecepThread = new ManualResetEvent(false);
            // The interval is never set here, so the first connect runs with the timer's default
            // of 100 ms. Each later wait uses whatever interval the previous branch left, either
            // 6000 or 60000 ms.
            tmrTimeOut = new System.Timers.Timer();
            Destinataire = _NomPc;
            // on va rechercher l'adresse IP du destinataire
            try {
                IPAddress ipAddress = Conversion.Convert.GetIPAddress(Destinataire);
                if (ipAddress == null)
                    throw new Exception("Erreur Constructeur AsynchronousClient (ClientWinSock) avec le destinataire '" + Destinataire + "'");
                RemoteEP = new IPEndPoint(ipAddress, _Port);
                // on crée une nouvelle socket cliente
                Client = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
                // on configure le timer TimeOut
                tmrTimeOut.Elapsed += new System.Timers.ElapsedEventHandler(OnTimerEvent);
            }
            catch (Exception ex) {
                ErrorMessage = ex.Message;
            }
        }

        #region "gestion des événements timeout"

        /// <summary>
        /// Runs on a thread-pool thread. It sets all three events so that whichever WaitOne is
        /// pending in Send returns with Status false.
        /// </summary>
        private void OnTimerEvent(object sender, System.Timers.ElapsedEventArgs e)
        {
            // plus de timeout
            tmrTimeOut.Stop();
            // arrêt du dialogue
            Status = false;
            ErrorMessage = "Timeout";
            // The socket is closed only if it is already connected. A connect that is still
            // pending is released through ConnectDone.Set alone.
            if (Client.Connected) {
                Client.Shutdown(SocketShutdown.Both);
                Client.Close();
            }
            // on libère les ManualResetEvent pour sortir des attentes
            ConnectDone.Set();
            SendDone.Set();
            ReceiveDone.Set();
        }

        #endregion

        #region "méthode Send"
        // le paramètre _Reponse est du GARBAGE
        public bool Send(Protocole.Action _Action, ref String _Reponse)
        {
            // Sends an empty message and no particularity, so the frame carries only the action.
            return Send(_Action, "", "", ref _Reponse);
        }
        public bool Send(Protocole.Action _Action, String _Message, ref String _Reponse)
        {
            return Send(_Action, "", _Message, ref _Reponse);
        }
        /// <summary>
        /// Steps for every action: connect, send, then wait for the reply, each under the timeout.
        /// The socket is always closed before the reply is decoded. It returns true only if the
        /// reply frame is valid and decodes to an action other than None.
        /// </summary>
        public bool Send(Protocole.Action _Action, string _Particularite, String _Message, ref String _Reponse)
        {
            string trame = "";
            string trameP1, trameP2;
            
            if ((Client == null) || (RemoteEP == null)) {
                _Reponse = "PC non disponible";
                return false;
            }

            // réinitialisation des variables
            Response = "";
            Status = true;
            ErrorMessage = "";
            // connexion TCP
            tmrTimeOut.Start();
            Client.BeginConnect(RemoteEP, new AsyncCallback(ConnectCallback), Client);
            // The ManualResetEvents are never Reset in this class. After the first Send they stay
            // signalled, so waits on a reused instance return at once.
            ConnectDone.WaitOne();
            tmrTimeOut.Stop();
            // a-t-on reussi la connexion TCP ?
            if (Status == false) {
                _Reponse = ErrorMessage;
                return false;
            }

            switch (_Action)
            {
                // The file goes out between two frames in one BeginSendFile call, where _Message
                // is the local path to send. This send runs without the timer, so only a socket
                // error ends SendDone.WaitOne.
                case Protocole.Action.TransfertFile:
                    // on récupère la trame pour l'envoi
                    trameP1 = "";
                    trameP2 = "";
                    Trame.SetTrame(Destinataire, _Action, _Particularite, ref trameP1, ref trameP2);
                    // envoi des trames et du fichier
                    SendFile(trameP1, _Message, trameP2);
                    // on attend l'envoi des trames et du fichier
                    SendDone.WaitOne();
                    if (Status == false) {
                        _Reponse = ErrorMessage;
                        return false;
                    }
                    // cas special, on attend les trames tcp du fichier d'abord
                    tmrTimeOut.Interval = 60000;// ms
                    tmrTimeOut.Start();
                    // on lance la réception (les reponses du serveur à toutes les conditions) 
                    ReceiveResponse();
                    ReceiveDone.WaitOne();
                    tmrTimeOut.Stop();
                    break;
                case Protocole.Action.ToSendFile:
                    // le tmr est réinitialisé si tout se passe bien
                    tmrTimeOut.Interval = 6000;// ms
                    // on récupère la trame pour l'envoi
                    trame = Trame.SetTrame(Destinataire, _Action, _Message);
                    // lancement du tmr
                    tmrTimeOut.Start();
                    // envoi de la trame
                    SendTrame(trame);
                    // on attends l'envoi des données
                    SendDone.WaitOne();
                    tmrTimeOut.Stop();
                    if (Status == false) {
                        _Reponse = ErrorMessage;
                        return false;
                    }
                    // Stored before ReceiveResponse, which copies it into the receive state
                    // object.
                    FileName = _Particularite;
                    // on attend la reception d'une réponse ( en mode ASYNC )
                    ReceiveResponse();
                    // on attend la reception des données
                    ReceiveDone.WaitOne();
                    break;
                case Protocole.Action.ShowMessage:
                    // le tmr est réinitialisé si tout se passe bien
                    tmrTimeOut.Interval = 6000;// ms
                    // on récupère la trame pour l'envoi
                    trame = Trame.SetTrame(Destinataire, _Action, _Message);
                    // lancement du tmr
                    tmrTimeOut.Start();
                    // on envoi la trame
                    SendTrame(trame);
                    //	on attend l'envoi des données
                    SendDone.WaitOne();
                    tmrTimeOut.Stop();
                    if (Status == false) {
                        _Reponse = ErrorMessage;
                        return false;
                    }
                    // The reply to a shown message gets 60 s, against 6 s for sending.
                    tmrTimeOut.Interval = 60000;// ms
                    tmrTimeOut.Start();
                    ReceiveResponse();
                    // on attend la reception des données
                    ReceiveDone.WaitOne();
                    tmrTimeOut.Stop();
                    break;
                case Protocole.Action.SyncroFile:
                case Protocole.Action.SyncroDir:
                case Protocole.Action.DeleteFile:
                    // le tmr est réinitialisé si tout se passe bien
                    tmrTimeOut.Interval = 6000;// ms
                    // on récupère la trame pour l'envoi
                    trame = Trame.SetTrame(Destinataire, _Action, _Particularite, _Message);
                    // lancement du tmr
                    tmrTimeOut.Start();
                    // envoi de la trame
                    SendTrame(trame);
                    // on attends l'envoi des données
                    SendDone.WaitOne();
                    tmrTimeOut.Stop();
                    if (Status == false) {
                        _Reponse = ErrorMessage;
                        return false;
                    }
                    // The interval stays at 6000 ms from above. The receive below therefore has 6
                    // s as well.
                    tmrTimeOut.Start();
                    // on attend la reception d'une réponse ( en mode ASYNC )
                    ReceiveResponse();
                    // on attend la reception des données
                    ReceiveDone.WaitOne();
                    tmrTimeOut.Stop();
                    break;
                default:
                    // on récupère la trame pour l'envoi
                    // le tmr est réinitialisé si tout se passe bien
                    tmrTimeOut.Interval = 6000;// ms
                    trame = Trame.SetTrame(Destinataire, _Action, _Message);
                    // lancement du tmr
                    tmrTimeOut.Start();
                    // on envoi la trame
                    SendTrame(trame);
                    // on attends l'envoi des données
                    SendDone.WaitOne();
                    tmrTimeOut.Stop();
                    if (Status == false) {
                        _Reponse = ErrorMessage;
                        return false;
                    }
                    tmrTimeOut.Start();
                    // on lit la reponse du serveur à NOTRE action
                    ReceiveResponse();
                    ReceiveDone.WaitOne();
                    tmrTimeOut.Stop();
                    break;
            }

            // Shutdown is skipped when not connected, for example after a timeout has already
            // closed the socket. Close runs in every case.
            if (Client.Connected) {
                // Shut down the socket.
                Client.Shutdown(SocketShutdown.Both);
            }
            Client.Close();

            // on traite les messages (au mieux)
            if (Status == true) {
                // on valide la trame et on la décode
                if (Trame.IsTrameValid(Response)) {
                    // GetMessage writes the decoded action back into _Action. The return value
                    // then depends on that action, not on the one requested.
                    _Reponse = Trame.GetMessage(Response, ref _Action);
                    return (_Action != Protocole.Action.None);
                } else {
                    _Reponse = "Trame invalide";
                    return false;
                }
            } else {
                _Reponse = ErrorMessage;
                return false;
            }
        }
        #endregion

        #region "gestion cycle de TCP"

        // Asynchronous connect
        private void ConnectCallback(IAsyncResult _ar)
        {
            // Any EndConnect failure is turned into Status false. ConnectDone is set in both paths
            // so Send never waits on a failed connect.
            try {
                // on assure transmet notre socket de _BeginConnect
                Socket t_socket = (Socket)_ar.AsyncState;
                // on assure la fin de la connexion
                t_socket.EndConnect(_ar);
                // on assure le thread particulier
                ConnectDone.Set();
            }
            catch (Exception ex) {
                Status = false;
                ErrorMessage = ex.Message;
                ConnectDone.Set();
            }
        }

        // Asynchronous send
        private void SendTrame(string _Trame)
        {
            try {
                // on encode la trame 
                Byte[] byteData = Encode.GetBytes(_Trame);
                // on fait demarrer l'envoi de la trame puis callback
                Client.BeginSend(byteData, 0, byteData.Length, 0, new AsyncCallback(SendTrameCallback), Client);
            }
            catch (Exception ex) {
                // on passe les variables de Status 
                Status = false;
                ErrorMessage = ex.Message;
                SendDone.Set();
            }
        }

        /// <summary>
        /// tSocket is read but not used; EndSend is called on the Client field.
        /// </summary>
        private void SendTrameCallback(IAsyncResult _ar)
        {
            try {
                // on assure transmet notre socket de _BeginSend
                Socket tSocket = (Socket)_ar.AsyncState;
                // on code la fin de l'opération
                Client.EndSend(_ar);
                SendDone.Set();
            }
            catch (Exception ex) {
                Status = false;
                ErrorMessage = ex.Message;
                // dans tous les cas, on assure le thread de départ
                SendDone.Set();
            }
        }

        // Asynchronous SendFile
        private void SendFile(string _TramePre, string _Fichier, string _TramePost)
        {
            try {
                // on encode les trames en byte
                Byte[] buffTramePre = Encode.GetBytes(_TramePre);
                Byte[] buffTramePost = Encode.GetBytes(_TramePost);

                // on lance l'envoi du fichier
                Client.BeginSendFile(_Fichier, buffTramePre, buffTramePost, TransmitFileOptions.UseDefaultWorkerThread, new AsyncCallback(SendFileCallback), Client);
            }
            catch (Exception ex) {
                Status = false;
                ErrorMessage = ex.Message;
                SendDone.Set();
            }
        }

        private void SendFileCallback(IAsyncResult _ar)
        {
            try {
                // on assure transmet notre socket de _BeginSendFile
                Socket t_socket = (Socket)_ar.AsyncState;
                // on code la fin de l'opération
                Client.EndSendFile(_ar);
                SendDone.Set();
            }
            catch (Exception ex) {
                Status = false;
                ErrorMessage = ex.Message;
                //  dans tous les cas, on assure le thread de départ
                SendDone.Set();
            }
        }

#endregion

#region "gestion cycle de réception"

        // Asynchronous receive
        private void ReceiveResponse()
        {
            try {
                // Cas special
                StateObject oState = new StateObject();
                oState.workSocket = Client;
                // Every receive is marked ToSendFile, whatever action Send is running. Reception
                // decides from the data whether a file is coming.
                oState.TransfertFile = Protocole.Action.ToSendFile;
                oState.FileName = FileName;
                // Reads at most 512 bytes per call. This assumes StateObject.buffer holds at least
                // that many.
                Client.BeginReceive(oState.buffer, 0, 512, 0, new AsyncCallback(ReceiveResponseCallback), oState);
            }
            catch (Exception ex) {
                Status = false;
                ErrorMessage = ex.Message;
                ReceiveDone.Set();
            }
        }

        /// <summary>
        /// Appends each 512-byte chunk and rearms itself until the peer closes (0 bytes). A reply
        /// of 0 or 1 characters leaves Response at "".
        /// </summary>
        private void ReceiveResponseCallback_ex(IAsyncResult ar)
        {
            try {
                int iRecept;
                Socket oWorkSocketTemporaire;
                // on récupère l'objet de départ
                StateObject So = (StateObject)ar.AsyncState;
                oWorkSocketTemporaire = So.workSocket;

                // on stocke l'EndReceive dans une variable pour éviter la concurrance d'accès au NEtwork Stream
                iRecept = oWorkSocketTemporaire.EndReceive(ar);

                // on récupère le buffer
                if (iRecept > 0) {
                    So.sb.Append(Encode.GetString(So.buffer, 0, iRecept));
                    oWorkSocketTemporaire.BeginReceive(So.buffer, 0, 512, 0, new AsyncCallback(ReceiveResponseCallback), So);
                } else {
                    // on stocke le résultat du dialogue dans la variable d'état
                    if (So.sb.Length > 1) {
                        Response = So.sb.ToString();
                    }
                    // on assure le déblocage du méchanisme TCP
                    ReceiveDone.Set();
                }

            }
            catch (Exception ex) {
                Status = false;
                ErrorMessage = ex.Message;
                ReceiveDone.Set();
            }
        }

        // nouvelle version
        private void ReceiveResponseCallback(IAsyncResult _ar)
        {
            Reception.syncThread = this.syncRecepThread;
            Reception.ReadCallback(_ar);
            Reception.syncThread.WaitOne();
            Reception.syncThread.Reset();
            Socket So = null;
            StateObject ste = (StateObject)_ar.AsyncState;
            So = ste.workSocket;
            if (string.IsNullOrEmpty(ste.ErrorMessage)) {
                if (ste.ReceiveFile) {
                    // A received file yields a locally built ToSendFile frame rather than the
                    // received text, so Send can decode it as a normal reply.
                    Response = Trame.SetTrame(Destinataire, Protocole.Action.ToSendFile, "");
                }
                else {
                    Response = ste.sb.ToString();
                }
            }
            else {
                Status = false;
                ErrorMessage = ste.ErrorMessage;
            }
            ReceiveDone.Set();
        }

#endregion
    }
}
