using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Net;
using VELRELIA.Protocole;
using VELRELIA.Protocole.Constantes;

namespace VELRELIA.ClientWinSock
{
    /// <summary>
    /// Les demandes qu'un programme fait au service LorbeVo d'un autre PC (NomPcDistant, nom ou
    /// IP). Chaque demande passe par un AsynchronousClient neuf, sur le port du service
    /// (My.Settings.PortServiceWinSock). Une demande rend true quand le service l'a faite ;
    /// sinon false, et ErrorMessage dit pourquoi (PC absent, pas de réponse, refus du service).
    /// </summary>
    public class Remote
    {
        private string _NomPcDistant;
        private string _ErrorMessage;

        public Remote() : this("")
        {
        }

        public Remote(string _NomPc)
        {
            _NomPcDistant = _NomPc ?? "";
            _ErrorMessage = "";
        }

        #region "Propriétés"
        public string NomPcDistant
        {
            get { return _NomPcDistant; }
            set { _NomPcDistant = value ?? ""; }
        }

        public string ErrorMessage
        {
            get { return _ErrorMessage; }
        }
        #endregion

        #region "Messages"
        /// <summary>
        /// Affiche un message sur le PC distant ; _Delai : secondes avant qu'il se ferme (0 : il
        /// reste affiché).
        /// </summary>
        public bool SendPopup(string _Message, int _Delai)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.ShowMessage, Parametres(_Delai, _Message), ref reponse);
        }

        /// <summary>
        /// Le même message à chaque PC de la liste ; false si un PC ne l'a pas reçu (ErrorMessage
        /// les nomme tous).
        /// </summary>
        public bool SendPopup(string _Message, int _Delai, ArrayList _ListePc)
        {
            string nomPc = _NomPcDistant;
            string erreurs = "";
            if (_ListePc != null) {
                foreach (object pc in _ListePc) {
                    _NomPcDistant = Convert.ToString(pc);
                    if (!SendPopup(_Message, _Delai))
                        erreurs += (erreurs.Length > 0 ? Environment.NewLine : "") + _NomPcDistant + " : " + _ErrorMessage;
                }
            }
            _NomPcDistant = nomPc;
            _ErrorMessage = erreurs;
            return erreurs.Length == 0;
        }
        #endregion

        #region "Répertoires et fichiers"
        /// <summary>
        /// Les sous-répertoires (chemins complets) d'un répertoire du PC distant.
        /// </summary>
        public bool ListDir(string _Repertoire, ref ArrayList _Reponses)
        {
            string reponse = "";
            _Reponses = new ArrayList();
            if (!Envoyer(Protocole.Action.ListDir, _Repertoire, ref reponse)) return false;
            foreach (string element in Elements(reponse))
                _Reponses.Add(element);
            return true;
        }

        /// <summary>
        /// Les fichiers (FileInfo) d'un répertoire du PC distant.
        /// </summary>
        public bool ListFile(string _Repertoire, ref ArrayList _Reponses)
        {
            _Reponses = new ArrayList();
            return ListerFichiers(_Repertoire, "*", _Reponses);
        }

        /// <summary>
        /// Ajoute à _Liste les fichiers du PC distant qui répondent au chemin filtré donné
        /// (ex. C:\VELRELIA\BIN\*.dll).
        /// </summary>
        public bool ListFileFiltre(string _CheminFiltre, ArrayList _Liste)
        {
            int i = Math.Max(_CheminFiltre.LastIndexOf('\\'), _CheminFiltre.LastIndexOf('/'));
            return ListerFichiers(_CheminFiltre.Substring(0, Math.Max(i, 0)), _CheminFiltre.Substring(i + 1), _Liste);
        }

        private bool ListerFichiers(string _Repertoire, string _Filtre, ArrayList _Liste)
        {
            string reponse = "";
            if (!Envoyer(Protocole.Action.ListFile, Parametres(_Repertoire, _Filtre), ref reponse)) return false;
            foreach (string element in Elements(reponse)) {
                // chemin, taille, date de modification (ticks), attributs, version
                string[] infos = element.Split(Separateurs.SOUS_ELEMENT);
                FileInfo fi = new FileInfo(infos[0]);
                fi.Size = int.Parse(infos[1]);
                fi.LastWriteTime = new DateTime(long.Parse(infos[2]));
                fi.Attributes = (FileAttributes)int.Parse(infos[3]);
                fi.FileVersion = infos[4];
                _Liste.Add(fi);
            }
            return true;
        }

        /// <summary>
        /// Copie un fichier du PC distant dans _FichierLocal.
        /// </summary>
        public bool DownloadFile(string _FichierDistant, string _FichierLocal)
        {
            string reponse = "";
            AsynchronousClient client = new AsynchronousClient(_NomPcDistant, My.MySettings.Default.PortServiceWinSock);
            bool ok = client.Send(Protocole.Action.ToSendFile, _FichierLocal, _FichierDistant, ref reponse);
            _ErrorMessage = ok ? "" : reponse;
            return ok;
        }

        /// <summary>
        /// Le répertoire d'installation de LorbeVo sur le PC distant.
        /// </summary>
        public bool GetDirVELRELIA(ref string _Repertoire)
        {
            string reponse = "";
            if (!Envoyer(Protocole.Action.GetDirVELRELIA, "", ref reponse)) return false;
            _Repertoire = reponse;
            return true;
        }
        #endregion

        #region "Version"
        /// <summary>
        /// La version de LorbeVo installée sur le PC distant (celle de BIN\TS.exe).
        /// </summary>
        public bool VersionTS(ref string _Version)
        {
            string reponse = "";
            if (!Envoyer(Protocole.Action.VersionTS, "", ref reponse)) return false;
            _Version = reponse;
            return true;
        }

        /// <summary>
        /// Le numéro de mise à jour du PC distant (BIN\VersionTS.txt, 0 s'il n'en a pas).
        /// </summary>
        public bool NumUpdateTS(ref long _NumUpdate)
        {
            string reponse = "";
            if (!Envoyer(Protocole.Action.NumUpdateTS, "", ref reponse)) return false;
            return long.TryParse(reponse, out _NumUpdate);
        }
        #endregion

        #region "Programmes et serveur"
        public bool StopAppliTS(AppliTS _Appli)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.StopAppliTS, ((int)_Appli).ToString(), ref reponse);
        }

        public bool RestartServeurBDD()
        {
            string reponse = "";
            return Envoyer(Protocole.Action.RestartServeurBDD, "", ref reponse);
        }

        public bool CommandeCarteIp(int _Commande, string _Adresse, string _Parametres)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.CommandeCarteIp, Parametres(_Commande, _Adresse, _Parametres), ref reponse);
        }
        #endregion

        #region "Espace numérique et synchronisations"
        public bool NotifyPassageMySodexo(List<string> _NumSeries)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.NotifyPassageMySodexo, Liste(_NumSeries), ref reponse);
        }

        public bool SupprimerHistoriquePassage(List<string> _NumSeries, string _Login, string _Pwd, WebProxy _Proxy, int _Etab_Id)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.SupprimerHistoriquePassage, Parametres(Liste(_NumSeries), _Login, _Pwd, Adresse(_Proxy), _Etab_Id), ref reponse);
        }

        public bool SupprimerHistoriqueEncaissement(List<int> _Pieces, string _Login, string _Pwd, WebProxy _Proxy, int _Etab_Id)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.SupprimerHistoriqueEncaissement, Parametres(Liste(_Pieces), _Login, _Pwd, Adresse(_Proxy), _Etab_Id), ref reponse);
        }

        public bool ModifierHistoriquePassage(Dictionary<string, int> _Passages, string _Login, string _Pwd, WebProxy _Proxy, int _Etab_Id)
        {
            string reponse = "";
            List<string> passages = new List<string>();
            foreach (KeyValuePair<string, int> p in _Passages)
                passages.Add(p.Key + "=" + p.Value);
            return Envoyer(Protocole.Action.ModifierHistoriquePassage, Parametres(Liste(passages), _Login, _Pwd, Adresse(_Proxy), _Etab_Id), ref reponse);
        }

        /// <summary>
        /// Lance la synchronisation de l'espace numérique sur le PC distant (tous les hôtes).
        /// </summary>
        public bool StartSynchroEspaceNum(bool _Complete)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.StartSynchroEspaceNum, Parametres(_Complete, 0), ref reponse);
        }

        /// <summary>
        /// Lance la synchronisation de l'espace numérique d'un hôte sur le PC distant.
        /// </summary>
        public bool StartSynchroEspaceNum(int _Hote_Id)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.StartSynchroEspaceNum, Parametres(false, _Hote_Id), ref reponse);
        }

        public bool SynchroPronote(int _Etab_Id, int _Usage, int _TypeTransfert)
        {
            string reponse = "";
            return Envoyer(Protocole.Action.SynchroPronote, Parametres(_Etab_Id, _Usage, _TypeTransfert), ref reponse);
        }
        #endregion

        #region "Envoi"
        private bool Envoyer(Protocole.Action _Action, string _Message, ref string _Reponse)
        {
            AsynchronousClient client = new AsynchronousClient(_NomPcDistant, My.MySettings.Default.PortServiceWinSock);
            bool ok = client.Send(_Action, _Message, ref _Reponse);
            _ErrorMessage = ok ? "" : _Reponse;
            return ok;
        }

        // Les paramètres d'une demande, séparés par Separateurs.ELEMENT
        private static string Parametres(params object[] _Valeurs)
        {
            string[] textes = new string[_Valeurs.Length];
            for (int i = 0; i < _Valeurs.Length; i++)
                textes[i] = Convert.ToString(_Valeurs[i]);
            return string.Join(Separateurs.ELEMENT.ToString(), textes);
        }

        // Une liste dans un paramètre, séparée par Separateurs.SOUS_ELEMENT
        private static string Liste<T>(IEnumerable<T> _Valeurs)
        {
            List<string> textes = new List<string>();
            if (_Valeurs != null)
                foreach (T v in _Valeurs) textes.Add(Convert.ToString(v));
            return string.Join(Separateurs.SOUS_ELEMENT.ToString(), textes.ToArray());
        }

        private static string Adresse(WebProxy _Proxy)
        {
            return (_Proxy != null && _Proxy.Address != null) ? _Proxy.Address.ToString() : "";
        }

        private static string[] Elements(string _Reponse)
        {
            if (string.IsNullOrEmpty(_Reponse)) return new string[0];
            return _Reponse.Split(Separateurs.ELEMENT);
        }
        #endregion
    }
}
