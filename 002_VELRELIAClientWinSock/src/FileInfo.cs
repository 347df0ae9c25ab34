using System;
using System.IO;

namespace VELRELIA.ClientWinSock
{
    #region Class FileInfo

    public class FileInfo : FileSystemInfo
    {
        private System.IO.FileInfo _FileInfo;
        // simule IO.FileInfo
        private int _Size;
        private DateTime _LastWriteTime;
        private FileAttributes _Attributes;
        private string _FileVersion;

        public FileInfo(string FileName)
        {
            _FileInfo = null;
            _Size = 0;
            _LastWriteTime = new DateTime();
            _Attributes = new FileAttributes();
            _FileVersion = "";

            _FileInfo = new System.IO.FileInfo(FileName);
            if (System.IO.File.Exists(FileName)) {
                // .NET Framwork 2.0 : FileInfo.Length renvoi longueur of this file, in bytes
                _Size = checked((int)(_FileInfo.Length));
                _LastWriteTime = _FileInfo.LastWriteTime;
                _Attributes = _FileInfo.Attributes;
            }
        }

        // suppression de la méthode Delete car envoyer une requête un delete de fichier sur un Réseau
        // doit imposer une sécurité encore bien plus stricte 
        public override void Delete()
        {
        }

        #region "Property Getters"
		
        /// <summary>
        /// Unlike Size, this is read from the local disk, not from the stored values.
        /// </summary>
        public override bool Exists
        {
			get { return _FileInfo.Exists; }
		}

        public override string Name
        {
            get { return _FileInfo.Name; }
        }
        #endregion

        public int Size

        {
			get { return _Size; }
            set { _Size = value; }
        }

        public DateTime LastWriteTime
        {
			get { return _LastWriteTime; }
            set { _LastWriteTime = value; }
        }
        public FileAttributes Attributes
        {
			get { return _Attributes; }
            set { _Attributes = value; }
        }

        public override string FullName
        {
			get { return _FileInfo.FullName; }
		}
		
		public string Extension
		{
			get { return _FileInfo.Extension; }
		}

        public string FileVersion
        {
			get { return _FileVersion; }
			set { _FileVersion=value; }
		}
    }
    #endregion
}
