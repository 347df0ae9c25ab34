using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.IO;

namespace VELRELIA.ClientWinSock
{
    // Acces à des repertoires depuis une adresse de réseau local (IP) et d'un Port
    public class DirectoryInfo
    {
        private System.IO.DirectoryInfo _DirInfo;
        private Remote _RemotePc;

        /// <summary>
        /// Local-only directory: Exists, GetDirectories and GetFiles use the file system of this
        /// machine.
        /// </summary>
        public DirectoryInfo(string path)
        {
            _DirInfo = null;
            _RemotePc = null;
            _DirInfo = new System.IO.DirectoryInfo(path);
        }

        public DirectoryInfo(string path, Remote remotePc)
        {
            this._DirInfo = null;
            this._RemotePc = null;
            this._DirInfo = new System.IO.DirectoryInfo(path);
            this._RemotePc = remotePc;
        }

		public string FullName
		{
			get { return _DirInfo.FullName; }
		}
		
        public string Name
        {
            get { return _DirInfo.Name; }
        }

        public bool Exists
        {
            get {
                // With a remote PC the folder is always reported as existing, since no query is
                // made.
                return (_RemotePc != null || _DirInfo.Exists);
            }
        }

        public DateTime LastWriteTime
        {
            get { return _DirInfo.LastWriteTime; }
        }

        public FileAttributes Attributes
        {
            get { return _DirInfo.Attributes; }
        }

        /// <summary>
        /// Returns null on any error, when the remote call fails, or when the remote list is empty;
        /// a local empty folder gives an empty array. Entries for empty remote strings stay null in
        /// the array.
        /// </summary>
        public DirectoryInfo[] GetDirectories()
        {
            DirectoryInfo[] dirInfos = null;
            try {
                if (_RemotePc == null) {
                    System.IO.DirectoryInfo[] diri = _DirInfo.GetDirectories();
                    dirInfos = new DirectoryInfo[diri.Length];
                    for (int i = 0; i <= diri.Length - 1; i++) {
                        dirInfos[i] = new DirectoryInfo(diri[i].FullName);
                    }
                } else {
                    ArrayList reponses = null;
                    if (_RemotePc.ListDir(_DirInfo.FullName, ref reponses)) {
                        if (reponses.Count > 0) {
                            dirInfos = new DirectoryInfo[reponses.Count];
                            for (int i = 0; i <= reponses.Count - 1; i++) {
                                if (!reponses[i].Equals(string.Empty)) {
                                    // Entries built from remote names have no remote PC, so their
                                    // own listings are local.
                                    dirInfos[i] = new DirectoryInfo(Conversions.ToString(reponses[i]));
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception exp) {
            }
            return dirInfos;
        }

        /// <summary>
        /// Local errors propagate to the caller, but remote errors are printed and return null. The
        /// remote list must already hold FileInfo objects, or the cast throws and the result is
        /// null.
        /// </summary>
        public FileInfo[] GetFiles()
        {
            if (_RemotePc == null) {
                System.IO.FileInfo[] fileInfos = _DirInfo.GetFiles();
                FileInfo[] fi = new FileInfo[fileInfos.Length];
                for (int i = 0; i <= fileInfos.Length - 1; i++) {
                    fi[i] = new FileInfo(fileInfos[i].FullName);
                }
                return fi;
            } else {
                try {
                    ArrayList reponses = null;
                    FileInfo[] fi = null;
                    if (_RemotePc.ListFile(_DirInfo.FullName, ref reponses)) {
                        if (reponses.Count > 0) {
                            fi = new FileInfo[reponses.Count];
                            for (int i = 0; i <= reponses.Count - 1; i++) {
                                fi[i] = (FileInfo)reponses[i];
                            }
                        }
                    }
                    return fi;
                } catch (Exception e) {
                    Console.WriteLine(e.Message);
                }
            }
            return null;
        }
    }
}
